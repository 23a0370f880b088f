''' <summary>
''' Binds the recording day-and-month frame to frame ID TDA and tag version ID3v22, passing each
''' constructor's arguments to ID3v2RecordingDayMonthFrame.
''' </summary>
Public Class ID3v22RecordingDayMonthFrame
    Inherits ID3v2RecordingDayMonthFrame

#Region "Class Constants"
    Private Const FRAME_TYPE As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22RecordingDayMonth
    Private Const FRAME_ID As String = "TDA"
    Private Const TAG_VERSION As ID3v2TagVersions = ID3v2TagVersions.ID3v22
#End Region

#Region "Private Fields"
#End Region

#Region "Constructors"
    Friend Sub New(ByVal frameBytes As Byte())
        MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, frameBytes)
    End Sub

    Public Sub New()
        MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION)
    End Sub

    ''' <summary>
    ''' Month comes before day, and both are passed to the base in that same order.
    ''' </summary>
    Public Sub New(ByVal month As Byte, _
                   ByVal day As Byte)
        MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, month, day)
    End Sub
#End Region

#Region "Public Properties"
#End Region

End Class
