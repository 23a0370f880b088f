''' <summary>
''' Binds the part-of-set frame to frame ID TPA and tag version ID3v22. Parsing, the range and order
''' checks and the text layout all happen in ID3v2PartOfSetFrame, and each constructor passes its
''' arguments on with these constants.
''' </summary>
Public Class ID3v22PartOfSetFrame
    Inherits ID3v2PartOfSetFrame

#Region "Class Constants"
    Private Const FRAME_TYPE As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22PartOfSet
    Private Const FRAME_ID As String = "TPA"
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

    Public Sub New(ByVal partNum As Byte)
        MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, partNum)
    End Sub

    ''' <summary>
    ''' The base assigns partNum before partCount, because PartCount refuses a value while no part
    ''' number is set.
    ''' </summary>
    Public Sub New(ByVal partNum As Byte, _
                   ByVal partCount As Byte)
        MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, partNum, partCount)
    End Sub

#End Region

#Region "Public Properties"
#End Region

End Class
