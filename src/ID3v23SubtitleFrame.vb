''' <summary>
''' Ties the shared subtitle frame base to the version 2.3 ID TIT3. Each constructor passes the
''' type, ID and tag version constants along with either raw bytes to parse, an encoding to start
''' from, or the subtitle text itself.
''' </summary>
Public Class ID3v23SubtitleFrame : Inherits ID3v2SubtitleFrame

#Region "Private Constant Declaration(s) (c)"

    Private Const c_FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23Subtitle
    Private Const c_FrameID = "TIT3"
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

    Public Sub New(ByVal subtitle As String)
        MyBase.New(c_FrameType, c_FrameID, c_TagVersion, subtitle)
    End Sub

#End Region

End Class
