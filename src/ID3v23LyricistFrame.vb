Option Strict On

''' <summary>The author of the text or lyrics is saved.</summary>
''' <remarks>The name of the lyricist or text writer is saved.  There are use cases
''' for defining more than one lyricist and therefore can be more than one in each tag.</remarks>
Public Class ID3v23LyricistFrame
	Inherits ID3v2LyricistFrame
	''' <summary>
	''' The type, the ID TEXT and the version are fixed. ID3v2LyricistFrame handles the lyricist
	''' text.
	''' </summary>
	Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.[ID3v23Lyricist]
	Const FrameID As String = "TEXT"
	Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

	Friend Sub New(theFrameBytes As [Byte]())
		MyBase.New(FrameType, FrameID, TagVersion, theFrameBytes)
	End Sub

	''' <summary>Initializes a new instance of the ID3v23LyricistFrame class with the specified text encoding</summary>
	''' <param name="textEncodingType">The text encoding type</param>
	''' <remarks>By default, the text encoding is set to ISO-8859-1.</remarks>
	Public Sub New(textEncodingType As TextEncodingTypes)
		MyBase.New(FrameType, FrameID, TagVersion, textEncodingType)
	End Sub

	''' <summary>Initializes a new instance of the ID3v23LyricistFrame class with the specified lyricist.</summary>
	''' <param name="lyricist">The author of the text or lyrics</param>
	''' <remarks>This version does not take a text encoding type.  The default text encoding is set to ISO-8859-1.</remarks>
	Public Sub New(lyricist As String)
		' The lyricist is passed to the base constructor unchanged, with no encoding given.
		MyBase.New(FrameType, FrameID, TagVersion, lyricist)
	End Sub
End Class
