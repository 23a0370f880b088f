''' <summary>
''' Wraps the CNT frame for reading only, handing its raw bytes, frame type and ID to
''' ID3v22UnableToDecodeYetFrame.
''' </summary>
Public Class ID3v22PlayCounterFrame
    Inherits ID3v22UnableToDecodeYetFrame

#Region "Class Constants"
    Private Const FRAME_TYPE As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22PlayCounter
    Private Const FRAME_ID As String = "CNT"
#End Region

#Region "Constructors"
    Friend Sub New(ByVal frameBytes As Byte())
        MyBase.New(FRAME_TYPE, FRAME_ID, frameBytes)
    End Sub
#End Region

End Class
