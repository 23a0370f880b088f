''' <summary>
''' Version 2.2 "STC" frame, kept undecoded. Only the library can create one, from bytes.
''' </summary>
Public Class ID3v22SynchronizedTempoCodesFrame
	Inherits ID3v22UnableToDecodeYetFrame

	Private Const mcFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22SynchronizedTempoCodes
	Private Const mcFrameID As String = "STC"

	Friend Sub New(ByVal frameBytes() As Byte)
		MyBase.New(mcFrameType, mcFrameID, frameBytes)
	End Sub

End Class
