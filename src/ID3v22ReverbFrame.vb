''' <summary>
''' Version 2.2 "REV" frame, kept undecoded. Only the library can create one, from bytes.
''' </summary>
Public Class ID3v22ReverbFrame
	Inherits ID3v22UnableToDecodeYetFrame

	Private Const mcFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22Reverb
	Private Const mcFrameID As String = "REV"

	Friend Sub New(ByVal frameBytes() As Byte)
		MyBase.New(mcFrameType, mcFrameID, frameBytes)
	End Sub

End Class
