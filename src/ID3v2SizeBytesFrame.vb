''' <summary>
''' The size of the audio file in bytes, excluding the ID3v2 tag, kept as text. The bytes
''' constructor decodes the text and parses it into SizeBytes.
''' </summary>
Public MustInherit Class ID3v2SizeBytesFrame
	Inherits ID3v2TextEncodingFrame

	Private Const mcFrameName As String = "Size"
	Private Const mcFrameDescription As String = "Size of the audio file in bytes, excluding the ID3v2 tag"

	Private mlngSizeBytes As Long

	Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal frameBytes() As Byte)
		MyBase.New(frameType, frameID, mcFrameName, mcFrameDescription, tagVersion, frameBytes)
		' This stays 0 when parsing fails, so a malformed size is still assigned as 0 below.
		Dim parsedSize As Long
		Try
			' Text that is not an integer or exceeds Long's range is recorded rather than
			' thrown.
			parsedSize = Long.Parse(Text)
		Catch ex As FormatException
			Exceptions.Add(New ID3v2SizeBytesFormatException(Me, Text))
		Catch ex As OverflowException
			Exceptions.Add(New ID3v2SizeBytesFormatException(Me, Text))
		End Try
		' Errors raised by the SizeBytes setter are also collected in Exceptions.
		Try
			SizeBytes = parsedSize
		Catch ex As ID3v2SizeBytesFormatException
			Exceptions.Add(ex)
		End Try
	End Sub

	Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal sizeBytes As Long)
		MyBase.New(frameType, frameID, mcFrameName, mcFrameDescription, tagVersion, TextEncodingTypes.ISO88591)
		Me.SizeBytes = sizeBytes
	End Sub

	''' <summary>
	''' A negative size throws ID3v2SizeBytesFormatException and leaves the value unchanged.
	''' </summary>
	Public Property SizeBytes() As Long
		Get
			Return mlngSizeBytes
		End Get
		Set(ByVal Value As Long)
			If Value < 0 Then
				Throw New ID3v2SizeBytesFormatException(Me, Value)
			End If
			mlngSizeBytes = Value
			Text = Value.ToString
		End Set
	End Property

	' A size of zero is not written
	Public Overrides ReadOnly Property IsSet() As Boolean
		Get
			Return mlngSizeBytes > 0
		End Get
	End Property

End Class
