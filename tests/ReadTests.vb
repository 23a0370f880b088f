Imports HundredMilesSoftware.UltraID3Lib
Imports Xunit

Public Class ReadTests

    <Fact>
    Public Sub ReadsTagsAndAudioInfo()
        Using file As New Mp3File(Mp3Bytes.ID3v23Tag(Mp3Bytes.TextFrame23("TPE1", "Artist")), Mp3Bytes.Frames(3), Mp3Bytes.ID3v1Tag("V1 Title"))
            Dim tags As New UltraID3()
            tags.Read(file.Path)
            Assert.Equal("Artist", tags.Artist)
            Assert.Equal("V1 Title", tags.Title)
            Assert.Equal(128, tags.FirstMPEGFrameInfo.Bitrate)
        End Using
    End Sub

End Class
