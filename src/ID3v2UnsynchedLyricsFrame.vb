''' <summary>
''' Unsynchronized lyrics or text transcription, laid out as comments are: encoding, language,
''' description, then the lyrics.
''' </summary>
Public MustInherit Class ID3v2UnsynchedLyricsFrame
	Inherits ID3v2TextEncodingLangDescFrame

	Private Const mcFrameName As String = "Unsynchronized Lyrics"
	Private Const mcFrameDescription As String = "Unsynchronized lyrics/text transcription"

	Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal frameBytes() As Byte)
		MyBase.New(frameType, frameID, mcFrameName, mcFrameDescription, tagVersion, frameBytes)
	End Sub

	Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal textEncodingType As TextEncodingTypes)
		MyBase.New(frameType, frameID, mcFrameName, mcFrameDescription, tagVersion, textEncodingType)
	End Sub

	''' <summary>
	''' UnsynchedLyrics is another name for the inherited Text.
	''' </summary>
	Public Property UnsynchedLyrics() As String
		Get
			Return Text
		End Get
		Set(ByVal Value As String)
			Text = Value
		End Set
	End Property

End Class
