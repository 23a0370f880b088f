''' <summary>
''' Base of the frames that are read but not decoded yet. The bytes are kept as read and written
''' back unchanged.
''' </summary>
Public MustInherit Class ID3v2UnableToDecodeYetFrame
	Inherits ID3v2Frame

	Private Const mcFrameName As String = "Undecoded"
	Private Const mcFrameDescription As String = "A frame that cannot be decoded yet"

	Private mbytFrameBytes As Byte()

	Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal frameBytes As Byte())
		MyBase.New(frameType, frameID, mcFrameName, mcFrameDescription, tagVersion)
		mbytFrameBytes = frameBytes
		Exceptions.Add(New ID3v2UnableToDecodeFrameYetException(Me))
	End Sub

	Public Overrides Function ToString() As String
		Return String.Format("Frame ID: {0}; Size: {1}", FrameID, mbytFrameBytes.Length)
	End Function

	Friend Overrides Function GetFrameBytes() As Byte()
		Return mbytFrameBytes
	End Function

	' Set when it holds at least one byte
	Public Overrides ReadOnly Property IsSet() As Boolean
		Get
			Return mbytFrameBytes.Length > 0
		End Get
	End Property

End Class
