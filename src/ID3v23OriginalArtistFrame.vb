Option Strict On

''' <summary>The original artist(s) or performer(s) of the track.</summary>
''' <remarks>The artist is text based.</remarks>
Public Class ID3v23OriginalArtistFrame
       Inherits ID3v2OriginalArtistFrame
       ''' <summary>
       ''' The type, the ID TOPE and the version are fixed. ID3v2OriginalArtistFrame handles the
       ''' artist text.
       ''' </summary>
       Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23OriginalArtist
       Const FrameID As String = "TOPE"
       Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

       Friend Sub New(theFrameBytes As [Byte]())
           MyBase.New(FrameType, FrameID, TagVersion, theFrameBytes)
       End Sub

	''' <summary>Initializes a new instance of the ID3v23OriginalArtistFrame class with the specified text encoding</summary>
	''' <param name="textEncodingType">The text encoding type</param>
	''' <remarks>By default, the text encoding is set to ISO-8859-1.</remarks>
	Public Sub New(textEncodingType As TextEncodingTypes)
		MyBase.New(FrameType, FrameID, TagVersion, textEncodingType)
	End Sub

	''' <summary>Initializes a new instance of the ID3v23OriginalArtistFrame using the specified original artist.</summary>
	''' <param name="originalArtist">The original artist(s) or performer(s) of the copyrighted sound</param>
	''' <remarks>This version does not take a text encoding type.  The default text encoding is set to ISO-8859-1.</remarks>
	Public Sub New(originalArtist As String)
		' The artist is passed to the base constructor unchanged, with no encoding given.
		MyBase.New(FrameType, FrameID, TagVersion, originalArtist)
	End Sub
End Class
