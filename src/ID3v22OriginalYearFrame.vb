''' <summary>
''' Represents the ID3 v2.2 Original release year text frame.
''' </summary>
Public Class ID3v22OriginalYearFrame

  Inherits ID3v2OriginalYearFrame

#Region "Member Variables"

  Private Const mFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22OriginalYear
  ''' <summary>
  ''' Three-character v2.2 ID passed with type and version to every base constructor.
  ''' </summary>
  Private Const mFrameID As String = "TOR"
  Private Const mTagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#End Region

#Region "Construction"

  ''' <summary>
  ''' Builds from the frame's raw bytes; only library code can call it.
  ''' </summary>
  Friend Sub New(ByVal frameBytes() As Byte)

    MyBase.New(mFrameType, mFrameID, mTagVersion, frameBytes)

  End Sub

  ''' <summary>
  ''' Creates the frame with no year and no encoding parameter.
  ''' </summary>
  Public Sub New()

    MyBase.New(mFrameType, mFrameID, mTagVersion)

  End Sub

  ''' <summary>
  ''' Hands the year string to the base, which sets it on the frame.
  ''' </summary>
  Public Sub New(ByVal originalYear As String)

    MyBase.New(mFrameType, mFrameID, mTagVersion, originalYear)

  End Sub

#End Region

End Class
