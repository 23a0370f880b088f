''' <summary>
''' Binds the publisher text frame to frame ID TPB and tag version ID3v22. ID3v2PublisherFrame
''' handles the text and its encoding.
''' </summary>
Public Class ID3v22PublisherFrame
    Inherits ID3v2PublisherFrame

#Region "Class Constants"
    Private Const FRAME_TYPE As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22Publisher
    Private Const FRAME_ID As String = "TPB"
    Private Const TAG_VERSION As ID3v2TagVersions = ID3v2TagVersions.ID3v22
#End Region

#Region "Private Fields"
#End Region

#Region "Constructors"
    Friend Sub New(ByVal frameBytes As Byte())
        MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, frameBytes)
    End Sub

    ''' <summary>
    ''' This constructor chooses only the encoding and leaves the publisher text unassigned. The
    ''' string constructor below always uses ISO-8859-1.
    ''' </summary>
    Public Sub New(ByVal textEncodingType As TextEncodingTypes)
        MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, textEncodingType)
    End Sub

    Public Sub New(ByVal publisher As String)
        MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, publisher)
    End Sub
#End Region

#Region "Public Properties"
#End Region

End Class
