Option Strict On

''' <summary>The conductor or interpreter of the track is saved.</summary>
''' <remarks>More than one conductor or interpreter may be saved.</remarks>
Public Class ID3v23InterpretedByFrame
	Inherits ID3v2InterpretedByFrame
	''' <summary>
	''' The type, the ID TPE4 and the version are fixed. ID3v2InterpretedByFrame handles the
	''' conductor text.
	''' </summary>
	Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.[ID3v23InterpretedBy]
	Const FrameID As String = "TPE4"
	Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

	Friend Sub New(theFrameBytes As [Byte]())
		MyBase.New(FrameType, FrameID, TagVersion, theFrameBytes)
	End Sub

	''' <summary>Initializes a new instance of the ID3v23InterpretedByFrame class with the specified text encoding</summary>
	''' <param name="textEncodingType">The text encoding type</param>
	Public Sub New(textEncodingType As TextEncodingTypes)
		MyBase.New(FrameType, FrameID, TagVersion, textEncodingType)
	End Sub

	''' <summary>Initializes a new instance of the ID3v23InterpretedByFrame class with the specified interpreter</summary>
	''' <param name="interpretedBy">The conductor or interpreter of the track</param>
	''' <remarks>This version does not take a text encoding type.  The default text encoding is set to ISO-8859-1.</remarks>
	Public Sub New(interpretedBy As String)
		' The name is handed to the base constructor unchanged.
		MyBase.New(FrameType, FrameID, TagVersion, interpretedBy)
	End Sub
End Class
