Imports System.IO
Imports HundredMilesSoftware.UltraID3Lib
Imports Xunit

Public Class WriteTests

    ''' <summary>
    ''' Compares the last tail.Length bytes; when tail is longer, Skip with a negative count skips
    ''' nothing and the length mismatch makes the result False.
    ''' </summary>
    Private Shared Function EndsWith(ByVal bytes As Byte(), ByVal tail As Byte()) As Boolean
        Return bytes.Skip(bytes.Length - tail.Length).SequenceEqual(tail)
    End Function

    <Fact>
    Public Sub WritesChangedValuesToBothTagsAndKeepsTheAudio()
        ' The file holds both tag kinds, so each setter below is expected to reach both;
        ' beforehand only the TPE1 frame and the ID3v1 title "Old" carry text.
        Using file As New Mp3File(ID3v23Tag(TextFrame23("TPE1", "Old")), Frames(4), ID3v1Tag("Old"))
            Dim tags As UltraID3 = ReadTags(file)
            tags.Artist = "New Artist"
            tags.Title = "New Title"
            tags.Album = "New Album"
            tags.Year = 2020
            tags.Comments = "New comment"
            tags.Genre = "Jazz"
            tags.TrackNum = 7
            tags.Write()

            Dim reread As UltraID3 = ReadTags(file)
            Assert.Equal(New String() {"New Artist", "New Title", "New Album", "New comment", "Jazz"}, New String() {reread.Artist, reread.Title, reread.Album, reread.Comments, reread.Genre})
            Assert.Equal(CShort(2020), reread.Year)
            Assert.Equal(CShort(7), reread.TrackNum)
            Assert.Equal("New Title", reread.ID3v1Tag.Title)
            ' ID3v1 stores the genre as one byte, and "Jazz" is expected to be number 8.
            Assert.Equal(CByte(8), reread.ID3v1Tag.Genre)
            Assert.Equal("New Title", reread.ID3v2Tag.Title)
            ' The audio must come through byte for byte: the four frames are read from wherever
            ' the rewritten tag now ends.
            Assert.Equal(Frames(4), file.Bytes().Skip(CInt(reread.FirstMPEGFrameInfo.FirstAudioFrameIndex)).Take(4 * 417).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub SettersChangeOnlyTheTagsTheFileHas()
        ' One file has only an ID3v1 tag and the other has no tag; the Using statement disposes
        ' both.
        Using v1Only As New Mp3File(Frames(2), ID3v1Tag("Old")), noTag As New Mp3File(Frames(2))
            For Each file As Mp3File In New Mp3File() {v1Only, noTag}
                Dim tags As UltraID3 = ReadTags(file)
                tags.Title = "Changed"
                tags.Write()
            Next
            ' Writing to a file with an ID3v1 tag adds no ID3v2 tag, while a file with no tag gets
            ' an ID3v2 tag and no ID3v1 tag.
            Assert.False(ReadTags(v1Only).ID3v2Tag.ExistsInFile)
            Assert.Equal("Changed", ReadTags(v1Only).ID3v1Tag.Title)
            Assert.False(ReadTags(noTag).ID3v1Tag.ExistsInFile)
            Assert.Equal("Changed", ReadTags(noTag).ID3v2Tag.Title)
        End Using
    End Sub

    <Fact>
    Public Sub ID3v1LimitsRaiseTheirExceptions()
        Using file As New Mp3File(ID3v23Tag(TextFrame23("TPE1", "A")), Frames(2), ID3v1Tag("T", track:=3))
            Dim tags As UltraID3 = ReadTags(file)
            ' Track 3 makes the ID3v1 tag version 1.1, which limits the comment to 28 characters,
            ' so 29 fails, while the title limit stays 30.
            Assert.Throws(Of ID3v1TitleTooLongException)(Sub() tags.Title = New String("x"c, 31))
            Assert.Throws(Of ID3v1CommentsTooLong28Exception)(Sub() tags.Comments = New String("x"c, 29))
            Assert.Throws(Of ID3v1InvalidGenreStringException)(Sub() tags.Genre = "No Such Genre")
            ' SetYear fails in both tags, and the two failures come back together as one
            ' MultiExceptionException holding two ID3YearFormatException.
            Dim both = Assert.Throws(Of MultiExceptionException)(Sub() tags.SetYear("abc"))
            Assert.Equal(2, both.Exceptions.Count)
            Assert.All(both.Exceptions.Cast(Of Exception)(), Sub(e) Assert.IsType(Of ID3YearFormatException)(e))
            ' 300 does not fit in the single ID3v1 track byte.
            Assert.Throws(Of ID3v1TrackNumFormatException)(Sub() tags.ID3v1Tag.SetTrackNum("300"))
        End Using
    End Sub

    <Fact>
    Public Sub ID3v1TrackNumbersAbove127ReadBack()
        Using file As New Mp3File(Frames(2), ID3v1Tag("T"))
            Dim tags As UltraID3 = ReadTags(file)
            ' 200 is above 127, so reading back 200 shows the track byte is treated as unsigned.
            tags.TrackNum = 200
            tags.Write()
            Assert.Equal(CShort(200), ReadTags(file).TrackNum)
        End Using
    End Sub

    <Fact>
    Public Sub ID3v1CommentOf29CharactersReadsBackAsWritten()
        Using file As New Mp3File(Frames(2), ID3v1Tag("T"))
            Dim tags As UltraID3 = ReadTags(file)
            ' With no track number the comment may take 30 characters; the 29th lands in the byte
            ' ID3v1.1 keeps zero before the track, so the reader must keep it as text.
            tags.Comments = New String("c"c, 29)
            tags.Write()
            Assert.Equal(New String("c"c, 29), ReadTags(file).Comments)
        End Using
    End Sub

    <Fact>
    Public Sub ID3v1SettersStoreTheTrimmedText()
        Using file As New Mp3File(Frames(2), ID3v1Tag("T"))
            Dim tags As UltraID3 = ReadTags(file)
            ' The 32-character value fits once its leading spaces are trimmed, leaving 30, so no
            ' title-length exception is raised.
            tags.Title = "  " & New String("t"c, 30)
            tags.Write()
            ' 962 bytes are two frames plus the 128-byte ID3v1 tag, so no ID3v2 tag was added.
            Assert.Equal(2 * 417 + 128, file.Bytes().Length)
            Assert.Equal(New String("t"c, 30), ReadTags(file).Title)
        End Using
    End Sub

    <Fact>
    Public Sub OneUnexpectedErrorIsRethrownAsItself()
        Using file As New Mp3File(Frames(2), ID3v1Tag("T"))
            Dim tags As UltraID3 = ReadTags(file)
            ' With only the ID3v1 tag present, the single failure from -1 is thrown as
            ' ID3UnexpectedException itself, not wrapped in a MultiExceptionException.
            Assert.Throws(Of ID3UnexpectedException)(Sub() tags.TrackNum = -1S)
        End Using
    End Sub

    <Fact>
    Public Sub TagGrowingPastItsPaddingMovesTheAudioIntact()
        ' The original tag is 10 header bytes, a 16-byte TIT2 frame and 64 bytes of padding, so 80
        ' bytes of room after the header.
        Using file As New Mp3File(ID3v23Tag(TextFrame23("TIT2", "Short")), Frames(3), ID3v1Tag("T"))
            Dim tags As UltraID3 = ReadTags(file)
            ' The new TIT2 frame takes 10 header bytes, an encoding byte and 500 characters, 511
            ' bytes in all, more than the 80 available, so the audio has to move.
            tags.ID3v2Tag.Title = New String("t"c, 500)
            tags.Write()
            Dim bytes As Byte() = file.Bytes()
            Assert.True(EndsWith(bytes, Join(Frames(3), ID3v1Tag("T"))))
            Dim reread As UltraID3 = ReadTags(file)
            Assert.Equal(500, reread.Title.Length)
            ' The audio now starts right after the rewritten tag, that is, after everything before
            ' the three frames and the 128-byte ID3v1 tag.
            Assert.Equal(bytes.Length - 3 * 417 - 128, reread.FirstMPEGFrameInfo.FirstAudioFrameIndex)
            ' The rewritten tag is 10 header bytes, the 511-byte frame and exactly
            ' MaxPaddingSizeBytes of padding.
            Assert.Equal(tags.ID3v2Tag.MaxPaddingSizeBytes, bytes.Length - 3 * 417 - 128 - 10 - 511)
        End Using
    End Sub

    <Fact>
    Public Sub ClearThenWriteLeavesOnlyTheAudio()
        Using file As New Mp3File(ID3v23Tag(TextFrame23("TIT2", "Gone")), Frames(3), ID3v1Tag("Gone"))
            Dim tags As UltraID3 = ReadTags(file)
            ' Clear removes both tags, so the written file holds exactly the three audio frames.
            tags.Clear()
            tags.Write()
            Assert.Equal(Frames(3), file.Bytes())
        End Using
    End Sub

    <Fact>
    Public Sub ID3v22TagTakesANewGenre()
        Using file As New Mp3File(ID3v22Tag(TextFrame22("TT2", "Title")), Frames(2))
            Dim tags As UltraID3 = ReadTags(file)
            ' The ID3v2.2 tag had no genre frame, so setting Genre must add one in v2.2 form, and
            ' the write keeps the tag at version 2.2 along with the remix flag and the title.
            tags.Genre = "Rock"
            tags.ID3v2Tag.IsRemix = True
            tags.Write()
            Dim reread As UltraID3 = ReadTags(file)
            Assert.Equal(ID3v2TagVersions.ID3v22, reread.ID3v2Tag.Version)
            Assert.Equal("Rock", reread.Genre)
            Assert.True(reread.ID3v2Tag.IsRemix)
            Assert.Equal("Title", reread.Title)
        End Using
    End Sub

End Class
