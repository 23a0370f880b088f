''' <summary>
''' ID3 v2 frame that contains comments.
''' </summary>
Public Class ID3v23CommentsFrame
  Inherits ID3v2CommentsFrame

  ''' <summary>
  ''' These constants are passed to each base constructor and fix this as the v2.3 "COMM" frame; the
  ''' base class parses and writes the bytes.
  ''' </summary>
  Private Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23Comments
  Private Const FrameID As String = "COMM"
  Private Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

#Region "Constructors"
  Friend Sub New(ByVal frameBytes As Byte())
    MyBase.New(FrameType, FrameID, TagVersion, frameBytes)
  End Sub
  Public Sub New(ByVal textEncodingType As TextEncodingTypes)
    MyBase.New(FrameType, FrameID, TagVersion, textEncodingType)
  End Sub
  ''' <summary>
  ''' Both arguments are strings in the same order as the base constructor, comments first and
  ''' description second, so swapping them would still compile.
  ''' </summary>
  Public Sub New(ByVal comments As String, ByVal description As String)
    MyBase.New(FrameType, FrameID, TagVersion, comments, description)
  End Sub
#End Region

End Class
