''' <summary>
''' ID3v2.2 "TSI" frame. The text is parsed here, as the v2.3 frame does.
''' </summary>
Public Class ID3v22SizeBytesFrame
	Inherits ID3v2SizeBytesFrame

	Private Const mcFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22SizeBytes
	Private Const mcFrameID As String = "TSI"
	Private Const mcTagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

	Friend Sub New(ByVal frameBytes() As Byte)
		MyBase.New(mcFrameType, mcFrameID, mcTagVersion, frameBytes)
		Dim parsedSize As Long
		Try
			parsedSize = Long.Parse(Text)
		Catch ex As FormatException
			Exceptions.Add(New ID3v2SizeBytesFormatException(Me, Text))
		Catch ex As OverflowException
			Exceptions.Add(New ID3v2SizeBytesFormatException(Me, Text))
		End Try
		Try
			SizeBytes = parsedSize
		Catch ex As ID3v2SizeBytesFormatException
			Exceptions.Add(ex)
		End Try
	End Sub

End Class
