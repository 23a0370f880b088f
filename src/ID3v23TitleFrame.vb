''' <summary>
''' Ties the shared title frame base to the version 2.3 ID TIT2. Each constructor passes the type,
''' ID and tag version constants along with either raw bytes to parse, an encoding to start from, or
''' the title text itself.
''' </summary>
Public Class ID3v23TitleFrame : Inherits ID3v2TitleFrame

#Region "Private Constant Declarations (c)"

    Private Const c_FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23Title
    Private Const c_FrameID = "TIT2"
    Private Const c_TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

#End Region

#Region "Friend Constructor(s)"

    Friend Sub New(ByVal frameBytes() As Byte)
        MyBase.New(c_FrameType, c_FrameID, c_TagVersion, frameBytes)
    End Sub

#End Region

#Region "Public Constructor(s)"

    Public Sub New(ByVal textEncodingType As TextEncodingTypes)
        MyBase.New(c_FrameType, c_FrameID, c_TagVersion, textEncodingType)
    End Sub

    Public Sub New(ByVal title As String)
        MyBase.New(c_FrameType, c_FrameID, c_TagVersion, title)
    End Sub

#End Region

End Class
