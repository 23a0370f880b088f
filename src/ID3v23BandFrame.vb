''' <summary>
''' ID3 v2 frame that contains band.
''' </summary>
Public Class ID3v23BandFrame
  Inherits ID3v2BandFrame

  ''' <summary>
  ''' These constants are passed to each base constructor and fix this as the v2.3 "TPE2" frame; the
  ''' text handling is done in the base class.
  ''' </summary>
  Private Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23Band
  Private Const FrameID As String = "TPE2"
  Private Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

#Region "Constructors"
  Friend Sub New(ByVal frameBytes As Byte())
    MyBase.New(FrameType, FrameID, TagVersion, frameBytes)
  End Sub
  ''' <summary>
  ''' Creates a frame with no band text yet, using the given text encoding.
  ''' </summary>
  Public Sub New(ByVal textEncodingType As TextEncodingTypes)
    MyBase.New(FrameType, FrameID, TagVersion, textEncodingType)
  End Sub
  ''' <summary>
  ''' The base class stores the band text and chooses its encoding.
  ''' </summary>
  Public Sub New(ByVal band As String)
    MyBase.New(FrameType, FrameID, TagVersion, band)
  End Sub
#End Region

End Class
