Option Strict On

''' <summary>The official web site of the artist.</summary>
''' <remarks>The web address is text based.</remarks>
Public Class ID3v23OfficialArtistWebAddressFrame
	Inherits ID3v2OfficialArtistWebAddressFrame
	''' <summary>
	''' The type, the ID WOAR and the version are fixed. The address is handled by the base
	''' class.
	''' </summary>
	Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23OfficialArtistWebAddress
	Const FrameID As String = "WOAR"
	Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

	Friend Sub New(theFrameBytes As [Byte]())
		MyBase.New(FrameType, FrameID, TagVersion, theFrameBytes)
	End Sub

	Public Sub New()
		MyBase.New(FrameType, FrameID, TagVersion)
	End Sub

	Public Sub New(webAddress As String)
		MyBase.New(FrameType, FrameID, TagVersion, webAddress)
	End Sub
End Class
