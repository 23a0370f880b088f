''' <summary>
''' Artist/Lead performer(s)/Soloist(s)
''' </summary>
''' <remarks></remarks>
Public Class ID3v22ArtistFrame
	Inherits ID3v2ArtistFrame

	Private Const mcFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22Artist
	Private Const strFrameID As String = "TP1"
	Private Const mctagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#Region "Internal Constructors"

	''' <summary>
	''' Used when reading a file: frameBytes hold the data of an existing TP1 frame.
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

	' Constructor that creates a ID3v22 frame with an initial Artist value
	Public Sub New(ByVal artist As String)
		' An Artist string given here is always stored with ISO-8859-1 encoding by the base
		' constructor.
		MyBase.New(mcFrameType, strFrameID, mctagVersion, artist)
	End Sub

#End Region

End Class
