''' <summary>
''' ID3 v2 frame containing the recording year.
''' </summary>
Public Class ID3v22YearFrame
  Inherits ID3v2YearFrame

  ''' <summary>
  ''' These constants make this the v2.2 "TYE" year frame; the base class does the parsing and the
  ''' year validation.
  ''' </summary>
  Private Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22Year
  Private Const FrameID As String = "TYE"
  Private Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#Region "Constructors"
  Friend Sub New(ByVal frameBytes As Byte())
    MyBase.New(FrameType, FrameID, TagVersion, frameBytes)
  End Sub
  Public Sub New()
    MyBase.New(FrameType, FrameID, TagVersion)
  End Sub
  ''' <summary>
  ''' The base setter checks the year with IsValidYear and throws ID3YearFormatException if the
  ''' check rejects it.
  ''' </summary>
  Public Sub New(ByVal year As Short)
    MyBase.New(FrameType, FrameID, TagVersion, year)
  End Sub
#End Region

End Class
