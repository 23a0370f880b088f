''' <summary>
''' Holds the track position written as "num" or "num/count". For example, "3/12" gives TrackNum 3
''' and TrackCount 12. Both values must be 1 to 32,767.
''' </summary>
Public MustInherit Class ID3v2TrackNumFrame
    Inherits ID3v2TextEncodingFrame

#Region "Class Constants"
    Private Const FRAME_NAME As String = "Track Number"
    Private Const FRAME_DESC As String = "The track number and the number of tracks in the set"
    Private Const TOKEN_SEPARATOR As Char = "/"
#End Region

#Region "Private Fields"
    Private m_trackNum As Nullable(Of Short)
    Private m_trackCount As Nullable(Of Short)
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Format and relation errors are recorded in Exceptions, as the Part Of Set frame does, so a
    ''' malformed frame still loads.
    ''' </summary>
    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions, _
                      ByVal frameBytes As Byte())
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, frameBytes)
        Dim Components As String() = Me.Text.Split(TOKEN_SEPARATOR)

        Dim TrackNum As Nullable(Of Short)
        Try
            TrackNum = ToNullableShort(Components(0))
        Catch ex As FormatException
            Me.Exceptions.Add(New ID3v2TrackNumFormatException(Me, Components(0)))
        Catch ex As OverflowException
            Me.Exceptions.Add(New ID3v2TrackNumFormatException(Me, Components(0)))
        End Try
        Try
            Me.TrackNum = TrackNum
        Catch ex As ID3v2TrackNumFormatException
            Me.Exceptions.Add(ex)
        End Try

        ' The count is handled after the number because the TrackCount setter needs TrackNum
        ' already set.
        If Components.Length > 1 Then
            Dim TrackCount As Nullable(Of Short)
            Try
                TrackCount = ToNullableShort(Components(1))
            Catch ex As FormatException
                Me.Exceptions.Add(New ID3v2TrackCountFormatException(Me, Components(1)))
            Catch ex As OverflowException
                Me.Exceptions.Add(New ID3v2TrackCountFormatException(Me, Components(1)))
            End Try
            Try
                Me.TrackCount = TrackCount
            Catch ex As ID3v2TrackCountFormatException
                Me.Exceptions.Add(ex)
            Catch ex2 As ID3v2TrackNumTrackCountRelationException
                Me.Exceptions.Add(ex2)
            End Try
        End If
    End Sub

    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions)
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, TextEncodingTypes.ISO88591)
    End Sub

    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions, _
                      ByVal trackNum As Byte)
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, TextEncodingTypes.ISO88591)
        Me.TrackNum = trackNum
    End Sub

    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions, _
                      ByVal trackNum As Byte, _
                      ByVal trackCount As Byte)
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, TextEncodingTypes.ISO88591)
        Me.TrackNum = trackNum
        Me.TrackCount = trackCount
    End Sub
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Nothing clears the number. Zero or less throws a format exception, and a value above the
    ''' current count throws the relation exception.
    ''' </summary>
    Public Property TrackNum() As Nullable(Of Short)
        Get
            Return Me.m_trackNum
        End Get
        Set(ByVal Value As Nullable(Of Short))
            If Value.HasValue Then
                If Value.Value > 0 Then
                    If Me.m_trackCount.HasValue AndAlso Value.Value > Me.m_trackCount.Value Then
                        Throw New ID3v2TrackNumTrackCountRelationException(Me, Value.Value, Me.m_trackCount.Value)
                    End If
                    Me.m_trackNum = Value
                Else
                    Throw New ID3v2TrackNumFormatException(Me, Value.ToString)
                End If
            Else
                Me.m_trackNum = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' A count needs a number already set and must not be below it. Zero or less throws a format
    ''' exception, and Nothing clears only the count.
    ''' </summary>
    Public Property TrackCount() As Nullable(Of Short)
        Get
            Return Me.m_trackCount
        End Get
        Set(ByVal Value As Nullable(Of Short))
            If Value.HasValue Then
                If Value.Value > 0 Then
                    If Not Me.m_trackNum.HasValue Then
                        Throw New ID3v2TrackNumTrackCountRelationException(Me, Value.Value)
                    ElseIf Me.m_trackNum.Value > Value.Value Then
                        Throw New ID3v2TrackNumTrackCountRelationException(Me, Me.m_trackNum.Value, Value.Value)
                    End If
                    Me.m_trackCount = Value
                Else
                    Throw New ID3v2TrackCountFormatException(Me, Value.ToString)
                End If
            Else
                Me.m_trackCount = Nothing
            End If
        End Set
    End Property
#End Region

#Region "Overrides"
    Friend Overrides Function GetFrameBytes() As Byte()
        Me.rebuildText()
        Return MyBase.GetFrameBytes()
    End Function

    Public Overrides ReadOnly Property IsSet() As Boolean
        Get
            Return Me.m_trackNum.HasValue
        End Get
    End Property

    ''' <summary>
    ''' Produces "3/12", "3", or an empty string when there is no number.
    ''' </summary>
    Private Sub rebuildText()
        If Me.m_trackNum.HasValue Then
            If Me.m_trackCount.HasValue Then
                Me.Text = Me.m_trackNum.ToString + TOKEN_SEPARATOR + Me.m_trackCount.ToString
            Else
                Me.Text = Me.m_trackNum.ToString
            End If
        Else
            Me.Text = String.Empty
        End If
    End Sub

    Public Overrides Function ToString() As String
        rebuildText()
        Return String.Format("{0}: {1}; Text Encoding: {2}", Me.FrameName, Me.Text, Me.TextEncodingType)
    End Function
#End Region

End Class
