Option Strict On

''' <summary>The ISRC (International Standard Recording Code) is encoded. </summary>
''' <remarks>The ISRC is text based. The text value of the ISRC can be set as text.</remarks>
Public Class ID3v23InternationalStandardRecordingCodeFrame
	Inherits ID3v2InternationalStandardRecordingCodeFrame

	''' <summary>
	''' The type, the ID TSRC and the version are fixed.
	''' ID3v2InternationalStandardRecordingCodeFrame handles the code text.
	''' </summary>
	Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.[ID3v23InternationalStandardRecordingCode]
	Const FrameID As String = "TSRC"
	Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

	Friend Sub New(theFrameBytes As [Byte]())
		MyBase.New(FrameType, FrameID, TagVersion, theFrameBytes)
	End Sub

	''' <summary>Initializes a new instance of the ID3v23InternationalStandardRecordingCodeFrame class</summary>
	Public Sub New()
		' No encoding is given here, so whatever the base class starts with applies.
		MyBase.New(FrameType, FrameID, TagVersion)
	End Sub

	''' <summary>Initializes a new instance of the ID3v23InternationalStandardRecordingCodeFrame class with the specified 
	''' ISRC</summary>
	''' <param name="internationalStandardRecordingCode">The ISRC in text format</param>
	Public Sub New(internationalStandardRecordingCode As String)
		MyBase.New(FrameType, FrameID, TagVersion, internationalStandardRecordingCode)
	End Sub

End Class
