Option Strict On

''' <summary>The name of the internet station from which the audio is streamed.</summary>
''' <remarks>The InternetRadioStationName is text based.</remarks>
Public Class ID3v23InternetRadioStationNameFrame
	Inherits ID3v2TextEncodingFrame
	''' <summary>
	''' Derives directly from ID3v2TextEncodingFrame, so this class supplies its own name and
	''' description strings.
	''' </summary>
	Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.[ID3v23InternetRadioStationName]
	Const FrameID As String = "TRSN"
	Const FrameName As String = "Net Radio Station"
	Const FrameDescription As String = "Internet radio station name"
	Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

	Friend Sub New(theFrameBytes As [Byte]())
		MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion, theFrameBytes)
	End Sub

	''' <summary>Initializes a new instance of the ID3v23InternetRadioStationNameFrame class with the specified text encoding type</summary>
	''' <param name="textEncodingType">The text encoding type</param>
	Public Sub New(textEncodingType As TextEncodingTypes)
		MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion, textEncodingType)
	End Sub

	''' <summary>Initializes a new instance of the ID3v23InternetRadioStationNameFrame using the specified name</summary>
	''' <param name="internetRadioStationName">The name of the internet radio station</param>
	''' <remarks>This version does not take a text encoding type.  The default text encoding is set to ISO-8859-1.</remarks>
	Public Sub New(internetRadioStationName As String)
		' The encoding is set to Default before the name is assigned through Text.
		MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion, TextEncodingTypes.ISO88591)
		Text = internetRadioStationName
	End Sub

	''' <summary>The name of the internet radio station or internet network</summary>
	Public Property InternetRadioStationName() As String
		Get
			' An alias for Text. Both read and write the same value, so they never differ.
			Return Text
		End Get
		Set
			Text = value
		End Set
	End Property
End Class
