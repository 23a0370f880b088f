Option Strict On

''' <summary>The URL that provides official media for the track.</summary>
''' <remarks>The web address is text based.</remarks>
Public Class ID3v23OfficialAudioSourceWebAddressFrame
	Inherits ID3v2OfficialAudioSourceWebAddressFrame
	''' <summary>
	''' The type, the ID WOAS and the version are fixed. Reading and storing the address is left
	''' to the base class.
	''' </summary>
	Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.[ID3v23OfficialAudioSourceWebAddress]
	Const FrameID As String = "WOAS"
	Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

       Friend Sub New(theFrameBytes As [Byte]())
           MyBase.New(FrameType, FrameID, TagVersion, theFrameBytes)
       End Sub

       ''' <summary>
       ''' Creates the frame without an address, so the base class value applies.
       ''' </summary>
       Public Sub New()
           MyBase.New(FrameType, FrameID, TagVersion)
       End Sub

	''' <summary>Initializes a new instance of the ID3v23OfficialAudioSourceWebAddressFrame class.</summary>
	''' <param name="webAddress">The URL that provides official media for the track.</param>
       Public Sub New(webAddress As String)
           MyBase.New(FrameType, FrameID, TagVersion, webAddress)
       End Sub
End Class
