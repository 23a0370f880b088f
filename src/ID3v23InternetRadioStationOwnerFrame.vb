Option Strict On

''' <summary>The holder (owner) of the station or internet network from which the audio is
''' streamed</summary>
''' <remarks>This information can be stored in a frame type called "net radio owner". There may
''' only be one of these frames in each tag.</remarks>
Public Class ID3v23InternetRadioStationOwnerFrame
	Inherits ID3v2TextEncodingFrame
	''' <summary>
	''' Like TRSN, this frame derives directly from ID3v2TextEncodingFrame and so passes its own
	''' name and description.
	''' </summary>
	Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.[ID3v23InternetRadioStationOwner]
	Const FrameID As String = "TRSO"
	Const FrameName As String = "Net Radio Owner"
	Const FrameDescription As String = "Internet radio station owner"
	Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

	Friend Sub New(theFrameBytes As [Byte]())
		MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion, theFrameBytes)
	End Sub

	''' <summary>Initializes a new instance of the ID3v23InternetRadioStationOwnerFrame class with the specified text encoding type</summary>
	''' <param name="textEncodingType">The text encoding type</param>
	Public Sub New(textEncodingType As TextEncodingTypes)
		MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion, textEncodingType)
	End Sub

	''' <summary>Initializes a new instance of the ID3v23InternetRadioStationOwnerFrame using the specified owner</summary>
	''' <param name="internetRadioStationOwner">The owner of the internet radio station</param>
	''' <remarks>This version does not take a text encoding type.  The default text encoding is set to ISO-8859-1.</remarks>
	Public Sub New(internetRadioStationOwner As String)
		' The Default encoding is set first, then the owner is stored through Text.
		MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion, TextEncodingTypes.ISO88591)
		Text = internetRadioStationOwner
	End Sub

	''' <summary>The name of the internet radio station owner whether it be a company or individual.</summary>
	Public Property InternetRadioStationOwner() As String
		Get
			' Holds the same value as Text. Setting either one changes both.
			Return Text
		End Get
		Set
			Text = value
		End Set
	End Property
End Class
