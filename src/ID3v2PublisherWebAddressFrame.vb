''' <summary>
''' Supplies only the frame name and description. There is no encoding parameter here, and storage
''' comes from ID3v2WebAddressFrame.
''' </summary>
Public MustInherit Class ID3v2PublisherWebAddressFrame
    Inherits ID3v2WebAddressFrame

#Region "Class Constants"
    ''' <summary>
    ''' Each base constructor below receives these as the name and description, so every subclass
    ''' reports the same pair whatever its frame ID or tag version.
    ''' </summary>
    Private Const FRAME_NAME As String = "Publisher Web Page"
    Private Const FRAME_DESC As String = "Official web page of publisher"
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Builds the frame from raw frame bytes, which go to ID3v2WebAddressFrame unchanged for
    ''' reading.
    ''' </summary>
    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions, _
                      ByVal frameBytes As Byte())
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, frameBytes)
    End Sub

    ''' <summary>
    ''' Sets no address here, leaving the initial content to the base class.
    ''' </summary>
    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions)
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion)
    End Sub

    ''' <summary>
    ''' The given address is handed to the base constructor as is, with no checking or trimming
    ''' here.
    ''' </summary>
    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions, _
                      ByVal webAddress As String)
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, webAddress)
    End Sub
#End Region

End Class
