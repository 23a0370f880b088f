''' <summary>
''' Recording dates kept as free text. Nothing here parses or validates the dates.
''' </summary>
Public MustInherit Class ID3v2RecordingDatesFrame
    Inherits ID3v2TextEncodingFrame

#Region "Class Constants"
    ''' <summary>
    ''' Each base constructor receives these as the name and description, so every subclass shares
    ''' them.
    ''' </summary>
    Private Const FRAME_NAME As String = "Recording Dates"
    Private Const FRAME_DESC As String = "Recording dates"
#End Region

#Region "Constructors"
    ''' <summary>
    ''' The raw bytes go to ID3v2TextEncodingFrame unchanged, so reading the encoding and text is
    ''' left to it.
    ''' </summary>
    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions, _
                      ByVal frameBytes As Byte())
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, frameBytes)
    End Sub

    ''' <summary>
    ''' Sets only the encoding and leaves the text to be assigned later.
    ''' </summary>
    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions, _
                      ByVal textEncodingType As TextEncodingTypes)
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, textEncodingType)
    End Sub

    ''' <summary>
    ''' Unlike the other constructors, this one fixes the encoding at ISO88591. To use another
    ''' encoding, call the textEncodingType overload and then set RecordingDates.
    ''' </summary>
    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions, _
                      ByVal recordingDates As String)
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, TextEncodingTypes.ISO88591)
        ' This has to come after MyBase.New, which must be the first statement. It stores the text
        ' through the inherited Text property.
        Me.Text = recordingDates
    End Sub

#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Another name for Text, so setting it replaces the whole frame text.
    ''' </summary>
    Public Property RecordingDates() As String
        Get
            ' Reads and writes go straight to the base Text, so this class keeps no separate field
            ' for the dates.
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = value
        End Set
    End Property

#End Region

End Class
