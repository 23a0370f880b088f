Option Strict On

''' <summary>The name of the original album (or movie or show) the track appeared in.</summary>
''' <remarks>The original album is text based.</remarks>
Public Class ID3v23OriginalAlbumFrame
	Inherits ID3v2OriginalAlbumFrame

	''' <summary>
	''' The type, the ID TOAL and the version are fixed. ID3v2OriginalAlbumFrame handles the
	''' album text.
	''' </summary>
	Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.[ID3v23OriginalAlbum]
	Const FrameID As String = "TOAL"
	Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23


       Friend Sub New(theFrameBytes As [Byte]())
           MyBase.New(FrameType, FrameID, TagVersion, theFrameBytes)
       End Sub

	''' <summary>Initializes a new instance of the ID3v23OriginalAlbumFrame class with the specified text encoding.</summary>
	''' <param name="textEncodingType">The text encoding type</param>
	''' <remarks>By default, the text encoding is set to ISO-8859-1.</remarks>
	Public Sub New(textEncodingType As TextEncodingTypes)
		MyBase.New(FrameType, FrameID, TagVersion, textEncodingType)
	End Sub

	''' <summary>Initializes a new instance of the ID3v23OriginalAlbumFrame class with the specified original album.</summary>
	''' <param name="originalAlbum">The original album (or movie or show) the original track was from</param>
	''' <remarks>This version does not take a text encoding type.  The default text encoding is set to ISO-8859-1.</remarks>
	Public Sub New(originalAlbum As String)
		' The album name is passed to the base constructor unchanged, with no encoding given.
		MyBase.New(FrameType, FrameID, TagVersion, originalAlbum)
	End Sub
End Class
