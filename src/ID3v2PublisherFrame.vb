''' <summary>
''' Provides a text frame whose publisher name is the frame's Text itself, with no parsing or checks
''' of its own. The byte-array constructor leaves decoding to ID3v2TextEncodingFrame, one
''' constructor picks only the encoding, and one stores a given name with ISO-8859-1 encoding.
''' </summary>
Public MustInherit Class ID3v2PublisherFrame
    Inherits ID3v2TextEncodingFrame

#Region "Class Constants"
    Private Const FRAME_NAME As String = "Publisher"
    Private Const FRAME_DESC As String = "Publisher name"
#End Region

#Region "Constructors"
    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions, _
                      ByVal frameBytes As Byte())
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, frameBytes)
    End Sub

    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions, _
                      ByVal textEncodingType As TextEncodingTypes)
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, textEncodingType)
    End Sub

    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions, _
                      ByVal publisher As String)
        ' The encoding is fixed to ISO-8859-1 whatever characters the name holds.
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, TextEncodingTypes.ISO88591)
        Me.Text = publisher
    End Sub

#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Publisher is another name for Text, so reading or writing either one gives the same value.
    ''' </summary>
    Public Property Publisher() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = value
        End Set
    End Property

#End Region

End Class
