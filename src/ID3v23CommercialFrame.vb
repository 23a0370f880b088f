''' <summary>
''' ID 3 v2 frame that contains commercial information about the track.
''' </summary>
Public Class ID3v23CommercialFrame
  Inherits ID3v23UnableToDecodeYetFrame

  ''' <summary>
  ''' COMR content is kept as raw bytes. Only the frame type, ID and bytes are passed to the base.
  ''' </summary>
  Private Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23Commercial
  Private Const FrameID As String = "COMR"
  Private Const FrameName As String = "Commercial"
  Private Const FrameDescription As String = "Commercial information about the track"

  Friend Sub New(ByVal frameBytes As Byte())
    MyBase.New(FrameType, FrameID, frameBytes)
  End Sub

End Class
