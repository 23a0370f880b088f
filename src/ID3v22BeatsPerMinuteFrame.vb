''' <summary>
''' The number of beats per minute
''' </summary>
''' <remarks></remarks>
Public Class ID3v22BeatsPerMinuteFrame
	Inherits ID3v2BeatsPerMinuteFrame

	Private Const mcFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22BeatsPerMinute
	Private Const mcFrameID As String = "TBP"		' Beats per minute
	Private Const mcTagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22


#Region "Internal Constructors"

	Friend Sub New(ByVal frameBytes() As Byte)
		MyBase.New(mcFrameType, mcFrameID, mcTagVersion, frameBytes)
	End Sub

#End Region

#Region "Public Constructors"

	' Constructor that creates a ID3v22 instance with no initial fields set
	Public Sub New()
		' No BPM value is set. The base constructor defaults the encoding to ISO-8859-1.
		MyBase.New(mcFrameType, mcFrameID, mcTagVersion)
	End Sub

	Public Sub New(ByVal beatsPerMinute As Long)
		' A value of zero or less throws ID3v2BeatsPerMinuteFormatException from the base
		' setter.
		MyBase.New(mcFrameType, mcFrameID, mcTagVersion, beatsPerMinute)
	End Sub

#End Region

End Class
