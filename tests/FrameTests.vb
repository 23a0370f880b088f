Imports System.Drawing
Imports HundredMilesSoftware.UltraID3Lib
Imports Xunit

Public Class FrameTests

    ''' <summary>
    ''' Takes the first frame of the given type and casts it to T. The cast throws if the frame read
    ''' back is of a different class, so each use also checks which class the reader built.
    ''' </summary>
    Private Shared Function FirstFrame(Of T As ID3v2Frame)(ByVal tags As UltraID3, ByVal frameType As ID3v2FrameTypes) As T
        Return CType(tags.ID3v2Tag.Frames.GetFrames(frameType)(0), T)
    End Function

    <Fact>
    Public Sub FramesOfEachFamilyAndAPictureSurviveWriteAndRead()
        ' The file starts with audio only, so every frame below is created by this code rather
        ' than read.
        Using file As New Mp3File(Frames(2))
            Dim tags As UltraID3 = ReadTags(file)
            Dim frames As ID3FrameCollection = tags.ID3v2Tag.Frames
            ' This must be set before the Add on the next line, because the frame that Add creates
            ' takes its encoding from it. ISO-8859-1 could not hold the check mark.
            frames.AddNewFrameTextEncodingType = TextEncodingTypes.Unicode
            ' Add with a frame type builds the frame itself and returns it, so the cast reaches
            ' its Title.
            CType(frames.Add(ID3v2FrameTypes.ID3v23Title), ID3v23TitleFrame).Title = "Tïtle ✓"
            frames.Add(New ID3v23CommentsFrame("A comment", "about"))
            Dim userText As New ID3v23UserDefinedTextFrame("user text") With {.Description = "label"}
            frames.Add(userText)
            frames.Add(New ID3v23UserDefinedWebAddressFrame("http://example.org/", "home"))
            frames.Add(New ID3v23OfficialArtistWebAddressFrame("http://artist.example.org/"))
            frames.Add(New ID3v23PartOfSetFrame(1, 2))
            frames.Add(New ID3v23TrackNumFrame(3, 9))
            frames.Add(New ID3v23PlayCounterFrame(12))
            frames.Add(New ID3v23BeatsPerMinuteFrame(120))
            frames.Add(New ID3v23PopularimeterFrame(196, 42, "me@example.org"))
            frames.Add(New ID3v23PrivateFrame("owner", New Byte() {9, 8, 7}))
            frames.Add(New ID3v23UniqueFileIDFrame("http://ids", New Byte() {1, 2, 3}))
            frames.Add(New ID3v23UnsynchedLyricsFrame("words"))
            Dim synced As New ID3v23SynchronizedLyricsFrame() With {.Description = "synced"}
            synced.SynchronizedLyrics.Add("first", 1000)
            synced.SynchronizedLyrics.Add("second", 2000)
            frames.Add(synced)
            frames.Add(New ID3v23InvolvedPeopleListFrame("Ann", "producer"))
            frames.Add(New ID3v23ComposersFrame("Bach"))
            frames.Add(New ID3v23GeneralEncapsulatedObjectFrame("application/x-test", "a.bin", "object", New Byte() {5, 6}))
            ' Only some fields of the volume and reverb frames are set; the rest keep their
            ' defaults and must still write and read back.
            frames.Add(New ID3v23RelativeVolumeAdjustmentFrame() With {.RightChannelRelativeVolumeChange = 300, .LeftChannelPeakVolume = 1000})
            frames.Add(New ID3v23ReverbFrame() With {.ReverbLeftMS = 400, .PremixRightToLeft = 3})
            ' The span is one day, two hours and five minutes; its text form later shows 26:05,
            ' counting the day as 24 hours.
            frames.Add(New ID3v23DurationHoursMinutesFrame(New TimeSpan(1, 2, 5, 0)))
            ' Two distinct pixels at opposite corners let the reread picture be checked for
            ' orientation as well as size.
            Dim image As New Bitmap(3, 2)
            image.SetPixel(0, 0, Color.Red) : image.SetPixel(2, 1, Color.Blue)
            frames.Add(New ID3v23PictureFrame(image, PictureTypes.CoverFront, "cover", TextEncodingTypes.ISO88591))
            ' Write stores the tag in the file, and the reread below parses it from scratch.
            tags.Write()

            Dim reread As UltraID3 = ReadTags(file)
            ' Read problems are collected rather than thrown, so an empty list means each frame
            ' parsed.
            Assert.Empty(reread.GetExceptions())
            Assert.Equal("Tïtle ✓", reread.Title)
            Assert.Equal("A comment", reread.ID3v2Tag.Frames.GetComments("about"))
            Dim userTextBack = FirstFrame(Of ID3v23UserDefinedTextFrame)(reread, ID3v2FrameTypes.ID3v23UserDefinedText)
            Assert.Equal({"label", "user text"}, {userTextBack.Description, userTextBack.UserDefinedText})
            Assert.Equal("http://example.org/", FirstFrame(Of ID3v2UserDefinedWebAddressFrame)(reread, ID3v2FrameTypes.ID3v23UserDefinedWebAddress).WebAddress)
            Assert.Equal("http://artist.example.org/", FirstFrame(Of ID3v2WebAddressFrame)(reread, ID3v2FrameTypes.ID3v23OfficialArtistWebAddress).WebAddress)
            Assert.Equal(CByte(2), FirstFrame(Of ID3v2PartOfSetFrame)(reread, ID3v2FrameTypes.ID3v23PartOfSet).PartCount)
            ' The 3/9 track frame fills both nullable values.
            Assert.Equal({3S, 9S}, {reread.TrackNum.Value, reread.TrackCount.Value})
            Assert.Equal(12, FirstFrame(Of ID3v23PlayCounterFrame)(reread, ID3v2FrameTypes.ID3v23PlayCounter).Counter)
            Assert.Equal(120L, FirstFrame(Of ID3v2BeatsPerMinuteFrame)(reread, ID3v2FrameTypes.ID3v23BeatsPerMinute).BeatsPerMinute)
            Dim popularity = FirstFrame(Of ID3v23PopularimeterFrame)(reread, ID3v2FrameTypes.ID3v23Popularimeter)
            ' Rating and counter are compared as text, which works whatever numeric types the
            ' properties use.
            Assert.Equal({"196", "42", "me@example.org"}, {popularity.Rating.ToString(), popularity.Counter.ToString(), popularity.EMailAddress})
            Assert.Equal(New Byte() {9, 8, 7}, FirstFrame(Of ID3v23PrivateFrame)(reread, ID3v2FrameTypes.ID3v23Private).PrivateData)
            Assert.Equal(New Byte() {1, 2, 3}, FirstFrame(Of ID3v2UniqueFileIDFrame)(reread, ID3v2FrameTypes.ID3v23UniqueFileID).Identifier)
            Assert.Equal("words", FirstFrame(Of ID3v2UnsynchedLyricsFrame)(reread, ID3v2FrameTypes.ID3v23UnsyncedLyrics).UnsynchedLyrics)
            Dim syncedBack = FirstFrame(Of ID3v23SynchronizedLyricsFrame)(reread, ID3v2FrameTypes.ID3v23SynchronizedLyrics)
            ' Entry 1 is the second lyric added, at 2000 ms, so both the order and the time stamps
            ' survive.
            Assert.Equal({"synced", "second", "2000"}, {syncedBack.Description, syncedBack.SynchronizedLyrics(1).Lyric, syncedBack.SynchronizedLyrics(1).Position.ToString()})
            Dim person As InvolvedPerson = FirstFrame(Of ID3v23InvolvedPeopleListFrame)(reread, ID3v2FrameTypes.ID3v23InvolvedPeopleList).InvolvedPersonList(0)
            Assert.Equal({"Ann", "producer"}, {person.PersonName, person.InvolvementType})
            Assert.Equal("Bach", FirstFrame(Of ID3v2ComposersFrame)(reread, ID3v2FrameTypes.ID3v23Composers).Composers.ToString())
            Dim encapsulated = FirstFrame(Of ID3v23GeneralEncapsulatedObjectFrame)(reread, ID3v2FrameTypes.ID3v23GeneralEncapsulatedObject)
            Assert.Equal({"application/x-test", "a.bin", "object"}, {encapsulated.MIMEType, encapsulated.FileName, encapsulated.Description})
            Assert.Equal(New Byte() {5, 6}, encapsulated.EncapsulatedObject)
            Dim volume = FirstFrame(Of ID3v23RelativeVolumeAdjustmentFrame)(reread, ID3v2FrameTypes.ID3v23RelativeVolumeAdjustment)
            Assert.Equal({300S, 1000S}, {volume.RightChannelRelativeVolumeChange, volume.LeftChannelPeakVolume})
            Dim reverb = FirstFrame(Of ID3v23ReverbFrame)(reread, ID3v2FrameTypes.ID3v23Reverb)
            Assert.Equal({400, 3}, {CInt(reverb.ReverbLeftMS), CInt(reverb.PremixRightToLeft)})
            Dim duration = FirstFrame(Of ID3v2DurationHoursMinutesFrame)(reread, ID3v2FrameTypes.ID3v23DurationHoursMinutes)
            Assert.Equal(New TimeSpan(1, 2, 5, 0), duration.Duration)
            ' 1 * 24 + 2 = 26 hours, so the text form carries the whole span as hours and minutes.
            Assert.Contains(": 26:05", duration.ToString())
            Dim picture = FirstFrame(Of ID3v23PictureFrame)(reread, ID3v2FrameTypes.ID3v23Picture)
            ' The picture comes back as BMP, which makes the exact pixel comparisons below
            ' possible.
            Assert.Equal({"cover", "image/bmp"}, {picture.Description, picture.MIMEType})
            Assert.Equal(New Size(3, 2), picture.Picture.Size)
            Assert.Equal(Color.Red.ToArgb(), picture.Picture.GetPixel(0, 0).ToArgb())
            Assert.Equal(Color.Blue.ToArgb(), picture.Picture.GetPixel(2, 1).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub FramesWithoutTheirOptionalPartsSurviveAWrite()
        ' The POPM body is the address and its zero terminator, then rating 196 and no play
        ' counter bytes.
        Dim rating As Byte() = Join(Latin1Bytes("me@example.org" & ChrW(0)), New Byte() {196})
        ' The WXXX body is encoding 0, an empty description ended by one zero byte, then the
        ' address.
        Dim address As Byte() = Join(New Byte() {0, 0}, Latin1Bytes("http://example.org/"))
        ' The RVAD body is flags 0 and 8 bits per value, followed by four one-byte values.
        Dim eightBitVolume As Byte() = {0, 8, 1, 2, 3, 4}
        Using file As New Mp3File(ID3v23Tag(Frame23("POPM", rating), Frame23("WXXX", address), Frame23("RVAD", eightBitVolume)), Frames(2))
            Dim tags As UltraID3 = ReadTags(file)
            ' The 8-bit volume format is reported as unsupported, yet the frame is still present
            ' and can be edited below.
            Assert.IsType(Of ID3v2UnsupportedRelativeVolumeAdjustmentFormatException)(Assert.Single(tags.GetExceptions()))
            FirstFrame(Of ID3v23RelativeVolumeAdjustmentFrame)(tags, ID3v2FrameTypes.ID3v23RelativeVolumeAdjustment).RightChannelRelativeVolumeChange = 5
            ' A CD identifier frame with no data is added to check that an empty frame writes.
            tags.ID3v2Tag.Frames.Add(New ID3v23CompactDiscIdentifierFrame())
            tags.Write()

            Dim reread As UltraID3 = ReadTags(file)
            ' No exceptions on reread shows that the edited volume frame was written in a format
            ' the reader accepts.
            Assert.Empty(reread.GetExceptions())
            Dim popularity = FirstFrame(Of ID3v23PopularimeterFrame)(reread, ID3v2FrameTypes.ID3v23Popularimeter)
            Assert.Equal({"me@example.org", "196"}, {popularity.EMailAddress, popularity.Rating.ToString()})
            ' The counter stays null because the frame had no counter bytes, and the write did not
            ' add one.
            Assert.Null(popularity.Counter)
            Assert.Equal("http://example.org/", FirstFrame(Of ID3v2UserDefinedWebAddressFrame)(reread, ID3v2FrameTypes.ID3v23UserDefinedWebAddress).WebAddress)
            Assert.Equal(5S, FirstFrame(Of ID3v23RelativeVolumeAdjustmentFrame)(reread, ID3v2FrameTypes.ID3v23RelativeVolumeAdjustment).RightChannelRelativeVolumeChange)
        End Using
    End Sub

    <Fact>
    Public Sub UnicodeTextIsWrittenWithItsByteOrderMarkAndReadBack()
        Using file As New Mp3File(Frames(2))
            Dim tags As UltraID3 = ReadTags(file)
            Dim frames As ID3FrameCollection = tags.ID3v2Tag.Frames
            ' Each frame here gets Unicode encoding by one of two routes: a constructor argument
            ' or TextEncodingType set afterwards.
            frames.Add(New ID3v23CommentsFrame(TextEncodingTypes.Unicode) With {.Comments = "Ça va", .Description = "ünï"})
            frames.Add(New ID3v23UserDefinedWebAddressFrame("http://example.org/é", "sïte") With {.TextEncodingType = TextEncodingTypes.Unicode})
            frames.Add(New ID3v23GeneralEncapsulatedObjectFrame("text/plain", "fïle.txt", "öbject", New Byte() {1}) With {.TextEncodingType = TextEncodingTypes.Unicode})
            Dim people As New ID3v23InvolvedPeopleListFrame("Zoë", "mïx") With {.TextEncodingType = TextEncodingTypes.Unicode}
            frames.Add(people)
            Dim synced As New ID3v23SynchronizedLyricsFrame(TextEncodingTypes.Unicode) With {.Description = "dé"}
            synced.SynchronizedLyrics.Add("ly", 5)
            frames.Add(synced)
            tags.Write()

            Dim bytes As Byte() = file.Bytes()
            ' The little-endian mark FF FE followed by the UTF-16LE text is the exact run of bytes
            ' the comment must be written as.
            Dim marked As Byte() = Join(New Byte() {&HFF, &HFE}, System.Text.Encoding.Unicode.GetBytes("Ça va"))
            ' Tries each start position in the file for that run of bytes.
            Assert.Contains(Enumerable.Range(0, bytes.Length - marked.Length), Function(i) bytes.Skip(i).Take(marked.Length).SequenceEqual(marked))
            Dim reread As UltraID3 = ReadTags(file)
            Assert.Empty(reread.GetExceptions())
            Assert.Equal("Ça va", reread.ID3v2Tag.Frames.GetComments("ünï"))
            Dim address = FirstFrame(Of ID3v2UserDefinedWebAddressFrame)(reread, ID3v2FrameTypes.ID3v23UserDefinedWebAddress)
            Assert.Equal({"sïte", "http://example.org/é"}, {address.Description, address.WebAddress})
            Dim encapsulated = FirstFrame(Of ID3v23GeneralEncapsulatedObjectFrame)(reread, ID3v2FrameTypes.ID3v23GeneralEncapsulatedObject)
            Assert.Equal({"text/plain", "fïle.txt", "öbject"}, {encapsulated.MIMEType, encapsulated.FileName, encapsulated.Description})
            Assert.Equal("Zoë", FirstFrame(Of ID3v23InvolvedPeopleListFrame)(reread, ID3v2FrameTypes.ID3v23InvolvedPeopleList).InvolvedPersonList(0).PersonName)
            Dim syncedBack = FirstFrame(Of ID3v23SynchronizedLyricsFrame)(reread, ID3v2FrameTypes.ID3v23SynchronizedLyrics)
            Assert.Equal({"dé", "ly"}, {syncedBack.Description, syncedBack.SynchronizedLyrics(0).Lyric})
        End Using
    End Sub

    <Fact>
    Public Sub TextWithAMissingOrUnknownByteOrderMarkOrEncodingIsRecorded()
        ' Encoding 1 with no byte order mark at all.
        Dim noMark As Byte() = Join(New Byte() {1}, System.Text.Encoding.Unicode.GetBytes("Title"))
        ' Encoding 1 with the big-endian mark FE FF.
        Dim bigEndian As Byte() = Join(New Byte() {1, &HFE, &HFF}, System.Text.Encoding.BigEndianUnicode.GetBytes("Album"))
        ' Encoding byte 7, a value outside the defined encodings.
        Dim badEncoding As Byte() = Join(New Byte() {7}, Latin1Bytes("Artist"))
        Using file As New Mp3File(ID3v23Tag(Frame23("TIT2", noMark), Frame23("TALB", bigEndian), Frame23("TPE1", badEncoding)), Frames(2))
            Dim tags As UltraID3 = ReadTags(file)
            Dim problems As ID3MetaDataException() = tags.GetExceptions()
            ' One exception is recorded per bad frame, in the order the frames appear in the tag.
            Assert.Equal({GetType(ID3v2InvalidUnicodeByteOrderException), GetType(ID3v2UnsupportedUnicodeByteOrderException), GetType(ID3v2InvalidTextEncodingException)}, problems.Select(Function(p) p.GetType()))
            ' The two frames with byte order problems yield empty text, while the unknown encoding
            ' byte still leaves the Latin-1 text readable.
            Assert.Equal({"", "", "Artist"}, {tags.Title, tags.Album, tags.Artist})
        End Using
    End Sub

    <Fact>
    Public Sub GenreReferencesAreLookedUpAndABadOneIsRecorded()
        ' (17)(31) holds two ID3v1 genre references by number; 17.5 is neither a reference nor a
        ' whole number.
        Using references As New Mp3File(ID3v23Tag(TextFrame23("TCON", "(17)(31)")), Frames(2)), decimalNumber As New Mp3File(ID3v23Tag(TextFrame23("TCON", "17.5")), Frames(2))
            ' Each referenced number is looked up in the ID3v1 genre list, and the names are
            ' joined with a comma and a space.
            Assert.Equal("Rock, Trance", ReadTags(references).Genre)
            Dim tags As UltraID3 = ReadTags(decimalNumber)
            Assert.IsType(Of ID3InvalidGenreException)(Assert.Single(tags.GetExceptions()))
            ' A genre that fails to parse is recorded and reads back as empty.
            Assert.Equal("", tags.Genre)
        End Using
    End Sub

    <Fact>
    Public Sub PeopleAndLyricsAreRemovedByTheirTextAndAddsNameTheirSortedRow()
        ' The people list starts with Zoe and the lyrics list with one entry at 2000 ms.
        Dim people As InvolvedPersonCollection = New ID3v23InvolvedPeopleListFrame("Zoe", "mix").InvolvedPersonList
        Dim lyrics As SynchronizedLyricCollection = New ID3v23SynchronizedLyricsFrame().SynchronizedLyrics
        lyrics.Add("later", 2000)
        Dim changes As New List(Of ComponentModel.ListChangedEventArgs)
        AddHandler people.ListChanged, Sub(sender, e) changes.Add(e)
        AddHandler lyrics.ListChanged, Sub(sender, e) changes.Add(e)
        people.Add("Ann", "producer")
        lyrics.Add("sooner", 1000)
        ' Ann sorts before Zoe and 1000 ms before 2000 ms, so each add reports row 0. The
        ' collections keep sorted order, and the event names the row the item landed in.
        Assert.Equal({0, 0}, changes.Select(Function(e) e.NewIndex))
        ' Row 1 is now Zoe, since Ann sorted in front of it; replacing it through IList raises
        ' ItemChanged.
        CType(people, IList)(1) = New ID3v23InvolvedPeopleListFrame("Bob", "bass").InvolvedPersonList(0)
        Assert.Equal(ComponentModel.ListChangedType.ItemChanged, changes.Last().ListChangedType)
        ' Removal is by the person's name or the lyric text, not by index or object.
        people.Remove("Ann")
        lyrics.Remove("later")
        Assert.Equal({"Bob", "sooner"}, {people(0).PersonName, lyrics(0).Lyric})
        Assert.Equal({1, 1}, {people.Count, lyrics.Count})
        ' Neither collection lets a bound list create blank rows.
        Assert.False(CType(people, ComponentModel.IBindingList).AllowNew OrElse CType(lyrics, ComponentModel.IBindingList).AllowNew)
    End Sub

    <Fact>
    Public Sub UniqueFileIDTakesAtMost64Bytes()
        ' 64 bytes is the largest identifier accepted.
        Dim frame As New ID3v23UniqueFileIDFrame("owner", New Byte(63) {})
        ' New Byte(64) is 65 bytes, one over the limit.
        Assert.Throws(Of ID3v2UniqueFileIDTooLongException)(Sub() frame.Identifier = New Byte(64) {})
        ' The failed set leaves the earlier 64-byte identifier in place.
        Assert.Equal(64, frame.Identifier.Length)
        ' The same 65-byte identifier read from a file is recorded as a read problem instead of
        ' thrown.
        Using file As New Mp3File(ID3v23Tag(Frame23("UFID", Join(Latin1Bytes("owner" & ChrW(0)), New Byte(64) {}))), Frames(2))
            Assert.IsType(Of ID3v2UniqueFileIDTooLongException)(Assert.Single(ReadTags(file).GetExceptions()))
        End Using
    End Sub

    <Fact>
    Public Sub ARepeatedComposerIsRefused()
        Dim frame As New ID3v23ComposersFrame("Bach")
        frame.Composers.Add("Handel")
        ' Adding a name already present throws and leaves the list as it was.
        Assert.Throws(Of ID3v2ComposerAlreadyExistsException)(Sub() frame.Composers.Add("Bach"))
        ' Names are joined with a slash.
        Assert.Equal("Bach/Handel", frame.Composers.ToString())
        Using file As New Mp3File(ID3v23Tag(TextFrame23("TCOM", "Bach/Handel/Bach")), Frames(2))
            Dim tags As UltraID3 = ReadTags(file)
            ' Reading a repeated name records one problem and keeps only the first two names.
            Assert.IsType(Of ID3v2ComposerAlreadyExistsException)(Assert.Single(tags.GetExceptions()))
            Assert.Equal(2, FirstFrame(Of ID3v2ComposersFrame)(tags, ID3v2FrameTypes.ID3v23Composers).Composers.Count)
        End Using
    End Sub

    <Fact>
    Public Sub AddRefusesAFrameOfTheOtherTagVersion()
        Using file As New Mp3File(Frames(2))
            Dim frames As ID3FrameCollection = ReadTags(file).ID3v2Tag.Frames
            ' A new tag here accepts ID3v2.3 frames, so the v2.2 frame is refused and not added,
            ' as the count of 1 confirms.
            Assert.Throws(Of InconsistantVersionException)(Sub() frames.Add(New ID3v22TitleFrame(TextEncodingTypes.ISO88591)))
            frames.Add(New ID3v23TitleFrame("fits"))
            Assert.Equal(1, frames.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ReadsTheID3v23FramesThatTheSharedBasesDecode()
        ' The USLT body is encoding 0, language eng and an empty descriptor ended by a zero byte,
        ' then the text.
        Dim lyrics As Byte() = Join(New Byte() {0}, Latin1Bytes("eng" & ChrW(0) & "the words"))
        ' TDAT holds day then month, so 0512 gives day 5 and month 12. TIME holds hours and
        ' minutes, and TRCK holds number and count.
        Using file As New Mp3File(ID3v23Tag(TextFrame23("TIT3", "Sub"), TextFrame23("TRCK", "2/5"), TextFrame23("TSIZ", "1234"), TextFrame23("TDAT", "0512"), TextFrame23("TIME", "1:30"), Frame23("USLT", lyrics), Frame23("UFID", Join(Latin1Bytes("id" & ChrW(0)), New Byte() {7}))), Frames(2))
            Dim tags As UltraID3 = ReadTags(file)
            Assert.Empty(tags.GetExceptions())
            Assert.Equal("Sub", FirstFrame(Of ID3v2SubtitleFrame)(tags, ID3v2FrameTypes.ID3v23Subtitle).Subtitle)
            Assert.Equal({2S, 5S}, {tags.TrackNum.Value, tags.TrackCount.Value})
            Assert.Equal(1234L, FirstFrame(Of ID3v2SizeBytesFrame)(tags, ID3v2FrameTypes.ID3v23SizeBytes).SizeBytes)
            Dim dayMonth = FirstFrame(Of ID3v2RecordingDayMonthFrame)(tags, ID3v2FrameTypes.ID3v23RecordingDayMonth)
            Assert.Equal({CByte(5), CByte(12)}, {dayMonth.Day.Value, dayMonth.Month.Value})
            Assert.Equal(New TimeSpan(1, 30, 0), FirstFrame(Of ID3v2DurationHoursMinutesFrame)(tags, ID3v2FrameTypes.ID3v23DurationHoursMinutes).Duration)
            Assert.Equal("the words", FirstFrame(Of ID3v2UnsynchedLyricsFrame)(tags, ID3v2FrameTypes.ID3v23UnsyncedLyrics).UnsynchedLyrics)
            Assert.Equal("id", FirstFrame(Of ID3v2UniqueFileIDFrame)(tags, ID3v2FrameTypes.ID3v23UniqueFileID).OwnerIdentifier)
        End Using
    End Sub

    <Fact>
    Public Sub UndecodedFramesAreWrittenBackByteForByte()
        ' These frame bodies are not decoded, so the check is that the writer copies them
        ' unchanged.
        Dim timing As Byte() = Frame23("ETCO", New Byte() {2, 1, 0, 0, 0, 9})
        Dim reverb As Byte() = Frame22("REV", New Byte() {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12})
        Using v23 As New Mp3File(ID3v23Tag(timing), Frames(2)), v22 As New Mp3File(ID3v22Tag(reverb), Frames(2))
            For Each file As Mp3File In {v23, v22}
                Dim tags As UltraID3 = ReadTags(file)
                tags.ID3v2Tag.Title = "added"
                tags.Write()
            Next
            ' After the 10-byte tag header, the undecoded frame must come first and match its
            ' original bytes exactly.
            Assert.Equal(timing, v23.Bytes().Skip(10).Take(timing.Length))
            Assert.Equal(reverb, v22.Bytes().Skip(10).Take(reverb.Length))
            ' The title set through ID3v2Tag is also what UltraID3 reports for a v2.2 tag.
            Assert.Equal("added", ReadTags(v22).Title)
        End Using
    End Sub

    <Fact>
    Public Sub CommonTypeLookupsFindLyricsFileIDsAndWebAddressesOfBothVersions()
        Dim lyrics As Byte() = Join(New Byte() {0}, Latin1Bytes("eng" & ChrW(0) & "words"))
        Dim fileID As Byte() = Join(Latin1Bytes("id" & ChrW(0)), New Byte() {7})
        Dim userAddress As Byte() = Join(New Byte() {0}, Latin1Bytes("home" & ChrW(0) & "http://example.org/"))
        ' The same contents are written once as v2.3 frames and once as v2.2 frames, so the common
        ' lookups below must map to either version's frame IDs.
        Using v23 As New Mp3File(ID3v23Tag(Frame23("USLT", lyrics), Frame23("UFID", fileID), Frame23("WOAS", Latin1Bytes("http://source/")), TextFrame23("TOPE", "First")), Frames(2)),
              v22 As New Mp3File(ID3v22Tag(TextFrame22("TP1", "Artist"), Frame22("ULT", lyrics), Frame22("UFI", fileID), Frame22("WAS", Latin1Bytes("http://source/")), Frame22("WXX", userAddress), TextFrame22("TOA", "First"),
                                           Frame22("WCM", Latin1Bytes("http://shop/")), Frame22("WCP", Latin1Bytes("http://legal/")), Frame22("WPB", Latin1Bytes("http://label/"))), Frames(2))
            For Each file As Mp3File In {v23, v22}
                Dim frames As ID3FrameCollection = ReadTags(file).ID3v2Tag.Frames
                ' Multiple-instance types return a collection, while the single-instance types
                ' below return one frame.
                Assert.Equal(1, frames.GetFrames(CommonMultipleInstanceID3v2FrameTypes.UnsyncedLyrics).Count)
                Assert.Equal(1, frames.GetFrames(CommonMultipleInstanceID3v2FrameTypes.UniqueFileID).Count)
                Assert.Equal("http://source/", CType(frames.GetFrame(CommonSingleInstanceID3v2FrameTypes.OfficialAudioSourceWebAddress), ID3v2WebAddressFrame).WebAddress)
                Assert.Equal("First", CType(frames.GetFrame(CommonSingleInstanceID3v2FrameTypes.OriginalArtist), ID3v2OriginalArtistFrame).OriginalArtist)
            Next
            Dim v22Frames As ID3FrameCollection = ReadTags(v22).ID3v2Tag.Frames
            ' Each of the three v2.2-only web address frames is found once by its own type.
            Assert.Equal({1, 1, 1}, {ID3v2FrameTypes.ID3v22CommercialInformationWebAddress, ID3v2FrameTypes.ID3v22CopyrightInformationWebAddress, ID3v2FrameTypes.ID3v22PublisherWebAddress}.Select(Function(type) v22Frames.GetFrames(type).Count))
            v22Frames.Remove(CommonID3v2FrameTypes.Artist)
            ' The v2.2 tag held nine frames, and removing the artist by its common type leaves
            ' eight.
            Assert.Equal(8, v22Frames.Count)
        End Using
    End Sub

    <Fact>
    Public Sub OriginalYearIsParsedFromTheFrameTextAndABadOneIsRecorded()
        ' The files hold two well-formed years, one per tag version, and one year with a letter in
        ' it.
        Using v23 As New Mp3File(ID3v23Tag(TextFrame23("TORY", "1977")), Frames(2)), v22 As New Mp3File(ID3v22Tag(TextFrame22("TOR", "1970")), Frames(2)), bad As New Mp3File(ID3v23Tag(TextFrame23("TORY", "19x7")), Frames(2))
            Assert.Equal(1977S, FirstFrame(Of ID3v2OriginalYearFrame)(ReadTags(v23), ID3v2FrameTypes.ID3v23OriginalYear).OriginalYear)
            Assert.Equal(1970S, FirstFrame(Of ID3v2OriginalYearFrame)(ReadTags(v22), ID3v2FrameTypes.ID3v22OriginalYear).OriginalYear)
            ' The constructor also parses the year from the text.
            Assert.Equal(1984S, New ID3v23OriginalYearFrame("1984").OriginalYear)
            Dim badTags As UltraID3 = ReadTags(bad)
            ' The exception message quotes the bad text in parentheses.
            Assert.Contains("('19x7')", Assert.IsType(Of ID3v2OriginalYearFormatException)(Assert.Single(badTags.GetExceptions())).Message)
            ' A year that fails to parse leaves the value null while the frame itself is kept.
            Assert.Null(FirstFrame(Of ID3v2OriginalYearFrame)(badTags, ID3v2FrameTypes.ID3v23OriginalYear).OriginalYear)
        End Using
    End Sub

    <Fact>
    Public Sub GenreInfosListTheID3v1GenresByNumber()
        Dim genres As GenreInfoCollection = New UltraID3().GenreInfos
        ' Entries are indexed by ID3v1 genre number, which is why 17 gave Rock in the genre test.
        Assert.Equal({"Blues", "Rock", "Synthpop"}, {genres(0), genres(17), genres(147)})
        ' 148 entries, numbered 0 to 147.
        Assert.Equal(148, genres.Count)
    End Sub

End Class
