''' <summary>
''' Represents the version 2.3 SYTC frame by passing its type constant, the ID "SYTC" and the raw
''' frame bytes to the base constructor. It adds no parsing or members of its own.
''' </summary>
Public Class ID3v23SynchronizedTempoCodesFrame : Inherits _
 ID3v23UnableToDecodeYetFrame

#Region "Private Constant Declaration(s) (c)"

    Private Const c_FrameType As ID3v2FrameTypes = _
     ID3v2FrameTypes.ID3v23SynchronizedTempoCodes
    Private Const c_FrameID = "SYTC"
    Private Const c_FrameName = "Synced Tempo"
    Private Const c_FrameDescription = "Synchronized tempo codes"

#End Region

#Region "Friend Constructor(s)"

    Friend Sub New(ByVal frameBytes() As Byte)
        MyBase.New(c_FrameType, c_FrameID, frameBytes)
    End Sub

#End Region

End Class
