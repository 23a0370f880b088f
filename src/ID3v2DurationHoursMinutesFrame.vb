''' <summary>
''' Keeps a track duration as a TimeSpan and uses the inherited Text only as its serialized form.
''' Changing Duration does not touch Text; GetFrameBytes and ToString rebuild Text first, so the
''' bytes and string always match the current duration. When read, the text must split on ':' into
''' exactly two integers: "2:30" gives 2 hours 30 minutes, while "150" is rejected. The TimeSpan
''' constructor carries extra minutes into hours, so "01:75" reads as 2:15 and is written back as
''' "02:15". IsSet is true only for a duration above zero, and a zero duration is written as empty
''' text.
''' </summary>
Public MustInherit Class ID3v2DurationHoursMinutesFrame
  Inherits ID3v2TextEncodingFrame

#Region "Private Instance Fields"

  Private Const DURATION_HOURS_MINUTES_FRAME_NAME As String = "Duration (HH:MM)"
  Private Const DURATION_HOURS_MINUTES_DESCRIPTION As String = "Duration of the track in HH:MM format"

  Private m_duration As TimeSpan

#End Region

#Region "Constructors"

  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions)

    MyBase.New(frameType, frameID, DURATION_HOURS_MINUTES_FRAME_NAME, DURATION_HOURS_MINUTES_DESCRIPTION, tagVersion, TextEncodingTypes.ISO88591)

  End Sub

  ''' <summary>
  ''' Reads the "HH:MM" text that SetText writes. Other text is recorded as invalid frame data and
  ''' leaves the duration zero.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal frameBytes() As Byte)

    MyBase.New(frameType, frameID, DURATION_HOURS_MINUTES_FRAME_NAME, DURATION_HOURS_MINUTES_DESCRIPTION, tagVersion, frameBytes)

    Dim hoursAndMinutes() As String = Text.Split(":"c)
    Dim hours As Integer
    Dim minutes As Integer
    If hoursAndMinutes.Length = 2 AndAlso Integer.TryParse(hoursAndMinutes(0), hours) AndAlso Integer.TryParse(hoursAndMinutes(1), minutes) Then
      m_duration = New TimeSpan(hours, minutes, 0)
    Else
      Exceptions.Add(New ID3v2InvalidFrameDataException(Me))
    End If

  End Sub

  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal duration As TimeSpan)

    MyBase.New(frameType, frameID, DURATION_HOURS_MINUTES_FRAME_NAME, DURATION_HOURS_MINUTES_DESCRIPTION, tagVersion, TextEncodingTypes.ISO88591)

    m_duration = duration

  End Sub

#End Region

#Region "Public Instance Properties/Methods"

  Public Property Duration() As TimeSpan
    Get
      Return m_duration
    End Get
    Set(ByVal value As TimeSpan)
      m_duration = value
    End Set
  End Property

#End Region

#Region "Internal Instance Properties/Methods"

  Friend Overrides Function GetFrameBytes() As Byte()

    SetText()

    Return MyBase.GetFrameBytes()

  End Function

  Public Overrides Function ToString() As String

    SetText()

    Return MyBase.ToString()

  End Function

#End Region

#Region "Private Methods"

  ''' <summary>
  ''' Writes the whole hours, days included, and the minutes, each at least two digits, with no
  ''' seconds. For example, 1:05:30 becomes "01:05" and 1.02:00:00 becomes "26:00".
  ''' </summary>
  Private Sub SetText()

    If m_duration.Equals(TimeSpan.Zero) = False Then
      Text = String.Format("{0:00}:{1:00}", Math.Floor(m_duration.TotalHours), m_duration.Minutes)
    Else
      Text = String.Empty
    End If

  End Sub

#End Region

#Region "Public Overrides Instance Properties/Methods"

  Public Overrides ReadOnly Property IsSet() As Boolean
    Get
      Return m_duration.CompareTo(TimeSpan.Zero) > 0
    End Get
  End Property

#End Region

End Class
