Option Strict On

''' <summary>Contains the languages of the text and/or the lyrics of the track.</summary>
''' <remarks>Language is text based.</remarks>
Public Class ID3v23LanguagesFrame
	Inherits ID3v2LanguagesFrame

	''' <summary>
	''' The type, the ID TLAN and the version are fixed. ID3v2LanguagesFrame handles the
	''' language text.
	''' </summary>
	Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.[ID3v23Languages]
	Const FrameID As String = "TLAN"
	Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

	Friend Sub New(theFrameBytes As [Byte]())
		MyBase.New(FrameType, FrameID, TagVersion, theFrameBytes)
	End Sub

	''' <summary>Initializes a new instance of the ID3v23LanguagesFrame class</summary>
	Public Sub New()
		MyBase.New(FrameType, FrameID, TagVersion)
	End Sub

	Public Sub New(languages As String)
		' The languages string is passed to the base class unchanged.
		MyBase.New(FrameType, FrameID, TagVersion, languages)
	End Sub
End Class
