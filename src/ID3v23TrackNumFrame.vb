''' <summary>
''' Fixes a track-number frame to ID3v23 with ID "TRCK" and hands those constants, plus each
''' constructor's own arguments, to the base class.
''' </summary>
Public Class ID3v23TrackNumFrame
   Inherits ID3v2TrackNumFrame

   Const _frameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23TrackNum
   Const _frameID As String = "TRCK"
   Const _tagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

   ''' <summary>
   ''' Reading path: the raw frame body bytes are passed on for the base class to parse.
   ''' </summary>
   Friend Sub New(ByVal frameBytes As Byte())
      MyBase.New(_frameType, _frameID, _tagVersion, frameBytes)
   End Sub

   Public Sub New()
      MyBase.New(_frameType, _frameID, _tagVersion)
   End Sub

   Public Sub New(ByVal trackNum As Byte)
      MyBase.New(_frameType, _frameID, _tagVersion, trackNum)
   End Sub

   Public Sub New(ByVal trackNum As Byte, ByVal trackCount As Byte)
      MyBase.New(_frameType, _frameID, _tagVersion, trackNum, trackCount)
   End Sub

End Class ' ID3v23TrackNumFrame
