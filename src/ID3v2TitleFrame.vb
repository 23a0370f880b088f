''' <summary>
''' Title/Songname/Content description
''' </summary>
Public MustInherit Class ID3v2TitleFrame
	Inherits ID3v2TextEncodingFrame

	''' <summary>
	''' These are the frame name and description that each constructor hands to the base class.
	''' </summary>
	Private Const mcFrameName As String = "Title"
	Private Const mcFrameDescription As String = "Title/Songname/Content description"

	''' <summary>
	''' The base class decodes the raw bytes into Text, and this class does no parsing of its own.
	''' </summary>
	Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal frameBytes() As Byte)
		MyBase.New(frameType, frameID, mcFrameName, mcFrameDescription, tagVersion, frameBytes)
	End Sub

	''' <summary>
	''' Only the encoding is fixed here, and Text keeps whatever the base class gives it.
	''' </summary>
	Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal textEncodingType As TextEncodingTypes)
		MyBase.New(frameType, frameID, mcFrameName, mcFrameDescription, tagVersion, textEncodingType)
	End Sub

	' A frame built from a string is ISO-8859-1, as the Album frame is
	Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal title As String)
		MyBase.New(frameType, frameID, mcFrameName, mcFrameDescription, tagVersion, TextEncodingTypes.ISO88591)
		' The title is assigned once the base constructor has stored the ISO-8859-1 encoding.
		Text = title
	End Sub

	''' <summary>
	''' Title reads and writes the inherited Text, so the two names always hold one value.
	''' </summary>
	Public Property Title() As String
		Get
			Return Text
		End Get
		Set(ByVal Value As String)
			Text = Value
		End Set
	End Property

End Class
