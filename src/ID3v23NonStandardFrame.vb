' Holds an ID3v2.3 frame under a caller-given ID, passing that ID and its bytes to
' ID3v2NonStandardFrame with one fixed type.
Option Strict On

Public Class ID3v23NonStandardFrame
	Inherits ID3v2NonStandardFrame
	Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23NonStandard
	Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

	Public Sub New(frameID As String, frameBytes As [Byte]())
		MyBase.New(FrameType, frameID, TagVersion, frameBytes)
	End Sub

End Class
