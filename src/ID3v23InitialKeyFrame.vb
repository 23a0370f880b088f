Option Strict On

''' <summary>The initial key of the music.</summary>
''' <remarks>Keys that are commonly used include "Dmaj", "Gmin", etc</remarks>
Public Class ID3v23InitialKeyFrame
	Inherits ID3v2InitialKeyFrame

	''' <summary>
	''' The type, the ID TKEY and the version are fixed here. Handling of the key text is left
	''' to ID3v2InitialKeyFrame.
	''' </summary>
	Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.[ID3v23InitialKey]
	Const FrameID As String = "TKEY"
	Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

	Friend Sub New(theFrameBytes As [Byte]())
		MyBase.New(FrameType, FrameID, TagVersion, theFrameBytes)
	End Sub

	''' <summary>Initializes a new instance of the ID3v23InitialKeyFrame using the specified text encoding</summary>
	''' <param name="textEncodingType">The text encoding type</param>
	''' <remarks>By default, the text encoding is set to ISO-8859-1.</remarks>
	Public Sub New(textEncodingType As TextEncodingTypes)
		MyBase.New(FrameType, FrameID, TagVersion, textEncodingType)
	End Sub

	''' <summary>Initializes a new instance of the ID3v23InitialKeyFrame using the specified initial key</summary>
	''' <param name="initialKey">The initial key of the song.</param>
	''' <remarks>This version does not take a text encoding type.  The default text encoding is set to ISO-8859-1.</remarks>
	Public Sub New(initialKey As String)
		' Unlike the sibling frames, this constructor sets the Default encoding first and then
		' assigns Text itself.
		MyBase.New(FrameType, FrameID, TagVersion, TextEncodingTypes.ISO88591)

		Text = initialKey
	End Sub

End Class
