Public Class ID3v22CommercialInformationWebAddressFrame
	Inherits ID3v2CommercialInformationWebAddressFrame

	Private Const mcFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22CommercialInformationWebAddress
	Private Const strFrameID As String = "WCM"
	Private Const mcTagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#Region "Internal Constructors"

	''' <summary>
	''' Used when reading a file: frameBytes hold the data of an existing WCM frame.
	''' </summary>
	Friend Sub New(ByVal frameBytes() As Byte)
		MyBase.New(mcFrameType, strFrameID, mcTagVersion, frameBytes)
	End Sub

#End Region

#Region "Public Constructors"

	' Constructor that creates a ID3v22 instance with no initial fields set
	Public Sub New()
		' No web address is set here. Every constructor fixes the tag version to 2.2.
		MyBase.New(mcFrameType, strFrameID, mcTagVersion)
	End Sub

	' Constructor that creates a ID3v22 frame with an initial web address
	Public Sub New(ByVal webAddress As String)
		MyBase.New(mcFrameType, strFrameID, mcTagVersion, webAddress)
	End Sub

#End Region

End Class
