''' <summary>
''' File size frame (TSIZ) for version 2.3 tags; the base class decodes the text.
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
        ' This stays 0 when parsing fails, so a malformed size is still assigned as 0 below.
        Dim parsedSize As Long
        Try
            ' Text that is not an integer or exceeds Long's range is recorded rather than
            ' thrown.
            parsedSize = Long.Parse(Text)
        Catch ex As FormatException
            Exceptions.Add(New ID3v2SizeBytesFormatException(Me, Text))
        Catch ex As OverflowException
            Exceptions.Add(New ID3v2SizeBytesFormatException(Me, Text))
        End Try
        ' Errors raised by the SizeBytes setter are also collected in Exceptions.
        Try
            SizeBytes = parsedSize
        Catch ex As ID3v2SizeBytesFormatException
            Exceptions.Add(ex)
        End Try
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
