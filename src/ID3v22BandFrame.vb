''' <summary>
''' Band/Orchestra/Accompaniment
''' </summary>
''' <remarks></remarks>
Public Class ID3v22BandFrame
	Inherits ID3v2BandFrame

	Private Const mcFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22Band
	Private Const strFrameID As String = "TP2"
	Private Const mctagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#Region "Internal Constructors"

	''' <summary>
	''' Used when reading a file: frameBytes hold the data of an existing TP2 frame.
	''' </summary>
	Friend Sub New(ByVal frameBytes() As Byte)
		MyBase.New(mcFrameType, strFrameID, mctagVersion, frameBytes)
	End Sub

#End Region

#Region "Public Constructors"

	' Constructor that creates a ID3v22 instance with no initial fields set
	Public Sub New(ByVal textEncodingType As TextEncodingTypes)
		MyBase.New(mcFrameType, strFrameID, mctagVersion, textEncodingType)
	End Sub

	' Constructor that creates a ID3v22 frame with an initial Band value
	Public Sub New(ByVal band As String)
		' A Band string given here is always stored with ISO-8859-1 encoding by the base
		' constructor.
		MyBase.New(mcFrameType, strFrameID, mctagVersion, band)
	End Sub

#End Region

End Class
