''' <summary>
''' ID3v2.2 "TT2" frame. The base class does the decoding and encoding.
''' </summary>
Public Class ID3v22TitleFrame
	Inherits ID3v2TitleFrame

	Private Const mcFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22Title
	Private Const mcFrameID As String = "TT2"
	Private Const mcTagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

	Friend Sub New(ByVal frameBytes() As Byte)
		MyBase.New(mcFrameType, mcFrameID, mcTagVersion, frameBytes)
	End Sub

	Public Sub New(ByVal textEncodingType As TextEncodingTypes)
		MyBase.New(mcFrameType, mcFrameID, mcTagVersion, textEncodingType)
	End Sub

End Class
