' Reads an MP3 file's ID3v2 tag, ID3v1 tag and first MPEG frame in Read, then presents one merged
' view of the tag fields. Getters take the v2 value and fall back to v1 when v2 is empty or unset.
' Setters write v1 only when a v1 tag exists in the file, and write v2 when it exists there or
' when v1 does not. Setter failures from either tag are gathered and thrown after both attempts,
' so a v1 failure never stops the v2 write. Write, Duration, ToString, GetExceptions and
' GetMPEGTrackInfo all work from the tag fields, file name and frame offset that Read sets.
Imports System
Imports System.Collections.Generic
Imports System.IO
Imports System.Reflection
Imports System.Text

Public Class UltraID3
    Implements ITag

    ''' <summary>
    ''' Both tag objects are replaced on each Read and can also be set through ID3v1Tag and
    ''' ID3v2Tag. The merged properties use them without a Nothing check, so they must be set first.
    ''' </summary>
    Private ID3v1 As ID3v1Tag
    Private ID3v2 As ID3v2Tag
    ''' <summary>
    ''' Header of the first MPEG frame found by Read; Duration, ToString and GetExceptions read it,
    ''' so they need Read to have run.
    ''' </summary>
    Private vFirstFrameInfo As MPEGFrameInfo

    Private vFileName As String
    ''' <summary>
    ''' Stays Nothing until Read opens the file, which lets Size tell an unread instance from an
    ''' empty file.
    ''' </summary>
    Private vFileSize As Nullable(Of Long)

    ''' <summary>
    ''' The three lookup collections are created on first access through their properties and then
    ''' reused.
    ''' </summary>
    Private vGenreInfos As GenreInfoCollection
    Private vLanguageInfos As LanguageInfoCollection
    Private vPictureTypeInfos As PictureTypeInfoCollection
    ''' <summary>
    ''' Byte offset of the first audio frame, taken from the first frame's header in Read;
    ''' GetMPEGTrackInfo starts its frame walk here.
    ''' </summary>
    Dim vFrameIndex As Long

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Both tag objects must already be set, or the call fails on a Nothing field.
    ''' </summary>
    Public Sub Clear() Implements ITag.Clear
        ID3v1.Clear()
        ID3v2.Clear()
    End Sub

    Public ReadOnly Property GenreInfos() As GenreInfoCollection
        Get
            If vGenreInfos Is Nothing Then
                vGenreInfos = New GenreInfoCollection
            End If
            Return vGenreInfos
        End Get
    End Property

    Public ReadOnly Property LanguageInfos() As LanguageInfoCollection
        Get
            If vLanguageInfos Is Nothing Then
                vLanguageInfos = New LanguageInfoCollection
            End If
            Return vLanguageInfos
        End Get
    End Property

    Public ReadOnly Property PictureTypeInfos() As PictureTypeInfoCollection
        Get
            If vPictureTypeInfos Is Nothing Then
                vPictureTypeInfos = New PictureTypeInfoCollection
            End If
            Return vPictureTypeInfos
        End Get
    End Property

    Public Property ID3v1Tag() As ID3v1Tag
        Get
            Return ID3v1
        End Get
        Set(ByVal value As ID3v1Tag)
            ID3v1 = value
        End Set
    End Property

    Public Property ID3v2Tag() As ID3v2Tag
        Get
            Return ID3v2
        End Get
        Set(ByVal value As ID3v2Tag)
            ID3v2 = value
        End Set
    End Property

    Public ReadOnly Property FirstMPEGFrameInfo() As MPEGFrameInfo
        Get
            Return vFirstFrameInfo
        End Get
    End Property

    ''' <summary>
    ''' Uses the first frame's VBR duration when it has a value; otherwise falls back to the
    ''' duration worked out from the first frame alone.
    ''' </summary>
    Public ReadOnly Property Duration() As TimeSpan
        Get
            If vFirstFrameInfo.VBRInfo.Duration IsNot Nothing Then
                Return vFirstFrameInfo.VBRInfo.Duration.Value
            Else
                Return vFirstFrameInfo.Duration
            End If
        End Get
    End Property

    ''' <summary>
    ''' Order matters: v2TagLength is handed to the ID3v2Tag constructor and afterwards places the
    ''' frame scan, and the v1 tag is read before the frame parser because its size is passed in.
    ''' The file name is stored before opening, so FileName holds it even when opening throws.
    ''' </summary>
    Public Sub Read(ByVal trackFileName As String)
        vFileName = trackFileName
        Dim mp3FileStream As FileStream = Nothing
        Dim mp3BinaryReader As BinaryReader
        Dim v2TagLength As Long
        Try
            mp3FileStream = New FileStream(vFileName, FileMode.Open, FileAccess.Read)
            ' Character reads through this reader use the encoding from getISO88591Encoding.
            mp3BinaryReader = New BinaryReader(mp3FileStream, getISO88591Encoding())
            ' Size is recorded before any tag parsing, so it stays set even if a later step
            ' throws.
            vFileSize = mp3BinaryReader.BaseStream.Length

            ' Read ID3v2 tag.
            ID3v2 = New ID3v2Tag(mp3BinaryReader, vFileName, v2TagLength)

            ' Read ID3v1 tag.
            ID3v1 = New ID3v1Tag(mp3BinaryReader, vFileName)

            Dim frameStartOffset As Long

            If ID3v2.ExistsInFile Then
                ' With a v2 tag length of 1000 the frame search starts at byte 1001; without a v2
                ' tag it starts at byte 0.
                frameStartOffset = v2TagLength + 1
            Else
                frameStartOffset = 0
            End If

            ' Set file pointer to first MPEG frame.
            mp3BinaryReader.BaseStream.Position = frameStartOffset
            ' The reader sits at frameStartOffset and receives the v1 tag size; the
            ' FirstAudioFrameIndex found here is kept for GetMPEGTrackInfo.
            vFirstFrameInfo = New MPEGFrameInfo(mp3BinaryReader, ID3v1.GetTagSize())
            vFrameIndex = vFirstFrameInfo.FirstAudioFrameIndex

        Finally
            ' The stream is closed whether or not a read throws, so no handle outlives Read and
            ' GetMPEGTrackInfo must open the file again.
            If mp3FileStream IsNot Nothing Then
                mp3FileStream.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Writes v1 before v2, so if v1 throws, v2 is not written. An access failure becomes
    ''' ID3ReadOnlyFileException only when the file has the read-only attribute; any other access
    ''' failure is thrown again.
    ''' </summary>
    Public Sub Write() Implements ITag.Write
        Try
            ID3v1.Write()
            ID3v2.Write()
        Catch ex As UnauthorizedAccessException
            If (File.GetAttributes(vFileName) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                Throw New ID3ReadOnlyFileException()
            Else
                Throw ex
            End If
        End Try
    End Sub

    Public ReadOnly Property FileName() As String
        Get
            Return vFileName
        End Get
    End Property

    Public ReadOnly Property Size() As Nullable(Of Long)
        Get
            Return vFileSize
        End Get
    End Property

    ''' <summary>
    ''' The v2 value wins unless it is empty, and the chosen value is trimmed, removing leading and
    ''' trailing spaces from either tag.
    ''' </summary>
    Public Overloads Property Artist() As String Implements ITag.Artist
        Get

            Return GetNonEmptyValue(ID3v2.Artist, ID3v1.Artist).Trim()
        End Get
        Set(ByVal value As String)

            ' Errors from both tags are collected here instead of thrown at once, so a failing v1
            ' write still lets the v2 write run.
            Dim ex As New ID3ExceptionCollection

            ' v1 gets the value only when a v1 tag is in the file. v2 gets it when a v2 tag is in
            ' the file, or whenever there is no v1 tag. A file with neither tag therefore has the
            ' value set on v2 only.
            If ID3v1.ExistsInFile Then

                Try
                    ID3v1.Artist = value
                Catch ue As ID3TagException
                    ex.Add(ue)
                Catch e As Exception
                    ex.Add(New ID3UnexpectedException("set Artist", e))
                End Try

                If ID3v2.ExistsInFile Then
                    Try
                        ID3v2.Artist = value
                    Catch ue As UltraID3Exception
                        ex.Add(ue)
                    Catch e As Exception
                        ex.Add(New ID3UnexpectedException("set Artist", e))
                    End Try
                End If
            Else
                Try
                    ID3v2.Artist = value
                Catch ue As UltraID3Exception
                    ex.Add(ue)
                Catch e As Exception
                    ex.Add(New ID3UnexpectedException("set Artist", e))
                End Try
            End If

            ' No errors returns normally, a single error is thrown as it is, and two errors are
            ' wrapped together in MultiExceptionException.
            Select Case ex.Count
                Case 0
                Case 1
                    Throw ex.Item(0)
                Case Else
                    Throw New MultiExceptionException(ex)
            End Select

        End Set
    End Property

    ''' <summary>
    ''' Follows the same v2-then-v1 reading, tag routing and error gathering as Artist.
    ''' </summary>
    Public Overloads Property Title() As String Implements ITag.Title
        Get

            Return GetNonEmptyValue(ID3v2.Title, ID3v1.Title).Trim()

        End Get
        Set(ByVal value As String)

            Dim ex As New ID3ExceptionCollection

            If ID3v1.ExistsInFile Then

                Try
                    ID3v1.Title = value
                Catch ue As UltraID3Exception
                    ex.Add(ue)
                Catch e As Exception
                    ex.Add(New ID3UnexpectedException("set Title", e))
                End Try

                If ID3v2.ExistsInFile Then
                    Try
                        ID3v2.Title = value
                    Catch ue As UltraID3Exception
                        ex.Add(ue)
                    Catch e As Exception
                        ex.Add(New ID3UnexpectedException("set Title", e))
                    End Try
                End If
            Else
                Try
                    ID3v2.Title = value
                Catch ue As UltraID3Exception
                    ex.Add(ue)
                Catch e As Exception
                    ex.Add(New ID3UnexpectedException("set Title", e))
                End Try
            End If

            Select Case ex.Count
                Case 0
                Case 1
                    Throw ex.Item(0)
                Case Else
                    Throw New MultiExceptionException(ex)
            End Select

        End Set
    End Property

    ''' <summary>
    ''' Same pattern as Artist and Title.
    ''' </summary>
    Public Overloads Property Album() As String Implements ITag.Album
        Get

            Return GetNonEmptyValue(ID3v2.Album, ID3v1.Album).Trim()

        End Get
        Set(ByVal value As String)

            Dim ex As New ID3ExceptionCollection

            If ID3v1.ExistsInFile Then

                Try
                    ID3v1.Album = value
                Catch ue As UltraID3Exception
                    ex.Add(ue)
                Catch e As Exception
                    ex.Add(New ID3UnexpectedException("set Album", e))
                End Try

                If ID3v2.ExistsInFile Then
                    Try
                        ID3v2.Album = value
                    Catch ue As UltraID3Exception
                        ex.Add(ue)
                    Catch e As Exception
                        ex.Add(New ID3UnexpectedException("set Album", e))
                    End Try
                End If
            Else
                Try
                    ID3v2.Album = value
                Catch ue As UltraID3Exception
                    ex.Add(ue)
                Catch e As Exception
                    ex.Add(New ID3UnexpectedException("set Album", e))
                End Try
            End If

            Select Case ex.Count
                Case 0
                Case 1
                    Throw ex.Item(0)
                Case Else
                    Throw New MultiExceptionException(ex)
            End Select

        End Set
    End Property

    ''' <summary>
    ''' A v2 year is used whenever it has a value; otherwise the v1 year is returned, which may
    ''' itself be Nothing.
    ''' </summary>
    Public Overloads Property Year() As Nullable(Of Short) Implements ITag.Year
        Get
            If ID3v2.Year IsNot Nothing Then
                Return ID3v2.Year
            Else
                Return ID3v1.Year
            End If
        End Get
        Set(ByVal value As Nullable(Of Short))

            Dim ex As New ID3ExceptionCollection

            If ID3v1.ExistsInFile Then

                Try
                    ID3v1.Year = value
                Catch ue As UltraID3Exception
                    ex.Add(ue)
                Catch e As Exception
                    ex.Add(New ID3UnexpectedException("set v1 Year", e))
                End Try

                If ID3v2.ExistsInFile Then
                    Try
                        ID3v2.Year = value
                    Catch ue As UltraID3Exception
                        ex.Add(ue)
                    Catch e As Exception
                        ex.Add(New ID3UnexpectedException("set v23 Year", e))
                    End Try
                End If
            Else
                Try
                    ID3v2.Year = value
                Catch ue As UltraID3Exception
                    ex.Add(ue)
                Catch e As Exception
                    ex.Add(New ID3UnexpectedException("set v23 Year", e))
                End Try
            End If

            Select Case ex.Count
                Case 0
                Case 1
                    Throw ex.Item(0)
                Case Else
                    Throw New MultiExceptionException(ex)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Hands the raw text to each tag's own SetYear, so each tag handles the text itself, with the
    ''' same routing and error gathering as the Year setter.
    ''' </summary>
    Public Sub SetYear(ByVal yearText As String)

        Dim ex As New ID3ExceptionCollection

        If ID3v1.ExistsInFile Then

            Try
                ID3v1.SetYear(yearText)
            Catch ue As UltraID3Exception
                ex.Add(ue)
            Catch e As Exception
                ex.Add(New ID3UnexpectedException("SetYear", e))
            End Try

            If ID3v2.ExistsInFile Then

                Try
                    ID3v2.SetYear(yearText)
                Catch ue As UltraID3Exception
                    ex.Add(ue)
                Catch e As Exception
                    ex.Add(New ID3UnexpectedException("SetYear", e))
                End Try
            End If
        Else

            Try
                ID3v2.SetYear(yearText)
            Catch ue As UltraID3Exception
                ex.Add(ue)
            Catch e As Exception
                ex.Add(New ID3UnexpectedException("SetYear", e))
            End Try
        End If

        Select Case ex.Count
            Case 0
            Case 1
                Throw ex.Item(0)
            Case Else
                Throw New MultiExceptionException(ex)
        End Select

    End Sub

    ''' <summary>
    ''' Same merge and write pattern as Artist.
    ''' </summary>
    Public Overloads Property Comments() As String Implements ITag.Comments
        Get
            Return GetNonEmptyValue(ID3v2.Comments, ID3v1.Comments).Trim()
        End Get
        Set(ByVal value As String)

            Dim ex As New ID3ExceptionCollection

            If ID3v1.ExistsInFile Then

                Try
                    ID3v1.Comments = value
                Catch ue As UltraID3Exception
                    ex.Add(ue)
                Catch e As Exception
                    ex.Add(New ID3UnexpectedException("set Comments", e))
                End Try

                If ID3v2.ExistsInFile Then
                    Try
                        ID3v2.Comments = value
                    Catch ue As UltraID3Exception
                        ex.Add(ue)
                    Catch e As Exception
                        ex.Add(New ID3UnexpectedException("set Comments", e))
                    End Try
                End If
            Else
                Try
                    ID3v2.Comments = value
                Catch ue As UltraID3Exception
                    ex.Add(ue)
                Catch e As Exception
                    ex.Add(New ID3UnexpectedException("set Comments", e))
                End Try
            End If

            Select Case ex.Count
                Case 0
                Case 1
                    Throw ex.Item(0)
                Case Else
                    Throw New MultiExceptionException(ex)
            End Select

        End Set
    End Property

    ''' <summary>
    ''' Unlike the other text fields, v1 supplies its GenreName here and the result is not trimmed.
    ''' </summary>
    Public Overloads Property Genre() As String
        Get
            Return GetNonEmptyValue(ID3v2.Genre, ID3v1.GenreName)
        End Get
        Set(ByVal value As String)

            Dim ex As New ID3ExceptionCollection

            If ID3v1.ExistsInFile Then

                Try
                    ' The v1 genre is set through SetGenre with the name, while v2 takes it
                    ' through its Genre property.
                    ID3v1.SetGenre(value)
                Catch ue As UltraID3Exception
                    ex.Add(ue)
                Catch e As Exception
                    ex.Add(New ID3UnexpectedException("set Genre", e))
                End Try

                If ID3v2.ExistsInFile Then

                    Try
                        ID3v2.Genre = value
                    Catch ue As UltraID3Exception
                        ex.Add(ue)
                    Catch e As Exception
                        ex.Add(New ID3UnexpectedException("set Genre", e))
                    End Try
                End If
            Else

                Try
                    ID3v2.Genre = value
                Catch ue As UltraID3Exception
                    ex.Add(ue)
                Catch e As Exception
                    ex.Add(New ID3UnexpectedException("set Genre", e))
                End Try
            End If

            Select Case ex.Count
                Case 0
                Case 1
                    Throw ex.Item(0)
                Case Else
                    Throw New MultiExceptionException(ex)
            End Select

        End Set
    End Property

    ''' <summary>
    ''' The v1 track number is widened to Short? when v2 has none; a v1 value of 7 with no v2 number
    ''' returns 7.
    ''' </summary>
    Public Overloads Property TrackNum() As Nullable(Of Short)
        Get
            If ID3v2.TrackNum IsNot Nothing Then
                Return ID3v2.TrackNum
            Else
                Return CType(ID3v1.TrackNum, Short?)
            End If
        End Get
        Set(ByVal value As Nullable(Of Short))

            Dim ex As New ID3ExceptionCollection

            If ID3v1.ExistsInFile Then

                Try
                    ' The v1 track number is stored as a Byte, so only values up to 255 are
                    ' written there; Nothing becomes 0, which clears it. Larger values are
                    ' recorded as a format error while v2 still receives the value. A negative
                    ' value makes Convert.ToByte throw OverflowException, which is wrapped as an
                    ' unexpected exception.
                    If (value Is Nothing) OrElse (value <= 255) Then
                        ID3v1.TrackNum = Convert.ToByte(value)
                    Else
                        ex.Add(New ID3v1TrackNumFormatException(ID3v1, value.Value))
                    End If
                Catch ue As UltraID3Exception
                    ex.Add(ue)
                Catch e As Exception
                    ex.Add(New ID3UnexpectedException("set v1 Track Number", e))
                End Try

                ' v2 still receives the value even when it was too large for v1; a value of 300
                ' records a v1 format error and is still written to v2.
                If ID3v2.ExistsInFile Then
                    Try
                        ID3v2.TrackNum = value
                    Catch ue As UltraID3Exception
                        ex.Add(ue)
                    Catch e As Exception
                        ex.Add(New ID3UnexpectedException("set v23 Track Number", e))
                    End Try
                End If
            Else
                Try
                    ID3v2.TrackNum = value
                Catch ue As UltraID3Exception
                    ex.Add(ue)
                Catch e As Exception
                    ex.Add(New ID3UnexpectedException("set Track Number", e))
                End Try
            End If

            Select Case ex.Count
                Case 0
                Case 1
                    Throw ex.Item(0)
                Case Else
                    Throw New MultiExceptionException(ex)
            End Select

        End Set
    End Property

    ''' <summary>
    ''' Passes the text on as SetYear does, with the same v1 and v2 routing, so each tag decides
    ''' what the text means.
    ''' </summary>
    Public Sub SetTrackNum(ByVal trackNumText As String)

        Dim ex As New ID3ExceptionCollection

        If ID3v1.ExistsInFile Then

            Try
                ID3v1.SetTrackNum(trackNumText)
            Catch ue As UltraID3Exception
                ex.Add(ue)
            Catch e As Exception
                ex.Add(New ID3UnexpectedException("SetTrackNum", e))
            End Try

            If ID3v2.ExistsInFile Then

                Try
                    ID3v2.SetTrackNum(trackNumText)
                Catch ue As UltraID3Exception
                    ex.Add(ue)
                Catch e As Exception
                    ex.Add(New ID3UnexpectedException("SetYear", e))
                End Try
            End If
        Else

            Try
                ID3v2.SetTrackNum(trackNumText)
            Catch ue As UltraID3Exception
                ex.Add(ue)
            Catch e As Exception
                ex.Add(New ID3UnexpectedException("SetTrackNum", e))
            End Try
        End If

        Select Case ex.Count
            Case 0
            Case 1
                Throw ex.Item(0)
            Case Else
                Throw New MultiExceptionException(ex)
        End Select

    End Sub

    ''' <summary>
    ''' Read from v2 only, with no v1 fallback.
    ''' </summary>
    Public ReadOnly Property TrackCount() As Nullable(Of Short)
        Get
            Return ID3v2.TrackCount
        End Get
    End Property

    ''' <summary>
    ''' Reads every merged property and the first frame's details, so it needs a completed Read and
    ''' passes on any getter exception.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return "MP3 ID3 Tag Data:" & ControlChars.NewLine & _
            "Artist: " & Artist & ControlChars.NewLine & _
            "Title: " & Title & ControlChars.NewLine & _
            "Album: " & Album & ControlChars.NewLine & _
            "Comments: " & Comments & ControlChars.NewLine & _
            "Genre: " & Genre & ControlChars.NewLine & _
            "TrackNum: " & TrackNum.ToString() & ControlChars.NewLine & _
            "Track Count: " & TrackCount.ToString() & ControlChars.NewLine & _
            "Year: " & Year.ToString() & ControlChars.NewLine & _
            "Bit Rate: " & FirstMPEGFrameInfo.Bitrate & ControlChars.NewLine & _
            "Frequency: " & FirstMPEGFrameInfo.Frequency & ControlChars.NewLine & _
            "Duration: " & Duration.ToString() & ControlChars.NewLine & _
            "Layer: " & FirstMPEGFrameInfo.Layer.ToString() & ControlChars.NewLine & _
            "Level: " & FirstMPEGFrameInfo.Level.ToString() & ControlChars.NewLine & _
            "Mode: " & FirstMPEGFrameInfo.Mode.ToString() & ControlChars.NewLine
    End Function

    ''' <summary>
    ''' Collects problems in a fixed order: v2 frame exceptions, v2 tag exceptions, v1 exceptions,
    ''' then the first frame's exception. An empty array means none were recorded.
    ''' FirstMPEGFrameInfo is read without a Nothing check, so Read must have run.
    ''' </summary>
    Public Function GetExceptions() As ID3MetaDataException()
        Dim exceptions As ID3MetaDataExceptionCollection = New ID3MetaDataExceptionCollection

        If ID3v2Tag IsNot Nothing Then
            exceptions.AddRange(ID3v2Tag.GetFrameExceptions())
            exceptions.AddRange(ID3v2Tag.GetTagExceptions())
        End If

        If (ID3v1Tag IsNot Nothing) AndAlso (ID3v1Tag.Exceptions.Count > 0) Then
            exceptions.AddRange(ID3v1Tag.Exceptions)
        End If

        If FirstMPEGFrameInfo.Exception IsNot Nothing Then
            exceptions.Add(FirstMPEGFrameInfo.Exception)
        End If

        Return exceptions.ToArray()
    End Function

    ''' <summary>
    ''' Keeps only the entries from GetExceptions whose level equals the one given, in their
    ''' original order; other levels are not included.
    ''' </summary>
    Public Function GetExceptions( _
        ByVal id3ExceptionLevel As ID3ExceptionLevels _
        ) As ID3MetaDataException()

        Dim exceptions As ID3MetaDataExceptionCollection = _
            New ID3MetaDataExceptionCollection
        Dim allErrors() As ID3MetaDataException = Me.GetExceptions()

        For Each e As ID3MetaDataException In allErrors
            If e.ExceptionLevel = id3ExceptionLevel Then
                exceptions.Add(e)
            End If
        Next

        Return exceptions.ToArray()
    End Function

    ''' <summary>
    ''' In Visual Basic a Nothing string compares equal to String.Empty, so a Nothing primary value
    ''' also falls back, while a value made only of spaces is not empty and wins.
    ''' </summary>
    Private Function GetNonEmptyValue(ByVal primaryValue As String, ByVal fallbackValue As String) As String
        If primaryValue <> String.Empty Then
            Return primaryValue
        Else
            Return fallbackValue
        End If
    End Function

    ''' <summary>
    ''' Walks the audio frames from the offset found by Read to the end of the audio data, measured
    ''' by GetAudioDataLength from the file length, that offset and the v1 tag size. Each parsed
    ''' frame moves the position forward by its own length and adds to the frame count and the
    ''' bitrate sum. A parse failure closes the file and throws MPEGTrackInfoException with the
    ''' offset, count and sum reached so far.
    ''' </summary>
    Public Function GetMPEGTrackInfo() As MPEGTrackInfo
        Dim file As New FileStream(vFileName, FileMode.Open, FileAccess.Read)
        Dim reader As New BinaryReader(file, getISO88591Encoding())

        Dim startOffset As Long = Me.vFrameIndex
        Dim length As Long = MPEGFrameInfo.GetAudioDataLength(reader.BaseStream.Length, Me.vFrameIndex, Me.ID3v1.GetTagSize())
        Dim endOffset As Long = Me.vFrameIndex + length
        Dim frameInfo As MPEGFrameInfo
        Dim frameCount As Long = 0
        Dim totalBitrate As Long = 0

        ' The body runs before the end test, so at least one frame is parsed and frameCount is at
        ' least 1 by the averaging below.
        Do
            frameInfo = New MPEGFrameInfo(reader, length, startOffset)
            If frameInfo.Exception Is Nothing Then
                startOffset += frameInfo.GetFrameLength()
                frameCount += 1
                totalBitrate += frameInfo.Bitrate
            Else
                file.Close()
                Throw New MPEGTrackInfoException(startOffset, frameCount, totalBitrate, frameInfo.Exception)
            End If
        Loop Until (startOffset >= endOffset)

        ' Integer average of the frame bitrates: frames of 128, 128 and 192 sum to 448, and 448 \
        ' 3 gives 149, with the fraction dropped.
        Dim bitrate As Short = CType((totalBitrate \ frameCount), Short)
        ' The duration comes from that average bitrate and the audio data length, not from adding
        ' up frame times.
        Dim frameDuration As TimeSpan = MPEGFrameInfo.GetDuration(bitrate, length)

        file.Close()

        Return New MPEGTrackInfo(frameCount, bitrate, frameDuration)
    End Function

    ''' <summary>
    ''' Encodes the text with the source encoding and decodes those bytes with the destination
    ''' encoding, which reinterprets the text. For example, "é" is the two UTF-8 bytes C3 A9, so
    ''' UTF-8 to ISO-8859-1 gives "Ã©".
    ''' </summary>
    Public Shared Function GetCustomEncodedText(ByVal text As String, ByVal sourceEncoding As Encoding, ByVal destinationEncoding As Encoding) As String
        Dim encodedText As Byte() = sourceEncoding.GetBytes(text)
        Return New String(destinationEncoding.GetChars(encodedText))
    End Function

    Public Shared ReadOnly Property Version() As Version
        Get
            ' The version of the assembly this code runs from, read through reflection on each
            ' access.
            Return System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
        End Get
    End Property

End Class
