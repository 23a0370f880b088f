Imports System.IO
Imports System.Text
Imports HundredMilesSoftware.UltraID3Lib

''' <summary>
''' Builds the bytes of small MP3 files: ID3v2.3 and ID3v2.2 tags, MPEG audio frames and an
''' ID3v1 tag.
''' </summary>
Friend Module Mp3Bytes

    ''' <summary>
    ''' ISO-8859-1 maps each character from U+0000 to U+00FF to the single byte of the same value,
    ''' so "ÿ" becomes 255 and "à" becomes 224, which the unsynchronisation tests rely on.
    ''' </summary>
    Private ReadOnly Latin1 As Encoding = Encoding.GetEncoding("ISO-8859-1")

    ''' <summary>
    ''' Each call parses the file afresh into a new UltraID3, so tests read again after Write to see
    ''' what actually reached the disk.
    ''' </summary>
    Function ReadTags(ByVal file As Mp3File) As UltraID3
        Dim tags As New UltraID3()
        tags.Read(file.Path)
        Return tags
    End Function

    ''' <summary>
    ''' Concatenates the arrays in argument order; with no arguments it returns an empty array.
    ''' </summary>
    Function Join(ParamArray parts As Byte()()) As Byte()
        Return parts.SelectMany(Function(part) part).ToArray()
    End Function

    ''' <summary>
    ''' MPEG-1 Layer III frames at 128 kbps and 44,100 Hz, joint stereo: 417 bytes each, or 418
    ''' with the padding bit set.
    ''' </summary>
    Function Frames(ByVal count As Integer, Optional ByVal padded As Boolean = False) As Byte()
        ' The length is 144 × 128,000 ÷ 44,100 = 417.96, truncated to 417, plus one byte when
        ' padded.
        Dim length As Integer = If(padded, 418, 417)
        Dim frame(length - 1) As Byte
        ' FF FB is the frame sync with MPEG-1, Layer III and no CRC; 90 selects bitrate index 9
        ' (128 kbps) and 44,100 Hz, and 92 adds the padding bit; 44 sets joint stereo and the
        ' original bit. The rest of each frame stays zero.
        frame(0) = &HFF : frame(1) = &HFB : frame(2) = If(padded, &H92, &H90) : frame(3) = &H44
        ' Frames are placed back to back, so count frames take count × length bytes; a count of 0
        ' gives an empty array.
        Return Enumerable.Repeat(frame, count).SelectMany(Function(f) f).ToArray()
    End Function

    Function Latin1Bytes(ByVal text As String) As Byte()
        Return Latin1.GetBytes(text)
    End Function

    Function ID3v23Tag(ParamArray frames As Byte()()) As Byte()
        Return Tag(3, Join(frames), 64)
    End Function

    Function ID3v22Tag(ParamArray frames As Byte()()) As Byte()
        Return Tag(2, Join(frames), 64)
    End Function

    ''' <summary>
    ''' Writes "ID3", the major version, a zero revision and zero flags, then the size of frames
    ''' plus padding as four 7-bit syncsafe bytes; for example a size of 200 becomes 0, 0, 1, 72.
    ''' The 10-byte header is not counted in the size.
    ''' </summary>
    Function Tag(ByVal version As Byte, ByVal frameBytes As Byte(), ByVal padding As Integer) As Byte()
        Dim size As Integer = frameBytes.Length + padding
        Dim header As Byte() = {&H49, &H44, &H33, version, 0, 0, CByte((size >> 21) And 127), CByte((size >> 14) And 127), CByte((size >> 7) And 127), CByte(size And 127)}
        Return Join(header, frameBytes, New Byte(padding - 1) {})
    End Function

    Function Frame23(ByVal id As String, ByVal data As Byte()) As Byte()
        ' BitConverter gives little-endian bytes on the usual platforms, so reversing yields the
        ' big-endian four-byte size ID3v2.3 expects, followed by two zero flag bytes.
        Dim size As Byte() = BitConverter.GetBytes(data.Length).Reverse().ToArray()
        Return Join(Latin1Bytes(id), size, New Byte() {0, 0}, data)
    End Function

    Function Frame22(ByVal id As String, ByVal data As Byte()) As Byte()
        ' ID3v2.2 frames have a three-character id and a three-byte size, so the top byte is
        ' dropped; data longer than 16,777,215 bytes would lose its high part.
        Dim size As Byte() = BitConverter.GetBytes(data.Length).Reverse().Skip(1).ToArray()
        Return Join(Latin1Bytes(id), size, data)
    End Function

    Function TextFrame23(ByVal id As String, ByVal text As String) As Byte()
        ' The leading zero is the text encoding byte selecting ISO-8859-1; no terminator follows
        ' the text.
        Return Frame23(id, Join(New Byte() {0}, Latin1Bytes(text)))
    End Function

    Function TextFrame22(ByVal id As String, ByVal text As String) As Byte()
        Return Frame22(id, Join(New Byte() {0}, Latin1Bytes(text)))
    End Function

    ''' <summary>
    ''' A 128-byte ID3v1.1 tag; a track number of 0 leaves the comment 30 characters long.
    ''' </summary>
    Function ID3v1Tag(ByVal title As String, Optional ByVal artist As String = "", Optional ByVal year As String = "", Optional ByVal track As Byte = 0, Optional ByVal genre As Byte = 255) As Byte()
        ' Layout: "TAG", 30 title, 30 artist, 30 zero album, 4 year and 29 zero comment bytes,
        ' then track and genre, 128 bytes in all. PadRight never truncates, so a title or artist
        ' over 30 characters lengthens the tag.
        Dim fields As String = "TAG" & title.PadRight(30, ChrW(0)) & artist.PadRight(30, ChrW(0)) & New String(ChrW(0), 30) & year.PadRight(4, ChrW(0)) & New String(ChrW(0), 29)
        Return Join(Latin1Bytes(fields), New Byte() {track, genre})
    End Function

End Module

''' <summary>
''' A temporary file holding the given bytes, deleted on Dispose.
''' </summary>
Friend Class Mp3File
    Implements IDisposable

    ''' <summary>
    ''' GetTempFileName already creates an empty file, so a file built with no parts stays zero
    ''' bytes long.
    ''' </summary>
    Public ReadOnly Path As String = IO.Path.GetTempFileName()

    Public Sub New(ParamArray parts As Byte()())
        File.WriteAllBytes(Path, Mp3Bytes.Join(parts))
    End Sub

    Public Function Bytes() As Byte()
        Return File.ReadAllBytes(Path)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(Path)
    End Sub

End Class
