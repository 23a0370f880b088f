''' <summary>
''' ID3v2.2 "TRK" frame. The base class parses the track number and count.
''' </summary>
Public Class ID3v22TrackNumFrame
	Inherits ID3v2TrackNumFrame

	Private Const mcFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22TrackNum
	Private Const mcFrameID As String = "TRK"
	Private Const mcTagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

	Friend Sub New(ByVal frameBytes() As Byte)
		MyBase.New(mcFrameType, mcFrameID, mcTagVersion, frameBytes)
	End Sub

	Public Sub New()
		MyBase.New(mcFrameType, mcFrameID, mcTagVersion)
	End Sub

End Class
