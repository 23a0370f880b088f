''' <summary>
''' Holds the frames of one ID3v2 tag and gives typed ways to create, find, replace and remove them.
''' Frames come in either ready-made, through the version-checked Add, or from the frame-type
''' factory, which builds a frame, appends it and returns it for the caller to fill. Lookups by type
''' build fresh collections that share the same parent tag. Bulk removal first gathers its matches
''' into such a collection, so the main list is not changed while it is being enumerated. Comment
''' helpers choose their frame class from the parent tag's version, and the stored text encoding is
''' applied only to frames the factory builds.
''' </summary>
Public Class ID3FrameCollection
    Inherits CollectionBase

#Region "Class Variables"

    ''' <summary>
    ''' Tag that owns this collection; its Version is what the ready-made Add checks frames against
    ''' and what SetComments dispatches on.
    ''' </summary>
    Dim _parent As ID3v2Tag
    ''' <summary>
    ''' Only the Add(frameType) factory reads it; SetTextEncoding changes frames already in the list
    ''' and leaves this value as it was.
    ''' </summary>
    Dim _frameTextEncodingType As TextEncodingTypes 'This value is used when creating new frames

#End Region

#Region "Constructor"

    ''' <summary>
    ''' The parent is kept as given; the version checks and SetComments read its Version, so they
    ''' need a parent that is not Nothing.
    ''' </summary>
    Public Sub New(ByVal parent As ID3v2Tag)
        _parent = parent
    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property Parent() As ID3v2Tag
        Get
            Return _parent
        End Get
    End Property


#End Region

#Region "Public Methods (General)"

    ''' <summary>
    ''' Accepts a ready-made frame only when its Version equals the parent tag's Version, for
    ''' example a v2.3 frame into a v2.3 tag; any mismatch throws and leaves the list unchanged.
    ''' </summary>
    Public Sub Add(ByVal value As ID3v2Frame)
        If value.Version = _parent.Version Then
            List.Add(value)
        Else
            Throw New InconsistantVersionException(value.Version, _parent.Version)
        End If
    End Sub

    ''' <summary>
    ''' Maps the requested type to its concrete frame class, appends the new frame and returns it so
    ''' the caller can set its fields. Types that take an encoding argument get the current
    ''' AddNewFrameTextEncodingType; the others are built with no arguments.
    ''' </summary>
    Public Function Add(ByVal frameType As ID3v2FrameTypes) As ID3v2Frame

        ' Every case arm either assigns a frame or throws, so Nothing is never appended.
        Dim frame As ID3v2Frame = Nothing

        Select Case frameType
            Case ID3v2FrameTypes.ID3v23Title : frame = New ID3v23TitleFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23Artist : frame = New ID3v23ArtistFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23Album : frame = New ID3v23AlbumFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23Year : frame = New ID3v23YearFrame
            Case ID3v2FrameTypes.ID3v23Genre : frame = New ID3v23GenreFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23TrackNum : frame = New ID3v23TrackNumFrame
            Case ID3v2FrameTypes.ID3v23Comments : frame = New ID3v23CommentsFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23Picture : frame = New ID3v23PictureFrame
            Case ID3v2FrameTypes.ID3v23GeneralEncapsulatedObject : frame = New ID3v23GeneralEncapsulatedObjectFrame
            Case ID3v2FrameTypes.ID3v23InvolvedPeopleList : frame = New ID3v23InvolvedPeopleListFrame
            Case ID3v2FrameTypes.ID3v23CompactDiscIdentifier : frame = New ID3v23CompactDiscIdentifierFrame
            Case ID3v2FrameTypes.ID3v23Private : frame = New ID3v23PrivateFrame
            Case ID3v2FrameTypes.ID3v23PlayCounter : frame = New ID3v23PlayCounterFrame
            Case ID3v2FrameTypes.ID3v23Popularimeter : frame = New ID3v23PopularimeterFrame
            Case ID3v2FrameTypes.ID3v23BeatsPerMinute : frame = New ID3v23BeatsPerMinuteFrame
            Case ID3v2FrameTypes.ID3v23Composers : frame = New ID3v23ComposersFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23CopyrightMessage : frame = New ID3v23CopyrightMessageFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23RecordingDayMonth : frame = New ID3v23RecordingDayMonthFrame
            Case ID3v2FrameTypes.ID3v23PlayListDelayMilliseconds : frame = New ID3v23PlaylistDelayMillisecondsFrame
            Case ID3v2FrameTypes.ID3v23EncodedBy : frame = New ID3v23EncodedByFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23Lyricist : frame = New ID3v23LyricistFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23FileType : frame = New ID3v23FileTypeFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23DurationHoursMinutes : frame = New ID3v23DurationHoursMinutesFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23ContentGroupDescription : frame = New ID3v23ContentGroupDescriptionFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23Subtitle : frame = New ID3v23SubtitleFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23InitialKey : frame = New ID3v23InitialKeyFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23Languages : frame = New ID3v23LanguagesFrame
            Case ID3v2FrameTypes.ID3v23DurationMilliseconds : frame = New ID3v23DurationMillisecondsFrame
            Case ID3v2FrameTypes.ID3v23MediaType : frame = New ID3v23MediaTypeFrame
            Case ID3v2FrameTypes.ID3v23OriginalAlbum : frame = New ID3v23OriginalAlbumFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23OriginalFileName : frame = New ID3v23OriginalFileNameFrame
            Case ID3v2FrameTypes.ID3v23OriginalLyricist : frame = New ID3v23OriginalLyricistFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23OriginalArtist : frame = New ID3v23OriginalArtistFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23OriginalYear : frame = New ID3v23OriginalYearFrame
            Case ID3v2FrameTypes.ID3v23FileOwner : frame = New ID3v23FileOwnerFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23Band : frame = New ID3v23BandFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23Conductor : frame = New ID3v23ConductorFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23InterpretedBy : frame = New ID3v23InterpretedByFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23PartOfSet : frame = New ID3v23PartOfSetFrame
            Case ID3v2FrameTypes.ID3v23Publisher : frame = New ID3v23PublisherFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23RecordingDates : frame = New ID3v23RecordingDatesFrame
            Case ID3v2FrameTypes.ID3v23InternetRadioStationName : frame = New ID3v23InternetRadioStationNameFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23InternetRadioStationOwner : frame = New ID3v23InternetRadioStationOwnerFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23SizeBytes : frame = New ID3v23SizeBytesFrame
            Case ID3v2FrameTypes.ID3v23InternationalStandardRecordingCode : frame = New ID3v23InternationalStandardRecordingCodeFrame
            Case ID3v2FrameTypes.ID3v23EncoderSettings : frame = New ID3v23EncoderSettingsFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23UserDefinedText : frame = New ID3v23UserDefinedTextFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23UniqueFileID : frame = New ID3v23UniqueFileIDFrame
            Case ID3v2FrameTypes.ID3v23TermsOfUse : frame = New ID3v23TermsOfUseFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23UnsyncedLyrics : frame = New ID3v23UnsynchedLyricsFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23CommercialInformationWebAddress : frame = New ID3v23CommercialInformationWebAddressFrame
            Case ID3v2FrameTypes.ID3v23CopyrightInformationWebAddress : frame = New ID3v23CopyrightInformationWebAddressFrame
            Case ID3v2FrameTypes.ID3v23OfficialAudioFileWebAddress : frame = New ID3v23OfficialAudioFileWebAddressFrame
            Case ID3v2FrameTypes.ID3v23OfficialArtistWebAddress : frame = New ID3v23OfficialArtistWebAddressFrame
            Case ID3v2FrameTypes.ID3v23OfficialAudioSourceWebAddress : frame = New ID3v23OfficialAudioSourceWebAddressFrame
            Case ID3v2FrameTypes.ID3v23OfficialInternetRadioStationWebAddress : frame = New ID3v23OfficialInternetRadioStationWebAddressFrame
            Case ID3v2FrameTypes.ID3v23PaymentWebAddress : frame = New ID3v23PaymentWebAddressFrame
            Case ID3v2FrameTypes.ID3v23PublisherWebAddress : frame = New ID3v23PublisherWebAddressFrame
            Case ID3v2FrameTypes.ID3v23UserDefinedWebAddress : frame = New ID3v23UserDefinedWebAddressFrame
            Case ID3v2FrameTypes.ID3v23RelativeVolumeAdjustment : frame = New ID3v23RelativeVolumeAdjustmentFrame
            Case ID3v2FrameTypes.ID3v23SynchronizedLyrics : frame = New ID3v23SynchronizedLyricsFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v23Reverb : frame = New ID3v23ReverbFrame
            Case ID3v2FrameTypes.ID3v22Title : frame = New ID3v22TitleFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v22Artist : frame = New ID3v22ArtistFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v22Album : frame = New ID3v22AlbumFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v22Year : frame = New ID3v22YearFrame
            Case ID3v2FrameTypes.ID3v22Genre : frame = New ID3v22GenreFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v22TrackNum : frame = New ID3v22TrackNumFrame
            Case ID3v2FrameTypes.ID3v22Comments : frame = New ID3v22CommentsFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v22Composers : frame = New ID3v22ComposersFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v22EncodedBy : frame = New ID3v22EncodedByFrame(_frameTextEncodingType)
            Case ID3v2FrameTypes.ID3v22PartOfSet : frame = New ID3v22PartOfSetFrame
            Case ID3v2FrameTypes.ID3v22CommercialInformationWebAddress : frame = New ID3v22CommercialInformationWebAddressFrame
            Case ID3v2FrameTypes.ID3v22CopyrightInformationWebAddress : frame = New ID3v22CopyrightInformationWebAddressFrame
            Case ID3v2FrameTypes.ID3v22OfficialAudioFileWebAddress : frame = New ID3v22OfficialAudioFileWebAddressFrame
            Case ID3v2FrameTypes.ID3v22OfficialArtistWebAddress : frame = New ID3v22OfficialArtistWebAddressFrame
            Case ID3v2FrameTypes.ID3v22OfficialAudioSourceWebAddress : frame = New ID3v22OfficialAudioSourceWebAddressFrame
            Case ID3v2FrameTypes.ID3v22PublisherWebAddress : frame = New ID3v22PublisherWebAddressFrame
            Case ID3v2FrameTypes.ID3v22UserDefinedWebAddress : frame = New ID3v22UserDefinedWebAddressFrame


            ' These values exist in the enumeration but have no frame class to build here, so
            ' asking for them throws; Case Else instead covers any value not listed at all.
            Case ID3v2FrameTypes.ID3v23AudioEncryption, _
                    ID3v2FrameTypes.ID3v22AudioEncryption, _
                    ID3v2FrameTypes.ID3v22Picture, _
                    ID3v2FrameTypes.ID3v23Equalization, _
                    ID3v2FrameTypes.ID3v22Equalization, _
                    ID3v2FrameTypes.ID3v23EventTimingCodes, _
                    ID3v2FrameTypes.ID3v22EventTimingCodes, _
                    ID3v2FrameTypes.ID3v22GeneralEncapsulatedObject, _
                    ID3v2FrameTypes.ID3v22InvolvedPeopleList, _
                    ID3v2FrameTypes.ID3v23LinkedInformation, _
                    ID3v2FrameTypes.ID3v22LinkedInformation, _
                    ID3v2FrameTypes.ID3v22CompactDiscIdentifier, _
                    ID3v2FrameTypes.ID3v23MPEGLocationLookupTable, _
                    ID3v2FrameTypes.ID3v22MPEGLocationLookupTable, _
                    ID3v2FrameTypes.ID3v22PlayCounter, _
                    ID3v2FrameTypes.ID3v22Popularimeter, _
                    ID3v2FrameTypes.ID3v23RecommendedBufferSize, _
                    ID3v2FrameTypes.ID3v22RecommendedBufferSize, _
                    ID3v2FrameTypes.ID3v22RelativeVolumeAdjustment, _
                    ID3v2FrameTypes.ID3v22Reverb, _
                    ID3v2FrameTypes.ID3v22SynchronizedLyrics, _
                    ID3v2FrameTypes.ID3v23SynchronizedTempoCodes, _
                    ID3v2FrameTypes.ID3v22SynchronizedTempoCodes, _
                    ID3v2FrameTypes.ID3v22BeatsPerMinute, _
                    ID3v2FrameTypes.ID3v22CopyrightMessage, _
                    ID3v2FrameTypes.ID3v22RecordingDayMonth, _
                    ID3v2FrameTypes.ID3v22PlayListDelayMilliseconds, _
                    ID3v2FrameTypes.ID3v22Lyricist, _
                    ID3v2FrameTypes.ID3v22FileType, _
                    ID3v2FrameTypes.ID3v22DurationHoursMinutes, _
                    ID3v2FrameTypes.ID3v22ContentGroupDescription, _
                    ID3v2FrameTypes.ID3v22Subtitle, _
                    ID3v2FrameTypes.ID3v22InitialKey, _
                    ID3v2FrameTypes.ID3v22Languages, _
                    ID3v2FrameTypes.ID3v22DurationMilliseconds, _
                    ID3v2FrameTypes.ID3v22MediaType, _
                    ID3v2FrameTypes.ID3v22OriginalAlbum, _
                    ID3v2FrameTypes.ID3v22OriginalFileName, _
                    ID3v2FrameTypes.ID3v22OriginalLyricist, _
                    ID3v2FrameTypes.ID3v22OriginalArtist, _
                    ID3v2FrameTypes.ID3v22OriginalYear, _
                    ID3v2FrameTypes.ID3v22Band, _
                    ID3v2FrameTypes.ID3v22Conductor, _
                    ID3v2FrameTypes.ID3v22InterpretedBy, _
                    ID3v2FrameTypes.ID3v22Publisher, _
                    ID3v2FrameTypes.ID3v22RecordingDates, _
                    ID3v2FrameTypes.ID3v22SizeBytes, _
                    ID3v2FrameTypes.ID3v22InternationalStandardRecordingCode, _
                    ID3v2FrameTypes.ID3v22EncoderSettings, _
                    ID3v2FrameTypes.ID3v22UserDefinedText, _
                    ID3v2FrameTypes.ID3v23Ownership, _
                    ID3v2FrameTypes.ID3v23Commercial, _
                    ID3v2FrameTypes.ID3v23GroupIdentificationRegistration, _
                    ID3v2FrameTypes.ID3v23PositionSychronization, _
                    ID3v2FrameTypes.ID3v23EncryptionMethodRegistration

                Throw New ID3v2CreateFrameActionNotSupportedException(frameType)

            Case Else
                Throw New InvalidEnumerationException(frameType)
        End Select

        ' Appended through List rather than the checked Add overload, so no version comparison is
        ' made; the requested type alone decides the frame's version.
        Me.List.Add(frame)

        Return frame

    End Function

    ''' <summary>
    ''' Removes the first entry equal to the given frame.
    ''' </summary>
    Public Sub Remove(ByVal value As ID3v2Frame)
        List.Remove(value)
    End Sub

    ''' <summary>
    ''' Removes each frame of another collection from this one; the type-based Remove overloads call
    ''' it after they have collected their matches.
    ''' </summary>
    Public Sub Remove(ByVal frameCollection As ID3FrameCollection)

        For Each frame As ID3v2Frame In frameCollection
            Me.Remove(frame)
        Next

    End Sub

    Public Sub Remove(ByVal frameType As ID3v2FrameTypes)

        ' Matches are gathered here and removed afterwards because removing from Me.List inside
        ' the For Each would change the list being enumerated and end the loop with an exception.
        Dim frameCollection As New ID3FrameCollection(_parent)

        'Put all the frames of the specified type into the collection so they can be removed
        'at one time after this part
        For Each frame As ID3v2Frame In Me.List
            If frame.FrameType = frameType Then
                ' Goes through the checked Add, so every gathered frame must have the parent's
                ' version.
                frameCollection.Add(frame)
            End If
        Next

        Me.Remove(frameCollection)

    End Sub

    ''' <summary>
    ''' Same two-step removal as the overload above, but frames are matched on CommonFrameType
    ''' instead of FrameType.
    ''' </summary>
    Public Sub Remove(ByVal frameType As CommonID3v2FrameTypes)

        Dim frameCollection As New ID3FrameCollection(_parent)

        'Put all the frames of the specified type into the collection so they can be removed
        'at one time after this part
        For Each frame As ID3v2Frame In Me.List
            If frame.CommonFrameType = frameType Then
                frameCollection.Add(frame)
            End If
        Next

        Me.Remove(frameCollection)

    End Sub

    ''' <summary>
    ''' Sets the comments text for a given description, using the v2.2 or v2.3 helper according to
    ''' the parent tag's version; any other version throws.
    ''' </summary>
    Public Sub SetComments(ByVal description As String, ByVal newComments As String)

        Select Case Parent.Version
            Case ID3v2TagVersions.ID3v22 : SetCommentsV22(description, newComments)
            Case ID3v2TagVersions.ID3v23 : SetCommentsV23(description, newComments)
            Case Else
                Throw New InvalidEnumerationException(Parent.Version)
        End Select

    End Sub

    ''' <summary>
    ''' Updates the first v2.2 comments frame whose Description equals the given one; if none
    ''' matches, a new frame is appended only for non-empty text. An existing frame given empty text
    ''' keeps its place with empty comments rather than being removed.
    ''' </summary>
    Private Sub SetCommentsV22(ByVal description As String, ByVal newComments As String)

        'Find the existing comments frame with the same description so that the comments of the
        'frame can be changed
        For Each frame As ID3v2Frame In Me.List
            If frame.FrameType = ID3v2FrameTypes.ID3v22Comments Then
                ' The FrameType test above is what allows this cast to the v2.2 class.
                Dim commentsFrame As ID3v22CommentsFrame = CType(frame, ID3v22CommentsFrame)
                If commentsFrame.Description = description Then
                    commentsFrame.Comments = newComments
                    Return 'Only one frame is allowed with the same description, so return if found
                End If
            End If

        Next

        'Only add the comments if they are not string.empty, otherwise just leave
        'it so the comments frame with the description is not added
        If newComments <> String.Empty Then
            ' Built without AddNewFrameTextEncodingType and appended without the version check;
            ' the constructor takes the comments first and the description second.
            Dim commentsFrame As New ID3v22CommentsFrame(newComments, description)
            Me.List.Add(commentsFrame)
        End If

    End Sub

    ''' <summary>
    ''' Same update-or-add logic as SetCommentsV22, applied to v2.3 comments frames.
    ''' </summary>
    Private Sub SetCommentsV23(ByVal description As String, ByVal newComments As String)

        'Find the existing comments frame with the same description so that the comments of the
        'frame can be changed
        For Each frame As ID3v2Frame In Me.List
            If frame.FrameType = ID3v2FrameTypes.ID3v23Comments Then
                Dim commentsFrame As ID3v23CommentsFrame = CType(frame, ID3v23CommentsFrame)
                If commentsFrame.Description = description Then
                    commentsFrame.Comments = newComments
                    Return 'Only one frame is allowed with the same description, so return if found
                End If
            End If

        Next

        'Only add the comments if they are not string.empty, otherwise just leave
        'it so the comments frame with the description is not added
        If newComments <> String.Empty Then
            ' Argument order is comments, then description, as in the v2.2 helper.
            Dim commentsFrame As New ID3v23CommentsFrame(newComments, description)
            Me.List.Add(commentsFrame)
        End If

    End Sub

    ''' <summary>
    ''' Returns the comments of the first comments frame of either version whose Description
    ''' matches. String.Empty comes back both when no frame matches and when the match holds empty
    ''' text, so callers cannot tell the two apart.
    ''' </summary>
    Public Function GetComments(ByVal description As String) As String

        For Each frame As ID3v2Frame In Me.List
            'This code works for all ID3v2 versions
            If frame.FrameType = ID3v2FrameTypes.ID3v23Comments OrElse _
                    frame.FrameType = ID3v2FrameTypes.ID3v22Comments Then
                ' Frames of both versions are read through this shared type, so both comments
                ' classes must derive from it for the cast to succeed.
                Dim commentsFrame As ID3v2CommentsFrame = CType(frame, ID3v2CommentsFrame)
                If commentsFrame.Description = description Then
                    Return commentsFrame.Comments
                End If
            End If
        Next

        Return String.Empty

    End Function

#End Region

#Region "Public Methods (Get frames)"

    ''' <summary>
    ''' Collects every frame whose FrameType equals the given type into a new collection with the
    ''' same parent. The comparison is on numeric enum values, so each multiple-instance value must
    ''' equal its ID3v2FrameTypes counterpart.
    ''' </summary>
    Public Function GetFrames(ByVal frameType As MultipleInstanceID3v2FrameTypes) As ID3FrameCollection

        ' A separate list: removing frames from the result does not change this collection.
        Dim frames As New ID3FrameCollection(_parent)

        For Each frame As ID3v2Frame In Me.List
            If frame.FrameType = frameType Then
                ' Added through the checked Add, so a frame whose version differs from the
                ' parent's would throw here.
                frames.Add(frame)
            End If

        Next

        Return frames

    End Function

    ''' <summary>
    ''' Same collection step as above, but matched on each frame's CommonFrameType.
    ''' </summary>
    Public Function GetFrames(ByVal frameType As CommonMultipleInstanceID3v2FrameTypes) As ID3FrameCollection

        Dim frames As New ID3FrameCollection(_parent)

        For Each frame As ID3v2Frame In Me.List
            If frame.CommonFrameType = frameType Then
                frames.Add(frame)
            End If

        Next

        Return frames

    End Function

    ''' <summary>
    ''' Same filter for any frame type; the result is an empty collection, not Nothing, when nothing
    ''' matches.
    ''' </summary>
    Public Function GetFrames(ByVal frameType As ID3v2FrameTypes) As ID3FrameCollection

        Dim frames As New ID3FrameCollection(_parent)

        For Each frame As ID3v2Frame In Me.List
            If frame.FrameType = frameType Then
                frames.Add(frame)
            End If
        Next

        Return frames

    End Function

    ''' <summary>
    ''' Returns the first frame of a single-instance type. When none exists and addNewFrame is True,
    ''' the factory Add builds, appends and returns one; otherwise the result is Nothing.
    ''' </summary>
    Public Function GetFrame(ByVal frameType As SingleInstanceID3v2FrameTypes, ByVal addNewFrame As Boolean) As ID3v2Frame

        For Each frame As ID3v2Frame In Me.List

            If frame.FrameType = frameType Then
                Return frame
            End If

        Next

        If addNewFrame = True Then
            ' The conversion keeps the numeric value, so the single-instance enumeration must
            ' share values with ID3v2FrameTypes; a type the factory cannot build makes Add throw.
            Dim newFrameType As ID3v2FrameTypes = CType(frameType, ID3v2FrameTypes)

            Return Add(newFrameType)
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Lookup only: it never creates a frame and returns Nothing when the type is absent.
    ''' </summary>
    Public Function GetFrame(ByVal frameType As SingleInstanceID3v2FrameTypes) As ID3v2Frame
        Return GetFrame(frameType, False)
    End Function

    ''' <summary>
    ''' Finds the first frame by CommonFrameType and returns Nothing if there is none; unlike the
    ''' overload above it has no option to create one.
    ''' </summary>
    Public Function GetFrame(ByVal frameType As CommonSingleInstanceID3v2FrameTypes) As ID3v2Frame

        For Each frame As ID3v2Frame In Me.List

            If frame.CommonFrameType = frameType Then
                Return frame
            End If

        Next

        Return Nothing

    End Function

#End Region

#Region "Public Replaces Methods"

    ''' <summary>
    ''' Removes every frame of the given type, then appends the given collection's frames at the end
    ''' of the list. They are added directly, without the version check and without testing that
    ''' they are of frameType. An empty collection simply removes that type.
    ''' </summary>
    Public Sub ReplaceFrames(ByVal frameCollection As ID3FrameCollection, ByVal frameType As ID3v2FrameTypes)

        Me.Remove(frameType)
        For Each frame As ID3v2Frame In frameCollection
            Me.List.Add(frame)
        Next

    End Sub
    ''' <summary>
    ''' Same replace step, with removal keyed on CommonFrameType.
    ''' </summary>
    Public Sub ReplaceFrames(ByVal frameCollection As ID3FrameCollection, ByVal frameType As CommonID3v2FrameTypes)

        Me.Remove(frameType)
        For Each frame As ID3v2Frame In frameCollection
            Me.List.Add(frame)
        Next

    End Sub
#End Region

#Region "Indexers"

    ''' <summary>
    ''' Typed read access by zero-based position; an index outside the list throws from the
    ''' underlying list.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As ID3v2Frame
        Get
            Return DirectCast(List.Item(index), ID3v2Frame)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Encoding handed to frames the factory Add builds from now on; frames already in the list
    ''' keep theirs unless SetTextEncoding is called.
    ''' </summary>
    Public Property AddNewFrameTextEncodingType() As TextEncodingTypes
        Get
            Return _frameTextEncodingType
        End Get
        Set(ByVal Value As TextEncodingTypes)
            _frameTextEncodingType = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets the encoding on every frame in the list that derives from ID3v2TextEncodingFrame and
    ''' skips the rest. AddNewFrameTextEncodingType stays unchanged, so set both to make later
    ''' frames match.
    ''' </summary>
    Public Sub SetTextEncoding(ByVal textEncodingType As TextEncodingTypes)

        For Each frame As ID3v2Frame In Me.List
            If TypeOf frame Is ID3v2TextEncodingFrame Then
                DirectCast(frame, ID3v2TextEncodingFrame).TextEncodingType = textEncodingType
            End If
        Next

    End Sub

End Class 'ID3FrameCollection
