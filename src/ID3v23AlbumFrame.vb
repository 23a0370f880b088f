''' <summary>
''' ID3 v2 frame that contains album.
''' </summary>
Public Class ID3v23AlbumFrame
  Inherits ID3v2AlbumFrame

  ''' <summary>
  ''' These constants are passed to each base constructor and fix this as the v2.3 "TALB" frame; the
  ''' text handling is done in the base class.
  ''' </summary>
  Private Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23Album
  Private Const FrameID As String = "TALB"
  Private Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

#Region "Constructors"
  Friend Sub New(ByVal frameBytes As Byte())
    MyBase.New(FrameType, FrameID, TagVersion, frameBytes)
  End Sub
  ''' <summary>
  ''' Creates a frame with no album text yet, using the given text encoding.
  ''' </summary>
  Public Sub New(ByVal textEncodingType As TextEncodingTypes)
    MyBase.New(FrameType, FrameID, TagVersion, textEncodingType)
  End Sub
  ''' <summary>
  ''' The base class stores the album text and chooses its encoding.
  ''' </summary>
  Public Sub New(ByVal album As String)
    MyBase.New(FrameType, FrameID, TagVersion, album)
  End Sub
#End Region

End Class
