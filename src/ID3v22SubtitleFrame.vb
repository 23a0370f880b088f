''' <summary>
''' ID3v2.2 "TT3" frame. The base class does the decoding and encoding.
''' </summary>
Public Class ID3v22SubtitleFrame
	Inherits ID3v2SubtitleFrame

	Private Const mcFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22Subtitle
	Private Const mcFrameID As String = "TT3"
	Private Const mcTagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

	Friend Sub New(ByVal frameBytes() As Byte)
		MyBase.New(mcFrameType, mcFrameID, mcTagVersion, frameBytes)
	End Sub

End Class
