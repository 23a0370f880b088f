Imports HundredMilesSoftware.UltraID3Lib
Imports Xunit

Public Class AudioTests

    <Fact>
    Public Sub TrackInfoWalksEveryFrameOfTheAudio()
        ' Tags sit on both sides of the audio, so the walk must skip them both and count only the
        ' ten audio frames.
        Using file As New Mp3File(ID3v23Tag(TextFrame23("TIT2", "T")), Frames(10), ID3v1Tag("T"))
            Dim trackInfo As MPEGTrackInfo = ReadTags(file).GetMPEGTrackInfo()
            Assert.Equal(10L, trackInfo.FrameCount)
            Assert.Equal(128S, trackInfo.AverageBitRate)
            ' Ten MPEG-1 Layer III frames of 1152 samples at 44,100 Hz last 11520 / 44100 =
            ' 0.26122 s, which is expected here as a whole 261 ms.
            Assert.Equal(261.0, trackInfo.Duration.TotalMilliseconds)
        End Using
    End Sub

    <Fact>
    Public Sub ThePaddingBitLengthensTheFrame()
        Using file As New Mp3File(Frames(3, padded:=True), Frames(2))
            Dim tags As UltraID3 = ReadTags(file)
            Assert.True(tags.FirstMPEGFrameInfo.PaddingFlag)
            ' 144 * 128000 / 44100 = 417.96 is cut to 417 bytes, and the padding bit adds one
            ' byte, giving 418.
            Assert.Equal(418, tags.FirstMPEGFrameInfo.GetFrameLength())
            ' Three 418-byte frames followed by two 417-byte ones only count as five if each
            ' frame's own length, padding included, is used to find the next header.
            Assert.Equal(5L, tags.GetMPEGTrackInfo().FrameCount)
        End Using
    End Sub

    <Fact>
    Public Sub MPEG2FramesAreHalfAsLongAsMPEG1Frames()
        ' MPEG-2 Layer III, 64 kbps, 22,050 Hz: 72 * 64000 / 22050 = 208 bytes
        Dim frame(207) As Byte
        frame(0) = &HFF : frame(1) = &HF3 : frame(2) = &H80 : frame(3) = &H44
        ' The same array is passed three times, so three identical frames follow each other.
        Using file As New Mp3File(frame, frame, frame)
            Dim tags As UltraID3 = ReadTags(file)
            Assert.Equal(LevelTypes.MPEG2, tags.FirstMPEGFrameInfo.Level)
            Assert.Equal(208, tags.FirstMPEGFrameInfo.GetFrameLength())
            Assert.Equal(3L, tags.GetMPEGTrackInfo().FrameCount)
        End Using
    End Sub

    ''' <summary>
    ''' An audio frame of the given length whose header bytes 2 and 3 are given; joint stereo.
    ''' </summary>
    Private Shared Function AudioFrame(ByVal header2 As Byte, ByVal header3 As Byte, ByVal length As Integer) As Byte()
        ' Only the first four bytes form the header, and the rest of the frame stays zero.
        Dim frame(length - 1) As Byte
        frame(0) = &HFF : frame(1) = header2 : frame(2) = header3 : frame(3) = &H44
        Return frame
    End Function

    <Fact>
    Public Sub MPEG25FramesUseTheirOwnSampleRates()
        ' MPEG-2.5 Layer III, 32 kbps, 8,000 Hz: 72 * 32000 / 8000 = 288 bytes
        Dim frame As Byte() = AudioFrame(&HE3, &H48, 288)
        Using file As New Mp3File(frame, frame, frame)
            Dim tags As UltraID3 = ReadTags(file)
            Assert.Equal(8000, tags.FirstMPEGFrameInfo.Frequency)
            Assert.Equal(288, tags.FirstMPEGFrameInfo.GetFrameLength())
            ' Three 288-byte frames at 32 kbps give 3 * 288 * 8 / 32 = 216 ms.
            Assert.Equal(216.0, tags.Duration.TotalMilliseconds)
            Assert.Equal(3L, tags.GetMPEGTrackInfo().FrameCount)
        End Using
    End Sub

    <Fact>
    Public Sub LayerIIFrameLengthUsesTheFactor144()
        ' MPEG-1 Layer II, 128 kbps, 44,100 Hz: 417 bytes, 418 padded
        Using file As New Mp3File(AudioFrame(&HFD, &H82, 418), AudioFrame(&HFD, &H80, 417), AudioFrame(&HFD, &H80, 417))
            Dim tags As UltraID3 = ReadTags(file)
            Assert.Equal(418, tags.FirstMPEGFrameInfo.GetFrameLength())
            Assert.Equal(3L, tags.GetMPEGTrackInfo().FrameCount)
        End Using
    End Sub

    <Fact>
    Public Sub LayerIPaddingIsOneFourByteSlot()
        ' MPEG-1 Layer I, 256 kbps, 44,100 Hz: 12 * 256000 / 44100 = 69 slots, 276 bytes, 280 padded
        Using file As New Mp3File(AudioFrame(&HFF, &H82, 280), AudioFrame(&HFF, &H80, 276), AudioFrame(&HFF, &H82, 280))
            Dim tags As UltraID3 = ReadTags(file)
            Assert.Equal(280, tags.FirstMPEGFrameInfo.GetFrameLength())
            Assert.Equal(3L, tags.GetMPEGTrackInfo().FrameCount)
        End Using
    End Sub

    <Fact>
    Public Sub ADamagedFrameGivesItsPositionAndTheFramesBeforeIt()
        Dim audio As Byte() = Frames(5)
        ' Zeroing the first byte of the third frame breaks its sync word, so the walk stops after
        ' two good frames.
        audio(2 * 417) = 0
        Using file As New Mp3File(ID3v23Tag(TextFrame23("TIT2", "T")), audio)
            Dim tags As UltraID3 = ReadTags(file)
            Dim failure = Assert.Throws(Of MPEGTrackInfoException)(Sub() tags.GetMPEGTrackInfo())
            ' The reported position is absolute within the file: the first audio frame's offset
            ' plus the 834 bytes of the two good frames.
            Assert.Equal(tags.FirstMPEGFrameInfo.FirstAudioFrameIndex + 2 * 417, failure.AudioFramePosition)
            Assert.Equal(2L, failure.AudioFrameCount)
            Assert.Equal(128S, failure.PartialAverageBitRate)
        End Using
    End Sub

    <Fact>
    Public Sub TheVBRHeaderFrameCountGivesTheDurationElseTheFirstFrameEstimates()
        Dim audio As Byte() = Frames(4)
        Dim xing As Byte() = Join(Latin1Bytes("Xing"), New Byte() {0, 0, 0, 1, 0, 0, 0, 100})
        ' The Xing tag goes after the 4-byte header and the 32 bytes of MPEG-1 stereo side
        ' information. Its flags value 1 says that only a frame count follows, here 100.
        xing.CopyTo(audio, 4 + 32)
        Using vbr As New Mp3File(audio), cbr As New Mp3File(Frames(4))
            Dim vbrTags As UltraID3 = ReadTags(vbr)
            Assert.Equal(100L, vbrTags.FirstMPEGFrameInfo.VBRInfo.FrameCount)
            ' 100 frames of 1152 samples give 115200000 \ 44100 = 2612 ms, even though the file
            ' holds only four frames.
            Assert.Equal(100 * 1152 * 1000 \ 44100, CInt(Math.Floor(vbrTags.Duration.TotalMilliseconds)))
            Dim cbrTags As UltraID3 = ReadTags(cbr)
            Assert.False(cbrTags.FirstMPEGFrameInfo.VBRInfo.WasFound)
            ' Without a VBR header the duration is bytes over bit rate: 4 * 417 * 8 / 128 =
            ' 104.25, rounded to 104 ms.
            Assert.Equal(Math.Round(4 * 417 * 8 / 128), cbrTags.Duration.TotalMilliseconds)
        End Using
    End Sub

    <Fact>
    Public Sub HeaderFlagsAndEmphasisComeFromTheirBits()
        Dim audio As Byte() = Frames(2)
        audio(3) = &H4D
        Using file As New Mp3File(audio)
            Dim info As MPEGFrameInfo = ReadTags(file).FirstMPEGFrameInfo
            Assert.Equal(EmphasisTypes.Emphasis5015ms, info.Emphasis)
            Assert.True(info.CopyrightFlag)
            Assert.True(info.OriginalFlag)
            Assert.Equal(LevelTypes.MPEG1, info.Level)
        End Using
    End Sub

End Class
