''' <summary>
''' Comments
''' </summary>
''' <remarks></remarks>
Public Class ID3v22CommentsFrame
	Inherits ID3v2CommentsFrame

	Private Const mcFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22Comments
	Private Const mcFrameID As String = "COM"		' Comments
	Private Const mcTagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22


#Region "Internal Constructors"

	''' <summary>
	''' Used when reading a file: frameBytes hold the data of an existing COM frame.
	''' </summary>
	Friend Sub New(ByVal frameBytes() As Byte)
		MyBase.New(mcFrameType, mcFrameID, mcTagVersion, frameBytes)
	End Sub

#End Region

#Region "Public Constructors"

	' Constructor that creates a ID3v22 instance with no initial fields set
	Public Sub New(ByVal textEncodingType As TextEncodingTypes)
		MyBase.New(mcFrameType, mcFrameID, mcTagVersion, textEncodingType)
	End Sub

	' Constructor that creates a ID3v22 frame with an initial Comments value
	Public Sub New(ByVal comments As String, ByVal description As String)
		' The argument order is comments first, then description. Both are stored with
		' ISO-8859-1 encoding.
		MyBase.New(mcFrameType, mcFrameID, mcTagVersion, comments, description)
	End Sub

#End Region

End Class
