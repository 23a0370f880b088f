' Holds a playlist delay in milliseconds as a nullable, non-negative Long mirrored in the frame
' text. The byte-array constructor parses the decoded text and records failures in Exceptions,
' while the other constructors go through the property setter, so a negative value throws to the
' caller. Each accepted assignment rewrites Text, so the two stay in step.
Imports System.Text

Public MustInherit Class ID3v2PlaylistDelayMillisecondsFrame
    Inherits ID3v2TextEncodingFrame

#Region "Class Constants"
    Private Const FRAME_NAME As String = "Playlist Delay"
    Private Const FRAME_DESC As String = "Playlist delay"
#End Region

#Region "Private Fields"
    Private m_playlistDelayMilliseconds As Nullable(Of Long)

#End Region

#Region "Constructors"
    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions, _
                      ByVal frameBytes As Byte())
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, frameBytes)
        ' If parsing fails, this stays 0, so the setter below stores 0 and rewrites Text as "0"
        ' next to the recorded format exception.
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

    ''' <summary>
    ''' No delay is assigned, so PlaylistDelayMilliseconds stays Nothing until it is set.
    ''' </summary>
    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions)
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, TextEncodingTypes.ISO88591)
    End Sub

    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions, _
                      ByVal playlistDelayMilliseconds As Long)
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, TextEncodingTypes.ISO88591)
        Me.PlaylistDelayMilliseconds = playlistDelayMilliseconds
    End Sub
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' A negative value throws before anything is stored, so the delay and Text both keep their old
    ''' values. Otherwise the value is stored and Text becomes its string form: 1500 gives "1500",
    ''' and Nothing gives an empty string.
    ''' </summary>
    Public Property PlaylistDelayMilliseconds() As Nullable(Of Long)
        Get
            Return Me.m_playlistDelayMilliseconds
        End Get
        Set(ByVal Value As Nullable(Of Long))
            If Value.HasValue Then
                If Value.Value >= 0 Then
                    Me.m_playlistDelayMilliseconds = Value
                Else
                    Throw New ID3v2PlaylistDelayMillisecondsFormatException(Me, Value.Value)
                End If
            Else
                Me.m_playlistDelayMilliseconds = Value
            End If
            Me.Text = Value.ToString
        End Set
    End Property

#End Region

#Region "Public Function Overrides"
    Public Overrides Function ToString() As String
        Return String.Format("{0}: {1:#,##0}; Text Encoding: {2}", _
                             Me.FrameName, _
                             Me.m_playlistDelayMilliseconds.AsDisplayString, _
                             Me.TextEncodingType)
    End Function
#End Region

End Class
