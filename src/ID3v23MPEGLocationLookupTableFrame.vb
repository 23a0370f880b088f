''' <summary>
''' Represents the ID3v2.3 "MLLT" frame, passing its frame type, ID and raw bytes to
''' ID3v23UnableToDecodeYetFrame; only assembly code creates it.
''' </summary>
Public Class ID3v23MPEGLocationLookupTableFrame
	Inherits ID3v23UnableToDecodeYetFrame

	Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23MPEGLocationLookupTable
	Const FrameID As String = "MLLT"
	Const FrameName As String = "MPEG Lookup"
	Const FrameDescription As String = "MPEG location lookup table"

	Friend Sub New(theFrameBytes As [Byte]())
		MyBase.New(FrameType, FrameID, theFrameBytes)
	End Sub
End Class
