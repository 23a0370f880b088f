''' <summary>
''' Represents the ID3v2.3 "LINK" frame, passing its frame type, ID and raw bytes to
''' ID3v23UnableToDecodeYetFrame; only assembly code creates it.
''' </summary>
Public Class ID3v23LinkedInformationFrame
	Inherits ID3v23UnableToDecodeYetFrame

	Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23LinkedInformation
	Const FrameID As String = "LINK"
	Const FrameName As String = "Linked Information"
	Const FrameDescription As String = "Linked information"

	Friend Sub New(theFrameBytes As [Byte]())
		MyBase.New(FrameType, FrameID, theFrameBytes)
	End Sub
End Class
