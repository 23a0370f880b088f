''' <summary>
''' Ties the hours-and-minutes duration frame to tag version 2.2 under the ID "TIM". The Friend
''' constructor builds the frame from raw frame bytes, and the public ones take either a text
''' encoding or a TimeSpan. The encoding constructor lets the base start with ISO-8859-1 and then
''' replaces the encoding with the one passed in.
''' </summary>
Public Class ID3v22DurationHoursMinutesFrame
  Inherits ID3v2DurationHoursMinutesFrame

  Private Const FRAME_TYPE As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22DurationHoursMinutes
  Private Const FRAME_ID As String = "TIM"
  Private Const TAG_VERSION As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#Region "Internal Constructors"

  Friend Sub New(ByVal frameBytes() As Byte)

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, frameBytes)

  End Sub

#End Region

#Region "Public Constructors"

  Public Sub New(ByVal textEncodingType As TextEncodingTypes)

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION)
    Me.TextEncodingType = textEncodingType

  End Sub

  Public Sub New(ByVal duration As TimeSpan)

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, duration)

  End Sub

#End Region

End Class
