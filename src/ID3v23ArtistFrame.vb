''' <summary>
''' ID3 v2 frame that contains artist.
''' </summary>
Public Class ID3v23ArtistFrame
  Inherits ID3v2ArtistFrame

  ''' <summary>
  ''' These constants are passed to each base constructor and fix this as the v2.3 "TPE1" frame; the
  ''' text handling is done in the base class.
  ''' </summary>
  Private Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23Artist
  Private Const FrameID As String = "TPE1"
  Private Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

#Region "Constructors"
  Friend Sub New(ByVal frameBytes As Byte())
    MyBase.New(FrameType, FrameID, TagVersion, frameBytes)
  End Sub
  ''' <summary>
  ''' Creates a frame with no artist text yet, using the given text encoding.
  ''' </summary>
  Public Sub New(ByVal textEncodingType As TextEncodingTypes)
    MyBase.New(FrameType, FrameID, TagVersion, textEncodingType)
  End Sub
  ''' <summary>
  ''' The base class stores the artist text and chooses its encoding.
  ''' </summary>
  Public Sub New(ByVal artist As String)
    MyBase.New(FrameType, FrameID, TagVersion, artist)
  End Sub
#End Region

End Class
