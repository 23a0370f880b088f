Option Strict On

''' <summary>Contains the genre of the song.</summary>
''' <remarks>Genre is Text based. The text value of the genre can be set as text. &lt;;number&gt; 
''' may also be used to refer to a genre from the ID3v1.x list which can be found elsewhere in this program.
''' Genre that are not from the ID3v1.x list may be also be stored.</remarks>
Public Class ID3v23GenreFrame
	Inherits ID3v2GenreFrame
	
	''' <summary>
	''' Only the type, the ID TCON and the version are fixed here. Handling of the genre value
	''' is left to ID3v2GenreFrame.
	''' </summary>
	Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.[ID3v23Genre]
	Const FrameID As String = "TCON"
	Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

	''' <summary>
	''' Raw frame data read from a tag, passed straight to the base class.
	''' </summary>
	Friend Sub New(theFrameBytes As [Byte]())
		MyBase.New(FrameType, FrameID, TagVersion, theFrameBytes)
	End Sub

	''' <summary>Initializes a new instance of the ID3v23GenreFrame class with the specified text encoding</summary>
	''' <param name="textEncodingType">The text encoding type</param>
	''' <remarks>By default, the text encoding is set to ISO-8859-1.</remarks>
	Public Sub New(textEncodingType As TextEncodingTypes)
		MyBase.New(FrameType, FrameID, TagVersion, textEncodingType)
	End Sub

	''' <summary>Initializes a new instance of the ID3v23GenreFrame class</summary>
	''' <param name="genre">The genre of the song specified as a text value or as number value corresponding to a value from the ID3v1 list of genres.</param>
	''' <remarks>This version does not take a text encoding type.  The default text encoding is set to ISO-8859-1.</remarks>
	Public Sub New(genre As String)
		' The string may be a genre name or a number from the ID3v1 list, as the summary
		' describes.
		MyBase.New(FrameType, FrameID, TagVersion, genre)
	End Sub

End Class
