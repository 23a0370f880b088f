''' <summary>
''' Binds the playlist delay frame to frame ID TDY and tag version ID3v22. Storage, validation and
''' syncing with Text come from ID3v2PlaylistDelayMillisecondsFrame.
''' </summary>
Public Class ID3v22PlaylistDelayMillisecondsFrame
    Inherits ID3v2PlaylistDelayMillisecondsFrame

#Region "Class Constants"
    Private Const FRAME_TYPE As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22PlayListDelayMilliseconds
    Private Const FRAME_ID As String = "TDY"
    Private Const TAG_VERSION As ID3v2TagVersions = ID3v2TagVersions.ID3v22
#End Region

#Region "Private Fields"
#End Region

#Region "Constructors"
    Friend Sub New(ByVal frameBytes As Byte())
        MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, frameBytes)
        ' The base has already decoded the text, and here it is parsed once more. If parsing
        ' fails, the local stays 0, so the delay is set to 0 and Text becomes "0" while the format
        ' exception is recorded.
        Dim PlaylistDelayMilliseconds As Long
        Try
            PlaylistDelayMilliseconds = Long.Parse(Me.Text)
        Catch ex As FormatException
            Me.Exceptions.Add(New ID3v2PlaylistDelayMillisecondsFormatException(Me, Me.Text))
        Catch ex As OverflowException
            Me.Exceptions.Add(New ID3v2PlaylistDelayMillisecondsFormatException(Me, Me.Text))
        End Try
        Try
            Me.PlaylistDelayMilliseconds = PlaylistDelayMilliseconds
        Catch ex As ID3v2PlaylistDelayMillisecondsFormatException
            Me.Exceptions.Add(ex)
        End Try
    End Sub

    Public Sub New()
        ' Starts with a delay of 0, so Text is "0" rather than empty.
        MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, 0L)
    End Sub

    Public Sub New(ByVal playlistDelayMilliseconds As Long)
        MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, playlistDelayMilliseconds)
    End Sub

#End Region

#Region "Public Properties"
#End Region

End Class
