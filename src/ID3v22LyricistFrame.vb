''' <summary>
''' Represents the ID3 v2.2 Lyricist/Text writer text frame.
''' </summary>
Public Class ID3v22LyricistFrame

  Inherits ID3v2LyricistFrame

#Region "Member Variables"

  Private Const mFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22Lyricist
  ''' <summary>
  ''' Three-character v2.2 ID sent with the type and version to every base constructor.
  ''' </summary>
  Private Const mFrameID As String = "TXT"
  Private Const mTagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#End Region

#Region "Construction"

  ''' <summary>
  ''' Decode path from raw bytes; Friend limits it to library code.
  ''' </summary>
  Friend Sub New(ByVal frameBytes() As Byte)

    MyBase.New(mFrameType, mFrameID, mTagVersion, frameBytes)

  End Sub

  ''' <summary>
  ''' Empty frame in the given encoding; the lyricist is set later via Lyricist or Text.
  ''' </summary>
  Public Sub New(ByVal textEncodingType As TextEncodingTypes)

    MyBase.New(mFrameType, mFrameID, mTagVersion, textEncodingType)

  End Sub

  ''' <summary>
  ''' Always ISO-8859-1, then the lyricist is stored as Text.
  ''' </summary>
  Public Sub New(ByVal lyricist As String)

    MyBase.New(mFrameType, mFrameID, mTagVersion, lyricist)

  End Sub

#End Region

End Class
