''' <summary>
''' Base for URL frames that keeps the address in the inherited Text property, so WebAddress and
''' Text are one value. Constructors either pass raw bytes to ID3v2TextFrame for parsing, build an
''' empty frame, or build one and then assign the given address.
''' </summary>
Public MustInherit Class ID3v2WebAddressFrame
	Inherits ID3v2TextFrame
	Protected Sub New(frameType As ID3v2FrameTypes, frameID As String, frameName As String, frameDescription As String, tagVersion As ID3v2TagVersions, frameBytes As Byte())
		MyBase.New(frameType, frameID, frameName, frameDescription, tagVersion, frameBytes)
	End Sub

	Protected Sub New(frameType As ID3v2FrameTypes, frameID As String, frameName As String, frameDescription As String, tagVersion As ID3v2TagVersions)
		MyBase.New(frameType, frameID, frameName, frameDescription, tagVersion)
	End Sub

	Protected Sub New(frameType As ID3v2FrameTypes, frameID As String, frameName As String, frameDescription As String, tagVersion As ID3v2TagVersions, webAddress As String)
		MyBase.New(frameType, frameID, frameName, frameDescription, tagVersion)
		Me.WebAddress = webAddress
	End Sub

	Public Property WebAddress() As String
		Get
			Return [Text]
		End Get
		Set
			[Text] = value
		End Set
	End Property
End Class
