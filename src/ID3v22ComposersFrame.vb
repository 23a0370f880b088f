''' <summary>
''' Composer(s)
''' </summary>
''' <remarks></remarks>
Public Class ID3v22ComposersFrame
	Inherits ID3v2ComposersFrame


	Private Const mcFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22Composers
	Private Const mcFrameID As String = "TCM"
	Private Const mcTagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#Region "Internal Constructors"

	''' <summary>
	''' Used when reading a file: frameBytes hold the data of an existing TCM frame.
	''' </summary>
	Friend Sub New(ByVal frameBytes() As Byte)
		MyBase.New(mcFrameType, mcFrameID, mcTagVersion, frameBytes)
	End Sub

#End Region

#Region "Public Constructors"

	' Constructor that creates a ID3v22 instance with no initial fields set
	Public Sub New()
		' With no arguments, the encoding defaults to ISO-8859-1.
		MyBase.New(mcFrameType, mcFrameID, mcTagVersion, TextEncodingTypes.ISO88591)
	End Sub

	' Constructor that creates a ID3v22 instance with no initial fields set
	Public Sub New(ByVal textEncodingType As TextEncodingTypes)
		MyBase.New(mcFrameType, mcFrameID, mcTagVersion, textEncodingType)
	End Sub

	' Constructor that creates a ID3v22 frame with an initial Composers value - a string containing one or more Composers separated by "/" chars
	Public Sub New(ByVal composer As String)
		' The whole string is handed to the base, which holds the "/"-separated form.
		MyBase.New(mcFrameType, mcFrameID, mcTagVersion, composer)
	End Sub

	' Constructor that creates a ID3v22 frame with an initial Composers value
	Public Sub New(ByVal composers As ComposerCollection)
		' Takes the composers as a collection instead of one "/"-separated string.
		MyBase.New(mcFrameType, mcFrameID, mcTagVersion, composers)
	End Sub

#End Region

End Class
