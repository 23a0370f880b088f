Imports HundredMilesSoftware.UltraID3Lib
Imports Xunit

Public Class ReadTests

    <Fact>
    Public Sub ReadsBothTagsPreferringID3v2AndTheAudioInfo()
        ' The ID3v2.3 tag has no title or year, so those come from the ID3v1 tag, while its artist
        ' overrides "V1 Artist"; genre byte 17 is expected to read as "Rock", and "3/12" to split
        ' into track 3 of 12.
        Using file As New Mp3File(ID3v23Tag(TextFrame23("TPE1", "V2 Artist"), TextFrame23("TRCK", "3/12")), Frames(3), ID3v1Tag("V1 Title", "V1 Artist", "1999", 4, 17))
            Dim tags As UltraID3 = ReadTags(file)
            Assert.Equal("V2 Artist", tags.Artist)
            Assert.Equal("V1 Title", tags.Title)
            Assert.Equal(CShort(1999), tags.Year)
            Assert.Equal("Rock", tags.Genre)
            Assert.Equal(CShort(3), tags.TrackNum)
            Assert.Equal(CShort(12), tags.TrackCount)
            Assert.Equal(128, tags.FirstMPEGFrameInfo.Bitrate)
            Assert.Equal(44100, tags.FirstMPEGFrameInfo.Frequency)
            Assert.Equal(LayerTypes.MPEGLayer3, tags.FirstMPEGFrameInfo.Layer)
            Assert.Equal(ModeTypes.JointStereo, tags.FirstMPEGFrameInfo.Mode)
            ' The expected 78 ms is three 417-byte frames at 128 kbps: 3 × 417 × 8 = 10,008 bits ÷
            ' 128 bits per ms ≈ 78.2, which CInt rounds to 78.
            Assert.Equal(78, CInt(tags.Duration.TotalMilliseconds))
            Assert.Empty(tags.GetExceptions())
        End Using
    End Sub

    <Fact>
    Public Sub DecodesID3v22Frames()
        ' Lyrics and comment data are the encoding byte, the three-letter language, a
        ' zero-terminated description ("verse" or empty) and then the text.
        Dim lyrics As Byte() = Join(New Byte() {0}, Latin1Bytes("engverse" & ChrW(0) & "la la"))
        Dim comment As Byte() = Join(New Byte() {0}, Latin1Bytes("eng" & ChrW(0) & "v2.2 comment"))
        ' WAS is a URL frame, so its data is the bare address with no encoding byte.
        Using file As New Mp3File(ID3v22Tag(TextFrame22("TT2", "Title 22"), TextFrame22("TP1", "Artist 22"), TextFrame22("TRK", "5/9"), Frame22("ULT", lyrics), Frame22("COM", comment), Frame22("WAS", Latin1Bytes("http://example.org/"))), Frames(2))
            Dim tags As UltraID3 = ReadTags(file)
            Assert.Equal(ID3v2TagVersions.ID3v22, tags.ID3v2Tag.Version)
            Assert.Equal("Title 22", tags.Title)
            Assert.Equal("Artist 22", tags.Artist)
            Assert.Equal("v2.2 comment", tags.Comments)
            Assert.Equal(CShort(5), tags.TrackNum)
            Assert.Equal(CShort(9), tags.TrackCount)
            Dim lyricsFrame = CType(tags.ID3v2Tag.Frames.GetFrames(ID3v2FrameTypes.ID3v22UnsyncedLyrics)(0), ID3v22UnsynchedLyricsFrame)
            Assert.Equal("la la", lyricsFrame.UnsynchedLyrics)
            Assert.Equal("verse", lyricsFrame.Description)
            Assert.Equal("eng", lyricsFrame.Language)
            Assert.Equal("http://example.org/", CType(tags.ID3v2Tag.Frames.GetFrames(ID3v2FrameTypes.ID3v22OfficialAudioSourceWebAddress)(0), ID3v2WebAddressFrame).WebAddress)
        End Using
    End Sub

    <Fact>
    Public Sub GetExceptionsOfALevelKeepsOnlyThatLevel()
        ' "abc" is not a year, and the three ETCO bytes form a frame the library cannot decode
        ' yet, so reading records one error and one warning instead of throwing.
        Using file As New Mp3File(ID3v23Tag(TextFrame23("TYER", "abc"), Frame23("ETCO", New Byte() {1, 2, 3})), Frames(2))
            Dim tags As UltraID3 = ReadTags(file)
            Dim errors As ID3MetaDataException() = tags.GetExceptions(ID3ExceptionLevels.Error)
            Dim warnings As ID3MetaDataException() = tags.GetExceptions(ID3ExceptionLevels.Warning)
            Assert.IsType(Of ID3YearFormatException)(Assert.Single(errors))
            Assert.IsType(Of ID3v2UnableToDecodeFrameYetException)(Assert.Single(warnings))
            Assert.Equal(2, tags.GetExceptions().Length)
            Assert.Contains("('abc')", errors(0).Message)
            ' The file has no TRCK frame and no ID3v1 tag, so TrackNum stays Nothing.
            Assert.Null(tags.TrackNum)
        End Using
    End Sub

    ''' <summary>
    ''' A zero byte after every 255 that is followed by a zero, by 224 or more, or by nothing.
    ''' </summary>
    Private Shared Function Unsynchronised(ByVal data As Byte()) As Byte()
        Dim result As New List(Of Byte)
        For i As Integer = 0 To data.Length - 1
            result.Add(data(i))
            ' Example: "ÿÿàÿ" encodes as 255, 255, 224, 255. The first two 255s each get a zero
            ' after them. The last is followed by the "T" of the next frame id and gets none. The
            ' final 255 of "Artist ÿ" gets one because nothing follows it.
            If data(i) = 255 AndAlso (i = data.Length - 1 OrElse data(i + 1) = 0 OrElse data(i + 1) >= 224) Then result.Add(0)
        Next
        Return result.ToArray()
    End Function

    <Fact>
    Public Sub UnsynchronisedTagsReadAndWriteBackTheOriginalText()
        ' The unsynchronised frames go in with zero padding, and the header size counts the
        ' inserted zeros because it covers the bytes as stored.
        Dim v23 As Byte() = Tag(3, Unsynchronised(Join(TextFrame23("TIT2", "ÿÿàÿ"), TextFrame23("TPE1", "Artist ÿ"))), 0)
        Dim v22 As Byte() = Tag(2, Unsynchronised(Join(TextFrame22("TT2", "ÿÿàÿ"), TextFrame22("TP1", "Artist ÿ"))), 0)
        For Each tagBytes As Byte() In {v23, v22}
            ' Byte 5 is the header flags byte, and 128 sets its top bit, the unsynchronisation
            ' flag; arrays are references, so this changes v23 and v22 themselves.
            tagBytes(5) = 128
            Using file As New Mp3File(tagBytes, Frames(2))
                Dim tags As UltraID3 = ReadTags(file)
                Assert.Equal({"ÿÿàÿ", "Artist ÿ"}, {tags.Title, tags.Artist})
                ' Reading the flagged tag is expected to record exactly one unsynchronisation
                ' notice while still restoring the original text; after Write, the second read
                ' must give the same text with no exceptions.
                Assert.IsType(Of ID3v2UnsynchronizationException)(Assert.Single(tags.GetExceptions()))
                tags.Write()
                Dim reread As UltraID3 = ReadTags(file)
                Assert.Equal({"ÿÿàÿ", "Artist ÿ"}, {reread.Title, reread.Artist})
                Assert.Empty(reread.GetExceptions())
            End Using
        Next
    End Sub

    <Fact>
    Public Sub EmptyFileThrowsZeroLengthFileException()
        Using file As New Mp3File()
            ' Mp3File with no parts leaves the temporary file empty, and Read is expected to throw
            ' rather than only record the problem.
            Assert.Throws(Of ID3ZeroLengthFileException)(Sub() Call New UltraID3().Read(file.Path))
        End Using
    End Sub

End Class
