''' <summary>
''' Subtitle/Description refinement
''' </summary>
Public MustInherit Class ID3v2SubtitleFrame
	Inherits ID3v2TextEncodingFrame

	''' <summary>
	''' Every constructor passes these two constants to the base class as the frame's name and
	''' description.
	''' </summary>
	Private Const mcFrameName As String = "Subtitle"
	Private Const mcFrameDescription As String = "Subtitle/Description refinement"

	''' <summary>
	''' The base class receives the raw bytes and does all the decoding, so Subtitle reads whatever
	''' text the base class produced.
	''' </summary>
	Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal frameBytes() As Byte)
		MyBase.New(frameType, frameID, mcFrameName, mcFrameDescription, tagVersion, frameBytes)
	End Sub

	''' <summary>
	''' The caller picks the encoding, and no text is assigned here.
	''' </summary>
	Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal textEncodingType As TextEncodingTypes)
		MyBase.New(frameType, frameID, mcFrameName, mcFrameDescription, tagVersion, textEncodingType)
	End Sub

	' A frame built from a string is ISO-8859-1, as the Album frame is
	Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal subtitle As String)
		MyBase.New(frameType, frameID, mcFrameName, mcFrameDescription, tagVersion, TextEncodingTypes.ISO88591)
		' Text can only be assigned here, after the base constructor has set the encoding.
		Text = subtitle
	End Sub

	''' <summary>
	''' Subtitle has no storage of its own, so it and Text always show the same value.
	''' </summary>
	Public Property Subtitle() As String
		Get
			Return Text
		End Get
		Set(ByVal Value As String)
			Text = Value
		End Set
	End Property

End Class
