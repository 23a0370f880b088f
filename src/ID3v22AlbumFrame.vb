''' <summary>
''' Album/Movie/Show Title
''' </summary>
''' <remarks></remarks>
Public Class ID3v22AlbumFrame
	Inherits ID3v2AlbumFrame

	Private Const mcFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22Album
	Private Const strFrameID As String = "TAL"
	Private Const mctagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#Region "Internal Constructors"

	''' <summary>
	''' Used when reading a file: frameBytes hold the data of an existing TAL frame.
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

	' Constructor that creates a ID3v22 frame with an initial Album value
	Public Sub New(ByVal album As String)
		' An Album string given here is always stored with ISO-8859-1 encoding by the base
		' constructor.
		MyBase.New(mcFrameType, strFrameID, mctagVersion, album)
	End Sub

#End Region

End Class
