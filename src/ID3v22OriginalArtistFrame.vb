''' <summary>
''' Represents the ID3 v2.2 Original artist(s)/performer(s) text frame.
''' </summary>
Public Class ID3v22OriginalArtistFrame

  Inherits ID3v2OriginalArtistFrame

#Region "Member Variables"

  Private Const mFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22OriginalArtist
  ''' <summary>
  ''' Three-character v2.2 ID passed with type and version to each base constructor.
  ''' </summary>
  Private Const mFrameID As String = "TOA"
  Private Const mTagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#End Region

#Region "Construction"

  ''' <summary>
  ''' Decode path from raw bytes; only callable inside the library.
  ''' </summary>
  Friend Sub New(ByVal frameBytes As Byte())

    MyBase.New(mFrameType, mFrameID, mTagVersion, frameBytes)

  End Sub

  ''' <summary>
  ''' Empty frame in the given encoding; the artist is set later via OriginalArtist or Text.
  ''' </summary>
  Public Sub New(ByVal textEncodingType As TextEncodingTypes)

    MyBase.New(mFrameType, mFrameID, mTagVersion, textEncodingType)

  End Sub

  ''' <summary>
  ''' Always ISO-8859-1, with the artist stored as Text.
  ''' </summary>
  Public Sub New(ByVal originalArtist As String)

    MyBase.New(mFrameType, mFrameID, mTagVersion, originalArtist)

  End Sub

#End Region

End Class
