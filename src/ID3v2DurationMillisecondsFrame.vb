''' <summary>
''' Holds a duration in whole milliseconds as a nullable Long. The DurationMilliseconds setter is
''' the only place that writes both the field and Text. A positive value is stored and written as
''' text. Zero or a negative value throws. Nothing clears the field but leaves Text unchanged. When
''' read, "215000" parses to 215000. Text that is not a number, or that overflows a Long, is logged
''' and leaves the local value at 0. The setter then rejects that 0, and the error is logged too, so
''' the duration stays unset. IsSet is true only for a stored positive value. ToString groups the
''' digits, for example 215,000.
''' </summary>
Public MustInherit Class ID3v2DurationMillisecondsFrame
  Inherits ID3v2TextEncodingFrame

#Region "Private Instance Fields"

  Private Const DURATION_MILLISECONDS_FRAME_NAME As String = "Duration (ms)"
  Private Const DURATION_MILLISECONDS_DESCRIPTION As String = "Duration of the track in milliseconds"

  Private m_durationMilliseconds As Nullable(Of Long)

#End Region

#Region "Constructors"

  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                        ByVal frameID As String, _
                        ByVal tagVersion As ID3v2TagVersions, _
                        ByVal frameBytes() As Byte)

    MyBase.New(frameType, frameID, DURATION_MILLISECONDS_FRAME_NAME, DURATION_MILLISECONDS_DESCRIPTION, tagVersion, frameBytes)

    Dim milliseconds As Long

    Try
      milliseconds = Long.Parse(Text)
    Catch ex As FormatException
      Exceptions.Add(New ID3v2DurationMillisecondsFormatException(Me, Text))
    Catch ex As OverflowException
      Exceptions.Add(New ID3v2DurationMillisecondsFormatException(Me, Text))
    End Try

    Try
      DurationMilliseconds = milliseconds
    Catch ex As ID3v2DurationMillisecondsFormatException
      Exceptions.Add(ex)
    End Try

  End Sub

  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions)

    MyBase.New(frameType, frameID, DURATION_MILLISECONDS_FRAME_NAME, DURATION_MILLISECONDS_DESCRIPTION, tagVersion, TextEncodingTypes.ISO88591)

  End Sub

  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal durationMilliseconds As Long)

    MyBase.New(frameType, frameID, DURATION_MILLISECONDS_FRAME_NAME, DURATION_MILLISECONDS_DESCRIPTION, tagVersion, TextEncodingTypes.ISO88591)

    Me.DurationMilliseconds = durationMilliseconds

  End Sub

#End Region

#Region "Public Instance Properties/Methods"

  Public Property DurationMilliseconds() As Nullable(Of Long)
    Get
      Return m_durationMilliseconds
    End Get
    Set(ByVal value As Nullable(Of Long))

      If value.HasValue Then
        If value.Value > 0 Then
          m_durationMilliseconds = value
          Text = value.ToString()
        Else
          Throw New ID3v2DurationMillisecondsFormatException(Me, value.Value)
        End If
      Else
        m_durationMilliseconds = Nothing
      End If

    End Set
  End Property

#End Region

#Region "Public Overrides Instance Properties/Methods"

  Public Overrides ReadOnly Property IsSet() As Boolean
    Get

      If m_durationMilliseconds.HasValue Then
        If m_durationMilliseconds.Value > 0 Then
          Return True
        Else
          Return False
        End If
      Else
        Return False
      End If

    End Get
  End Property

  Public Overrides Function ToString() As String

    Return String.Format("{0}: {1:#,##0}; Text Encoding: {2}", _
                         FrameName, _
                         m_durationMilliseconds, _
                         TextEncodingType)
  End Function

#End Region

End Class
