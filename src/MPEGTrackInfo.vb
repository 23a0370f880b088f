''' <summary>
''' Holds a frame count, an average bitrate and a duration that are fixed at construction and
''' exposed read-only.
''' </summary>
Public Class MPEGTrackInfo
    Private d_FrameCount As Long
    Private d_AverageBitrate As Short
    Private d_Duration As TimeSpan

    Friend Sub New(ByVal frameCount As Long, ByVal averageBitrate As Short, ByVal duration As TimeSpan)
        MyBase.New()
        d_FrameCount = frameCount
        d_AverageBitrate = averageBitrate
        d_Duration = duration
    End Sub

    Public ReadOnly Property FrameCount() As Long
        Get
            Return d_FrameCount
        End Get
    End Property

    Public ReadOnly Property AverageBitRate() As Short
        Get
            Return d_AverageBitrate
        End Get
    End Property

    Public ReadOnly Property Duration() As TimeSpan
        Get
            Return d_Duration
        End Get
    End Property

    Public Overrides Function ToString() As String
        ' Puts the three values on separate lines joined by vbCrLf, with Duration in TimeSpan's
        ' default format.
        Return String.Format("Frame Count: {0}.", d_FrameCount) & vbCrLf & _
            String.Format("Average Bit Rate: {0}.", d_AverageBitrate) & vbCrLf & _
            String.Format("Duration: {0}.", d_Duration)
    End Function
End Class
