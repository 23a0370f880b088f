''' <summary>
''' Marks a v2.2 "CRA" frame as not decoded, passing its raw bytes to the undecoded-frame base as
''' v2.2.
''' </summary>
Public Class ID3v22AudioEncryptionFrame
    Inherits ID3v22UnableToDecodeYetFrame

    Private Const mcFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22AudioEncryption
    Private Const strFrameID As String = "CRA"

#Region "Internal Constructors"

    Friend Sub New(ByVal frameBytes() As Byte)
        MyBase.New(mcFrameType, strFrameID, frameBytes)
    End Sub

#End Region

End Class
