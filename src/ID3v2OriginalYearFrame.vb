Imports System.Text

''' <summary>
''' Base for original-release-year frames. The year is kept as a nullable Short next to the frame
''' text, and both are changed together.
''' </summary>
Public MustInherit Class ID3v2OriginalYearFrame
    Inherits ID3v2TextEncodingFrame

#Region "Class Constants"
    Private Const FRAME_NAME As String = "Original Year"
    Private Const FRAME_DESC As String = "Original release year"
#End Region

#Region "Private Fields"
    Private m_originalYear As Nullable(Of Short)
#End Region

#Region "Constructors"
    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions, _
                      ByVal frameBytes As Byte())
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, frameBytes)

        ' A text that is no valid year is recorded in Exceptions rather than thrown, and
        ' OriginalYear stays Nothing.
        Dim parsedYear As Nullable(Of Short) = Nothing
        Try
            parsedYear = ToNullableShort(Me.Text)
        Catch ex As FormatException
            Exceptions.Add(New ID3v2OriginalYearFormatException(Me, Me.Text))
        Catch ex As OverflowException
            Exceptions.Add(New ID3v2OriginalYearFormatException(Me, Me.Text))
        End Try

        Try
            Me.OriginalYear = parsedYear
        Catch ex As ID3v2OriginalYearFormatException
            Exceptions.Add(ex)
        End Try
    End Sub

    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions)
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, TextEncodingTypes.ISO88591)
    End Sub

    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions, _
                      ByVal originalYear As String)
        ' The frame text is kept as given. OriginalYear is taken from it when it holds a valid
        ' year, and otherwise keeps its default of Nothing until the property itself is assigned.
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, TextEncodingTypes.ISO88591)
        Me.Text = originalYear
        Dim parsedYear As Short
        If Short.TryParse(originalYear, parsedYear) AndAlso CType(parsedYear, Short?).IsValidYear Then Me.m_originalYear = parsedYear
    End Sub
#End Region

#Region "Public Properties"
    Public Property OriginalYear() As Nullable(Of Short)
        Get
            Return Me.m_originalYear
        End Get
        Set(ByVal Value As Nullable(Of Short))
            ' A value that fails IsValidYear throws before anything is stored, so both the year and
            ' the text keep their previous values.
            If Value.IsValidYear Then
                Me.m_originalYear = Value
                ' The text is kept in step with the field so that the frame writes the new year.
                Me.Text = Value.ToString
            Else
                Throw New ID3v2OriginalYearFormatException(Me, Value)
            End If
        End Set
    End Property

#End Region

#Region "Public Function Overrides"
    Public Overrides Function ToString() As String
        Return String.Format("{0}: {1}; Text Encoding: {2}", _
                             Me.FrameName, _
                             Me.m_originalYear.AsDisplayString, _
                             Me.TextEncodingType)
    End Function
#End Region

End Class
