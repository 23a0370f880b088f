''' <summary>
''' Ties the genre frame to tag version 2.2 under the ID "TCO". The base parses the genre text,
''' including cover and remix markers and numeric genre codes. The public constructors make an empty
''' frame with a chosen encoding or one holding a genre string in ISO-8859-1.
''' </summary>
Public Class ID3v22GenreFrame
  Inherits ID3v2GenreFrame

  Private Const FRAME_TYPE As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22Genre
  Private Const FRAME_ID As String = "TCO"
  Private Const TAG_VERSION As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#Region "Internal Constructors"

  Friend Sub New(ByVal frameBytes() As Byte)

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, frameBytes)

  End Sub

#End Region

#Region "Public Constructors"

  Public Sub New(ByVal textEncodingType As TextEncodingTypes)

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, textEncodingType)

  End Sub

  Public Sub New(ByVal genre As String)

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, genre)

  End Sub

#End Region

End Class
