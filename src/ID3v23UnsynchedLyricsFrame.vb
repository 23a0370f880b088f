''' <summary>
''' Ties an unsynchronised-lyrics frame to ID3v23 and ID "USLT"; its constructors either parse raw
''' bytes or start a new frame with a chosen text encoding.
''' </summary>
Public Class ID3v23UnsynchedLyricsFrame
   Inherits ID3v2UnsynchedLyricsFrame

   Const _frameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23UnsyncedLyrics
   Const _frameID As String = "USLT"
   Const _tagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

   Friend Sub New(ByVal frameBytes As Byte())
      MyBase.New(_frameType, _frameID, _tagVersion, frameBytes)
   End Sub

   Public Sub New(ByVal textEncodingType As TextEncodingTypes)
      MyBase.New(_frameType, _frameID, _tagVersion, textEncodingType)
   End Sub

   ''' <summary>
   ''' Given only a lyrics string, the frame starts with ISO88591 encoding, and the text is stored
   ''' afterwards.
   ''' </summary>
   Public Sub New(ByVal unsynchedLyrics As String)
      MyBase.New(_frameType, _frameID, _tagVersion, TextEncodingTypes.ISO88591)
      Me.UnsynchedLyrics = unsynchedLyrics
   End Sub

End Class ' ID3v23UnsynchedLyricsFrame
