''' <summary>
''' The day and month of the recording, written as the four characters DDMM. For example, "0512"
''' is the 5th of December.
''' </summary>
Public MustInherit Class ID3v2RecordingDayMonthFrame
    Inherits ID3v2TextEncodingFrame

    Private Const FRAME_NAME As String = "Recording Day/Month"
    Private Const FRAME_DESC As String = "The day and month of the recording (DDMM)"

    Private m_day As Nullable(Of Byte)
    Private m_month As Nullable(Of Byte)

    ''' <summary>
    ''' Text that is not four digits is recorded as invalid frame data and leaves Day and Month
    ''' unset.
    ''' </summary>
    Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal frameBytes As Byte())
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, frameBytes)
        Dim day As Byte
        Dim month As Byte
        If Me.Text.Length = 4 AndAlso Byte.TryParse(Me.Text.Substring(0, 2), day) AndAlso Byte.TryParse(Me.Text.Substring(2, 2), month) Then
            m_day = day
            m_month = month
        Else
            Me.Exceptions.Add(New ID3v2InvalidFrameDataException(Me))
        End If
    End Sub

    Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions)
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, TextEncodingTypes.ISO88591)
    End Sub

    Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal month As Byte, ByVal day As Byte)
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, TextEncodingTypes.ISO88591)
        m_month = month
        m_day = day
    End Sub

    Public Property Day() As Nullable(Of Byte)
        Get
            Return m_day
        End Get
        Set(ByVal value As Nullable(Of Byte))
            m_day = value
        End Set
    End Property

    Public Property Month() As Nullable(Of Byte)
        Get
            Return m_month
        End Get
        Set(ByVal value As Nullable(Of Byte))
            m_month = value
        End Set
    End Property

    ' Both the day and the month are needed
    Public Overrides ReadOnly Property IsSet() As Boolean
        Get
            Return m_day.HasValue AndAlso m_month.HasValue
        End Get
    End Property

    Friend Overrides Function GetFrameBytes() As Byte()
        Me.Text = m_day.Value.ToString("00") & m_month.Value.ToString("00")
        Return MyBase.GetFrameBytes()
    End Function

End Class
