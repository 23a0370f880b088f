''' <summary>
''' Web address for commercial information
''' </summary>
''' <remarks></remarks>
Public MustInherit Class ID3v2CommercialInformationWebAddressFrame
	Inherits ID3v2WebAddressFrame

	''' <summary>
	''' Shared by the Commercial Info Web Address frames of each tag version. Subclasses supply
	''' the frame type, ID and tag version.
	''' </summary>
	Private Const mcFrameName As String = "Commercial Info Web Address"
	Private Const mcFrameDescription As String = "Web address for commercial information"

#Region "Internal Constructors"

	Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal frameBytes() As Byte)
		MyBase.New(frameType, frameID, mcFrameName, mcFrameDescription, tagVersion, frameBytes)
	End Sub

#End Region

#Region "Public Constructors"

	' Constructor that creates a frame with no initial fields set
	Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions)
		' Unlike the text frames, these constructors choose no text encoding. Only the name,
		' description and version are passed on.
		MyBase.New(frameType, frameID, mcFrameName, mcFrameDescription, tagVersion)
	End Sub

	' Constructor that creates a frame with an initial web address
	Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal webAddress As String)
		MyBase.New(frameType, frameID, mcFrameName, mcFrameDescription, tagVersion, webAddress)
	End Sub

#End Region

End Class
