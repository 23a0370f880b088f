''' <summary>
''' File size frame (TSIZ) for version 2.3 tags; the base class decodes and parses the text.
''' </summary>
Public Class ID3v23SizeBytesFrame : Inherits ID3v2SizeBytesFrame

#Region "Private Constant Declarations (c)"

    Private Const c_FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23SizeBytes
    Private Const c_FrameID = "TSIZ"
    Private Const c_TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

#End Region

#Region "Friend Constructor(s)"

    Friend Sub New(ByVal frameBytes() As Byte)
        MyBase.New(c_FrameType, c_FrameID, c_TagVersion, frameBytes)
    End Sub

#End Region

#Region "Public Constructor(s)"

    Public Sub New()
        MyBase.New(c_FrameType, c_FrameID, c_TagVersion, 0)
    End Sub

    Public Sub New(ByVal sizeBytes As Long)
        MyBase.New(c_FrameType, c_FrameID, c_TagVersion, sizeBytes)
    End Sub

#End Region

End Class
