''' <summary>
''' Represents the ID3 v2.2 Original lyricist(s)/text writer(s) text frame.
''' </summary>
Public Class ID3v22OriginalLyricistFrame

  Inherits ID3v2OriginalLyricistFrame


#Region "Member Variables"

  Private Const mFrameType As ID3v2FrameTypes = _
    ID3v2FrameTypes.ID3v22OriginalLyricist
  ''' <summary>
  ''' Three-character v2.2 ID passed with type and version to every base constructor.
  ''' </summary>
  Private Const mFrameID As String = "TOL"
  Private Const mTagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#End Region

#Region "Construction"

  ''' <summary>
  ''' Decode path for bytes read from a tag; Friend keeps it inside the library.
  ''' </summary>
  Friend Sub New(ByVal frameBytes() As Byte)

    MyBase.New(mFrameType, mFrameID, mTagVersion, frameBytes)

  End Sub

  ''' <summary>
  ''' Empty frame in the chosen encoding; the writer is set later through OriginalLyricist or Text.
  ''' </summary>
  Public Sub New(ByVal textEncodingType As TextEncodingTypes)

    MyBase.New(mFrameType, mFrameID, mTagVersion, textEncodingType)

  End Sub

  ''' <summary>
  ''' Always ISO-8859-1, then the writer's name is stored as Text.
  ''' </summary>
  Public Sub New(ByVal originalLyricist As String)

    MyBase.New(mFrameType, mFrameID, mTagVersion, originalLyricist)

  End Sub

#End Region

End Class
