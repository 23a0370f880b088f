''' <summary>
''' Binds the recording dates frame to frame ID TRD and tag version ID3v22, passing each
''' constructor's arguments to ID3v2RecordingDatesFrame.
''' </summary>
Public Class ID3v22RecordingDatesFrame
    Inherits ID3v2RecordingDatesFrame

#Region "Class Constants"
    Private Const FRAME_TYPE As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22RecordingDates
    Private Const FRAME_ID As String = "TRD"
    Private Const TAG_VERSION As ID3v2TagVersions = ID3v2TagVersions.ID3v22
#End Region

#Region "Private Fields"
#End Region

#Region "Constructors"
    Friend Sub New(ByVal frameBytes As Byte())
        MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, frameBytes)
    End Sub

    ''' <summary>
    ''' The empty frame is created with ISO-8859-1 encoding chosen here, not left to the base.
    ''' </summary>
    Public Sub New()
        MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, TextEncodingTypes.ISO88591)
    End Sub

    Public Sub New(ByVal recordingDates As String)
        MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, recordingDates)
    End Sub
#End Region

#Region "Public Properties"
#End Region

End Class
