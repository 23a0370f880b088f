''' <summary>
''' Album/Movie/Show Title
''' </summary>
''' <remarks></remarks>
Public MustInherit Class ID3v2AlbumFrame
	Inherits ID3v2TextEncodingFrame

	''' <summary>
	''' Name and description are fixed for every album frame, so subclasses supply only the frame
	''' type, the frame ID and the tag version.
	''' </summary>
	Private Const mcFrameName As String = "Album"
	Private Const mcFrameDescription As String = "Album/Movie/Show title"

#Region "Internal Constructors"

	''' <summary>
	''' Used when reading a file: the raw bytes go straight to ID3v2TextEncodingFrame, which is left
	''' to decode them.
	''' </summary>
	Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal frameBytes() As Byte)
		MyBase.New(frameType, frameID, mcFrameName, mcFrameDescription, tagVersion, frameBytes)
	End Sub

#End Region

#Region "Public Constructors"

	' Constructor that creates a frame with no initial fields set
	Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal textEncodingType As TextEncodingTypes)
		MyBase.New(frameType, frameID, mcFrameName, mcFrameDescription, tagVersion, textEncodingType)
	End Sub

	' Constructor that creates a frame with an initial Album value
	Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal album As String)
		' An initial album value always starts with ISO-8859-1 encoding; to start with another
		' encoding, use the textEncodingType constructor.
		MyBase.New(frameType, frameID, mcFrameName, mcFrameDescription, tagVersion, TextEncodingTypes.ISO88591)
		Text = album
	End Sub

#End Region

#Region "Public Properties"

	''' <summary>
	''' Album is only another name for the inherited Text, so setting either one changes the same
	''' value.
	''' </summary>
	Public Property Album() As String
		Get
			Return Text
		End Get
		Set(ByVal Value As String)
			Text = Value
		End Set
	End Property

#End Region

End Class
