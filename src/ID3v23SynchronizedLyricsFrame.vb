' Models a version 2.3 SYLT frame: text encoding, a three-letter language, a time-stamp unit, a
' content type, a description and a collection of timed lyric lines. The byte constructor decodes
' the fixed header at offsets 0 to 5 and reads the terminated description. It then passes the
' remaining bytes to ParseSynchronizedLyrics, which splits out text and four-byte stamps until no
' terminator remains. GetFrameBytes writes the header and description back, sorts the collection
' in place and emits only lyrics whose IsSet is True.
Imports System.IO.Path
Imports System.IO

Public Class ID3v23SynchronizedLyricsFrame : Inherits ID3v2Frame

#Region "Private Constant Declaration(s) (c)"

    Private Const c_FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23SynchronizedLyrics
    Private Const c_FrameID = "SYLT"
    Private Const c_FrameName = "Synced Lyrics"
    Private Const c_FrameDescription = "Synchronized lyric/text"
    Private Const c_TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

#End Region

#Region "Private Member Variable Declarations (m)"

    Private m_TextEncodingType As TextEncodingTypes
    ''' <summary>
    ''' Starts as the array from GetEmptyCharArray, which the Language getter reports as an empty
    ''' string. A parse whose language code is rejected leaves it that way.
    ''' </summary>
    Private m_Language() As Char = GetEmptyCharArray()
    Private m_PositionUnit As SynchronizedLyricsPositionUnits = _
     SynchronizedLyricsPositionUnits.Milliseconds
    Private m_ContentType As SynchronizedLyricsContentTypes = _
     SynchronizedLyricsContentTypes.Lyrics
    Private m_Description As String = String.Empty
    Private m_SynchronizedLyrics As SynchronizedLyricCollection = _
     New SynchronizedLyricCollection(Me)

#End Region

#Region "Public Constructor(s)"

    Public Sub New()
        MyBase.New(c_FrameType, c_FrameID, c_FrameName, c_FrameDescription, c_TagVersion)
        Me.m_TextEncodingType = TextEncodingTypes.ISO88591
    End Sub

    Public Sub New(ByVal textEncodingType As TextEncodingTypes)
        MyBase.New(c_FrameType, c_FrameID, c_FrameName, c_FrameDescription, c_TagVersion)
        Me.m_TextEncodingType = textEncodingType
    End Sub

#End Region

#Region "Friend Constructor(s)"

    ''' <summary>
    ''' An ID3TagException raised while parsing is recorded in Exceptions and ends parsing, so later
    ''' fields keep their initial values. A rejected language code on its own is recorded, and
    ''' parsing continues.
    ''' </summary>
    Friend Sub New(ByVal frameBytes() As Byte)
        MyBase.New(c_FrameType, c_FrameID, c_FrameName, c_FrameDescription, c_TagVersion)
        Try
            ' The encoding byte is stored without a range check, but ParseSynchronizedLyrics
            ' splits lyrics only for ISO-8859-1 and Unicode.
            Me.TextEncodingType = frameBytes(0)
            Dim languageChars() As Char = getISO88591Encoding().GetChars(frameBytes, 1, 3)
            Try
                Me.Language = SetLanguage(Me, languageChars)
            Catch ex As ID3v2InvalidLanguageCodeException
                Exceptions.Add(ex)
            End Try
            ' This goes through the PositionUnit setter, which throws for a byte that is not a
            ' defined SynchronizedLyricsPositionUnits value. ContentType accepts any byte.
            Me.PositionUnit = frameBytes(4)
            Me.ContentType = frameBytes(5)
            ' The description starts at offset 6. Lyric data begins just past its terminator,
            ' whose size depends on the encoding.
            Dim descriptionEnd As Integer = FindTextTerminatorIndex(frameBytes, 6, Me.m_TextEncodingType)
            Me.m_Description = BytesToString(Me, frameBytes, 6, descriptionEnd - 6, Me.TextEncodingType)
            Me.m_SynchronizedLyrics = ParseSynchronizedLyrics(frameBytes, descriptionEnd + GetTextTerminatorSize(Me.TextEncodingType))
        Catch ex As ID3TagException
            Exceptions.Add(ex)
        End Try
    End Sub

#End Region

#Region "Private Function Declarations (f)"

    ''' <summary>
    ''' Reads records of text, terminator and four-byte stamp, starting at startIndex. For
    ''' ISO-8859-1 text "Hi" at position 20, the null is at 22, the stamp occupies 23 to 26 and the
    ''' next record starts at 27. Trailing bytes without a terminator are ignored, and any other
    ''' encoding yields an empty collection.
    ''' </summary>
    Private Function ParseSynchronizedLyrics(ByVal frameBytes() As Byte, ByVal startIndex As Integer) As SynchronizedLyricCollection
        Dim lyrics As SynchronizedLyricCollection = New SynchronizedLyricCollection(Me)
        Dim position As Integer = startIndex
        Dim terminatorIndex As Integer
        Dim lyricText As String
        Dim timeStampBytes() As Byte
        Dim timeStamp As Integer
        Select Case Me.TextEncodingType
            Case TextEncodingTypes.ISO88591
                Do
                    terminatorIndex = Array.IndexOf(frameBytes, c_byteNull, position)
                    If terminatorIndex > -1 Then
                        lyricText = New String(getISO88591Encoding().GetChars(frameBytes, position, terminatorIndex - position))
                        timeStampBytes = SubArray(frameBytes, terminatorIndex + 1, 4)
                        timeStamp = ConvertFromBigEndian32(timeStampBytes)
                        position = terminatorIndex + 5
                        lyrics.Add(lyricText, timeStamp)
                    End If
                Loop While terminatorIndex > -1
            Case TextEncodingTypes.Unicode
                Do
                    terminatorIndex = FindTextTerminatorIndex(frameBytes, position, TextEncodingTypes.Unicode)
                    If terminatorIndex > -1 Then
                        lyricText = BytesToString(Me, frameBytes, position, terminatorIndex - position, TextEncodingTypes.Unicode)
                        timeStampBytes = SubArray(frameBytes, terminatorIndex + 2, 4)
                        timeStamp = ConvertFromBigEndian32(timeStampBytes)
                        ' The terminator takes two bytes and the stamp four, so the next record
                        ' begins six bytes past the terminator index.
                        position = terminatorIndex + 6
                        lyrics.Add(lyricText, timeStamp)
                    End If
                Loop While terminatorIndex > -1
        End Select
        Return lyrics
    End Function

#End Region

#Region "Public Property Declarations (p)"

    Public Property TextEncodingType() As TextEncodingTypes
        Get
            Return Me.m_TextEncodingType
        End Get
        Set(ByVal value As TextEncodingTypes)
            Me.m_TextEncodingType = value
        End Set
    End Property

    Public Property Language() As String
        Get
            If New String(Me.m_Language) <> New String(GetEmptyCharArray()) Then
                Return New String(Me.m_Language).Trim(New [Char]() {ControlChars.NullChar})
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal value As String)
            ' The setter stores exactly three characters, or clears the code for an empty string.
            ' Any other length throws ID3v2InvalidLanguageCodeException.
            If value.Length = 3 Then
                Me.m_Language = value.ToCharArray(0, 3)
            ElseIf value = String.Empty Then
                Me.m_Language = GetEmptyCharArray()
            Else
                Throw New ID3v2InvalidLanguageCodeException(Me, value)
            End If
        End Set
    End Property

    Public Property Description() As String
        Get
            Return Me.m_Description
        End Get
        Set(ByVal value As String)
            Me.m_Description = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True when at least one lyric reports IsSet. Description and language do not count,
    ''' and an empty collection gives False.
    ''' </summary>
    Public Overrides ReadOnly Property IsSet() As Boolean
        Get
            Dim setCount As Integer = 0
            For Each lyric As SynchronizedLyric In Me.m_SynchronizedLyrics
                If lyric.IsSet Then setCount = setCount + 1
            Next
            Return setCount > 0
        End Get
    End Property

#End Region

#Region "Friend Function Declarations (f)"

    Friend Overrides Function GetFrameBytes() As Byte()
        Dim stream As System.IO.MemoryStream = New IO.MemoryStream()
        Dim writer As System.IO.BinaryWriter = New IO.BinaryWriter(stream)
        Dim languageCode As String = GetLanguageAsString(Me.Language)
        Dim languageBytes() As Byte = getISO88591Encoding().GetBytes(languageCode)
        Dim descriptionBytes() As Byte = StringToBytes(Me, Me.Description, Me.TextEncodingType)
        With writer
            .Write(CByte(Me.TextEncodingType))
            .Write(languageBytes)
            .Write(CByte(Me.m_PositionUnit))
            .Write(CByte(Me.m_ContentType))
            .Write(descriptionBytes)
            ' Sort is called on the frame's own collection before writing, so later enumeration of
            ' SynchronizedLyrics also sees the sorted order.
            Me.m_SynchronizedLyrics.Sort()
            For Each lyric As SynchronizedLyric In Me.m_SynchronizedLyrics
                If lyric.IsSet = True Then
                    Dim lyricBytes() As Byte = StringToBytes(Me, lyric.Lyric, Me.m_TextEncodingType)
                    ' Each lyric's text is followed by its position as four bytes, the same layout
                    ' the parser reads back.
                    Dim positionBytes() As Byte = dwordToFourBytes(lyric.Position.Value)
                    .Write(lyricBytes)
                    .Write(positionBytes)
                End If
            Next
        End With
        Return stream.ToArray()
    End Function

#End Region

#Region "Public Function Declaration(s) (f)"

    Public Overrides Function ToString() As String
        ' The marker count includes lyrics whose IsSet is False, even though GetFrameBytes leaves
        ' those out.
        Return String.Format("Description: {0}; TimeStamp Format: '{1}'; Content Type: '{2}'; Lyrics Markers: {3}; Language: {4}; Text Encoding: {5}", Me.m_Description.AsDisplayString(), Me.m_PositionUnit, Me.m_ContentType, Me.m_SynchronizedLyrics.Count, Me.Language.AsDisplayString(), Me.m_TextEncodingType)
    End Function

#End Region

#Region "Public Property Declarations for the child values (p)"

    Public Property PositionUnit() As SynchronizedLyricsPositionUnits
        Get
            Return Me.m_PositionUnit
        End Get
        Set(ByVal value As SynchronizedLyricsPositionUnits)
            If [Enum].IsDefined(GetType(SynchronizedLyricsPositionUnits), _
             value) = True Then
                Me.m_PositionUnit = value
            Else
                Throw New ID3v2SynchronizedLyricsTimeStampUnitException( _
                 Me, CByte(value))
            End If
        End Set
    End Property

    Public Property ContentType() As SynchronizedLyricsContentTypes
        Get
            Return Me.m_ContentType
        End Get
        Set(ByVal value As SynchronizedLyricsContentTypes)
            Me.m_ContentType = value
        End Set
    End Property

    Public Property SynchronizedLyrics() As SynchronizedLyricCollection
        Get
            Return Me.m_SynchronizedLyrics
        End Get
        Set(ByVal value As SynchronizedLyricCollection)
            Me.m_SynchronizedLyrics = value
        End Set
    End Property

#End Region

End Class
