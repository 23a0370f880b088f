''' <summary>
''' Comments
''' </summary>
''' <remarks></remarks>
Public MustInherit Class ID3v2CommentsFrame
	Inherits ID3v2TextEncodingLangDescFrame

	Private Const mcFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23Comments
	''' <summary>
	''' Name and description are handed to the language-and-description base for every comments
	''' frame, whichever version subclass creates it.
	''' </summary>
	Private Const mcFrameName As String = "Comments"
	Private Const mcFrameDescription As String = "Comments"

#Region "Internal Constructors"

	''' <summary>
	''' Reading path: the raw frame bytes go to ID3v2TextEncodingLangDescFrame, which does all of
	''' the decoding.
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

	' Constructor that creates a frame with an initial Comments value and description
	Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal comments As String, ByVal description As String)
		' Always starts with ISO-8859-1 encoding, then sets Text and Description. Language is not
		' set here, so it keeps whatever value the base gives it.
		MyBase.New(frameType, frameID, mcFrameName, mcFrameDescription, tagVersion, TextEncodingTypes.ISO88591)
		Text = comments
		Me.Description = description
	End Sub

#End Region

#Region "Public Properties"

	''' <summary>
	''' Comments is another name for the inherited Text property, so both read and write one value.
	''' </summary>
	Public Property Comments() As String
		Get
			Return Text
		End Get
		Set(ByVal Value As String)
			Text = Value
		End Set
	End Property

#End Region

#Region "Public Methods"

	Public Overrides Function ToString() As String
		Dim strFormat As String = "Comments: {0}; Description: {1}; Language: {2}; Text Encoding: {3}"
		' The text, the description and the language each go through AsDisplayString before
		' formatting, while the encoding enum is formatted directly.
		Return String.Format(strFormat, Text.AsDisplayString(), Description.AsDisplayString(), Language.AsDisplayString(), TextEncodingType)
	End Function

#End Region

End Class
