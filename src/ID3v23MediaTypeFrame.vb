Option Strict On

''' <summary>The type of media the music was taken off of.</summary>
''' <remarks>Media type is text based. Any text may be used, but it is recomended that the official ID3
''' media type list be used for better fluidity with other software.</remarks>
Public Class ID3v23MediaTypeFrame
	Inherits ID3v2MediaTypeFrame
	''' <summary>
	''' The type, the ID TMED and the version are fixed. ID3v2MediaTypeFrame handles the media
	''' text.
	''' </summary>
	Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.[ID3v23MediaType]
	Const FrameID As String = "TMED"
	Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

	Friend Sub New(theFrameBytes As [Byte]())
		MyBase.New(FrameType, FrameID, TagVersion, theFrameBytes)
	End Sub

       ''' <summary>Initializes a new instance of the ID3v23MediaTypeFrame class</summary>
	Public Sub New()
		' No media type or encoding is given, so the base class values apply.
		MyBase.New(FrameType, FrameID, TagVersion)
	End Sub

	''' <summary>Initializes a new instance of the ID3v23MediaTypeFrame class with the specified media type.</summary>
	''' <param name="mediaType">The media type of the track in text format</param>
	''' <remarks>The text encoding is not specfied.  The default text encoding is set to ISO-8859-1.</remarks>
	Public Sub New(mediaType As String)
		MyBase.New(FrameType, FrameID, TagVersion, mediaType)
	End Sub
End Class
