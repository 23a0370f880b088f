' Defines the ID3v2.3 "WORS" frame by supplying its fixed type, ID, name and description to
' ID3v2WebAddressFrame; each constructor only chooses which base constructor runs.
Option Strict On

''' <summary>The official web page of the internet radio station.</summary>
''' <remarks>The web address is text based.</remarks>
Public Class ID3v23OfficialInternetRadioStationWebAddressFrame
	Inherits ID3v2WebAddressFrame

	Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.[ID3v23OfficialInternetRadioStationWebAddress]
	Const FrameID As String = "WORS"
	Const FrameName As String = "Radio Page Web Page"
	Const FrameDescription As String = "Official web page of internet radio station"
	Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

	Friend Sub New(theFrameBytes As [Byte]())
		MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion, theFrameBytes)
	End Sub

	Public Sub New()
		MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion)
	End Sub

	''' <summary>
	''' The address goes through the inherited WebAddress setter, so it lands in the Text value that
	''' the base frame reads and writes.
	''' </summary>
	Public Sub New(webAddress As String)
		MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion, webAddress)
	End Sub
End Class
