''' <summary>
''' Version 2.2 "RVA" frame, kept undecoded. Only the library can create one, from bytes.
''' </summary>
Public Class ID3v22RelativeVolumeAdjustmentFrame
	Inherits ID3v22UnableToDecodeYetFrame

	Private Const mcFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22RelativeVolumeAdjustment
	Private Const mcFrameID As String = "RVA"

	Friend Sub New(ByVal frameBytes() As Byte)
		MyBase.New(mcFrameType, mcFrameID, frameBytes)
	End Sub

End Class
