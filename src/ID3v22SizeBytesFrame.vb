''' <summary>
''' ID3v2.2 "TSI" frame. The base class decodes and parses the text.
''' </summary>
Public Class ID3v22SizeBytesFrame
	Inherits ID3v2SizeBytesFrame

	Private Const mcFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22SizeBytes
	Private Const mcFrameID As String = "TSI"
	Private Const mcTagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

	Friend Sub New(ByVal frameBytes() As Byte)
		MyBase.New(mcFrameType, mcFrameID, mcTagVersion, frameBytes)
	End Sub

End Class
