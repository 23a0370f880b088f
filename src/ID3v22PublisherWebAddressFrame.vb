''' <summary>
''' Binds the publisher web address frame to frame ID WPB and tag version ID3v22. All three
''' constructors pass their arguments to ID3v2PublisherWebAddressFrame together with these
''' constants.
''' </summary>
Public Class ID3v22PublisherWebAddressFrame
    Inherits ID3v2PublisherWebAddressFrame

#Region "Class Constants"
    Private Const FRAME_TYPE As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22PublisherWebAddress
    Private Const FRAME_ID As String = "WPB"
    Private Const TAG_VERSION As ID3v2TagVersions = ID3v2TagVersions.ID3v22
#End Region

#Region "Constructors"
    Friend Sub New(ByVal frameBytes As Byte())
        MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, frameBytes)
    End Sub

    Public Sub New()
        MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION)
    End Sub

    Public Sub New(ByVal webAddress As String)
        MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, webAddress)
    End Sub
#End Region

#Region "Public Properties"
#End Region

End Class
