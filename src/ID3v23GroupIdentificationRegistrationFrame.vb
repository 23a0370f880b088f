''' <summary>
''' Represents the ID3v2.3 "GRID" frame, handing its frame type, ID and raw frame bytes to
''' ID3v23UnableToDecodeYetFrame; only assembly code can construct it.
''' </summary>
Public Class ID3v23GroupIdentificationRegistrationFrame
	Inherits ID3v23UnableToDecodeYetFrame

	Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23GroupIdentificationRegistration
	Const FrameID As String = "GRID"
	Const FrameName As String = "Grouping Indentification"
	Const FrameDescription As String = "Group identification registration"

	Friend Sub New(theFrameBytes As [Byte]())
		MyBase.New(FrameType, FrameID, theFrameBytes)
	End Sub
End Class
