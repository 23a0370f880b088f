Option Strict On

''' <summary>The URL that provides files relavent to the track.</summary>
''' <remarks>The web address is text based.</remarks>
Public Class ID3v23OfficialAudioFileWebAddressFrame
	Inherits ID3v2OfficialAudioFileWebAddressFrame
	''' <summary>
	''' The type, the ID WOAF and the version are fixed. Reading and storing the address is left
	''' to the base class.
	''' </summary>
	Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.[ID3v23OfficialAudioFileWebAddress]
	Const FrameID As String = "WOAF"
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

       ''' <summary>Initializes a new instance of the ID3v23OfficialAudioFileWebAddressFrame class</summary>
       ''' <param name="webAddress">The URL that provides files relavent to the track.</param>
       Public Sub New(webAddress As String)
           MyBase.New(FrameType, FrameID, TagVersion, webAddress)
       End Sub

End Class
