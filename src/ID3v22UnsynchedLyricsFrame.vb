''' <summary>
''' ID3v2.2 "ULT" frame. The base class reads and writes the comments layout.
''' </summary>
Public Class ID3v22UnsynchedLyricsFrame
	Inherits ID3v2UnsynchedLyricsFrame

	Private Const mcFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22UnsyncedLyrics
	Private Const mcFrameID As String = "ULT"
	Private Const mcTagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

	Friend Sub New(ByVal frameBytes() As Byte)
		MyBase.New(mcFrameType, mcFrameID, mcTagVersion, frameBytes)
	End Sub

End Class
