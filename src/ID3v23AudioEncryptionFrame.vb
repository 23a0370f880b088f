''' <summary>
''' ID3 v2 frame that contains audio encryption information.
''' </summary>
Public Class ID3v23AudioEncryptionFrame
  Inherits ID3v23UnableToDecodeYetFrame

  ''' <summary>
  ''' AENC content is kept as raw bytes. Only the frame type, ID and bytes are passed to the base.
  ''' </summary>
  Private Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23AudioEncryption
  Private Const FrameID As String = "AENC"
  Private Const FrameName As String = "Audio Crypto"
  Private Const FrameDescription As String = "Audio encryption"

  Friend Sub New(ByVal frameBytes As Byte())
    MyBase.New(FrameType, FrameID, frameBytes)
  End Sub

End Class
