''' <summary>
''' ID3v2.2 "UFI" frame. The base class reads and writes the owner and identifier.
''' </summary>
Public Class ID3v22UniqueFileIDFrame
	Inherits ID3v2UniqueFileIDFrame

	Private Const mcFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22UniqueFileID
	Private Const mcFrameID As String = "UFI"
	Private Const mcTagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

	Friend Sub New(ByVal frameBytes() As Byte)
		MyBase.New(mcFrameType, mcFrameID, mcTagVersion, frameBytes)
	End Sub

End Class
