''' <summary>
''' Ties the millisecond duration frame to tag version 2.2 under the ID "TLE". The parameterless
''' constructor leaves the duration unset. The Long constructor goes through the base setter, which
''' throws for zero or negative values.
''' </summary>
Public Class ID3v22DurationMillisecondsFrame
  Inherits ID3v2DurationMillisecondsFrame

  Private Const FRAME_TYPE As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22DurationMilliseconds
  Private Const FRAME_ID As String = "TLE"
  Private Const TAG_VERSION As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#Region "Internal Constructors"

  Friend Sub New(ByVal frameBytes() As Byte)

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, frameBytes)

  End Sub

#End Region

#Region "Public Constructors"

  Public Sub New()

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION)

  End Sub

  Public Sub New(ByVal durationMilliseconds As Long)

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, durationMilliseconds)

  End Sub

#End Region

End Class
