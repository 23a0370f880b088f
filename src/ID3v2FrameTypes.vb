''' <summary>
''' Identifies every ID3v2 frame type, by tag version.
''' </summary>
''' <remarks>Tags Version 2.3 are stored differently than Version 2.2 tags.</remarks>
Public Enum ID3v2FrameTypes
    ' Encrypted meta frame
    ID3v22EncryptedMeta = 0

    ' Lead Artist/Lead performer/Soloist
    ID3v23Artist = 1
    ' Lead artist(s)/Lead performer(s)/Soloist(s)/Performing group 
    ID3v22Artist = 2

    ' Album/Movie/Show title 
    ID3v23Album = 3
    ' Album/Movie/Show title 
    ID3v22Album = 4

    ' Year
    ID3v23Year = 5
    ' Year
    ID3v22Year = 6

    ' Genre
    ID3v23Genre = 7
    ' Content type 
    ID3v22Genre = 8

    ' Audio encryption
    ID3v23AudioEncryption = 9
    ' Audio encryption 
    ID3v22AudioEncryption = 10

    ' Picture 
    ID3v23Picture = 11
    ' Attached picture
    ID3v22Picture = 12

    ' Comments
    ID3v23Comments = 13
    ' Comments
    ID3v22Comments = 14

    ' Equalisation 
    ID3v23Equalization = 15
    ' Equalization 
    ID3v22Equalization = 16

    ' Event timing codes
    ID3v23EventTimingCodes = 17
    ' Event timing codes 
    ID3v22EventTimingCodes = 18

    ' General Encapsulated Object 
    ID3v23GeneralEncapsulatedObject = 19
    ' General encapsulated object 
    ID3v22GeneralEncapsulatedObject = 20

    ' Involved people list 
    ID3v23InvolvedPeopleList = 21
    ' Involved people list 
    ID3v22InvolvedPeopleList = 22

    ' Linked information
    ID3v23LinkedInformation = 23
    ' Linked information
    ID3v22LinkedInformation = 24

    ' Music CD identifier
    ID3v23CompactDiscIdentifier = 25
    ' Music CD identifier 
    ID3v22CompactDiscIdentifier = 26

    ' MPEG location lookup table 
    ID3v23MPEGLocationLookupTable = 27
    ' MPEG location lookup table 
    ID3v22MPEGLocationLookupTable = 28

    ' Play counter
    ID3v23PlayCounter = 29
    ' Play counter 
    ID3v22PlayCounter = 30

    ' Popularimeter (rating frame)
    ID3v23Popularimeter = 31
    ' Popularimeter 
    ID3v22Popularimeter = 32

    ' Recommended buffer size 
    ID3v23RecommendedBufferSize = 33
    ' Recommended buffer size 
    ID3v22RecommendedBufferSize = 34

    ' Relative volume adjustment 
    ID3v23RelativeVolumeAdjustment = 35
    ' Relative volume adjustment
    ID3v22RelativeVolumeAdjustment = 36

    ' Reverb 
    ID3v23Reverb = 37
    ' Reverb 
    ID3v22Reverb = 38

    ' Synchronized lyric/text
    ID3v23SynchronizedLyrics = 39
    ' Synchronized lyric/text 
    ID3v22SynchronizedLyrics = 40

    ' Synchronized tempo codes 
    ID3v23SynchronizedTempoCodes = 41
    ' Synchronized tempo codes 
    ID3v22SynchronizedTempoCodes = 42

    ' Beats per minute
    ID3v23BeatsPerMinute = 43
    ' BPM 
    ID3v22BeatsPerMinute = 44

    ' Composers of the song are saved here
    ID3v23Composers = 45
    ' Composers of the song are saved here
    ID3v22Composers = 46

    ' Copyright message 
    ID3v23CopyrightMessage = 47
    ' Copyright message 
    ID3v22CopyrightMessage = 48

    ' Recording dates DDMM 
    ID3v23RecordingDayMonth = 49
    ' Recording dates DDMM
    ID3v22RecordingDayMonth = 50

    ' Playlist delay 
    ID3v23PlayListDelayMilliseconds = 51
    ' Playlist delay 
    ID3v22PlayListDelayMilliseconds = 52

    ' Encoded by
    ID3v23EncodedBy = 53
    ' Encoded by
    ID3v22EncodedBy = 54

    ' Lyricist/Text writer 
    ID3v23Lyricist = 55
    ' Lyricist/Text writer 
    ID3v22Lyricist = 56

    ' File type 
    ID3v23FileType = 57
    ' File type 
    ID3v22FileType = 58

    ' Length 
    ID3v23DurationHoursMinutes = 59
    ' Length 
    ID3v22DurationHoursMinutes = 60

    ' Content group description
    ID3v23ContentGroupDescription = 61
    ' Content group description
    ID3v22ContentGroupDescription = 62

    ' Title
    ID3v23Title = 63
    ' Title
    ID3v22Title = 64

    ' Subtitle(s)/Description Refinement
    ID3v23Subtitle = 65
    ' Subtitle/Description Refinement 
    ID3v22Subtitle = 66

    ' Initial key 
    ID3v23InitialKey = 67
    ' Initial key 
    ID3v22InitialKey = 68

    ' Languages
    ID3v23Languages = 69
    ' Languages
    ID3v22Languages = 70

    ' Length in milliseconds 
    ID3v23DurationMilliseconds = 71
    ' Length 
    ID3v22DurationMilliseconds = 72

    ' Media type 
    ID3v23MediaType = 73
    ' Media type 
    ID3v22MediaType = 74

    ' Original album / movie / show title 
    ID3v23OriginalAlbum = 75
    ' Original album / movie / show title 
    ID3v22OriginalAlbum = 76

    ' Original filename 
    ID3v23OriginalFileName = 77
    ' Original filename 
    ID3v22OriginalFileName = 78

    ' Original lyricist(s) / text writer(s) 
    ID3v23OriginalLyricist = 79
    ' Original lyricist(s) / text writer(s) 
    ID3v22OriginalLyricist = 80

    ' Original artist(s) / performer(s) 
    ID3v23OriginalArtist = 81
    ' Original artist(s) / performer(s) 
    ID3v22OriginalArtist = 82

    ' Original release year 
    ID3v23OriginalYear = 83
    ' Original release year
    ID3v22OriginalYear = 84

    ' Band/orchestra/accompaniment
    ID3v23Band = 85
    ' Band/orchestra/accompaniment
    ID3v22Band = 86

    ' Conductor 
    ID3v23Conductor = 87
    ' Conductor 
    ID3v22Conductor = 88

    ' Interpreted by
    ID3v23InterpretedBy = 89
    ' Interpreted by
    ID3v22InterpretedBy = 90

    ' Part of a set 
    ID3v23PartOfSet = 91
    ' Part of a set 
    ID3v22PartOfSet = 92

    ' Publisher 
    ID3v23Publisher = 93
    ' Publisher 
    ID3v22Publisher = 94

    ' Track Number and Total Number of Tracks
    ID3v23TrackNum = 95
    ' Track number/Track of total/Total tracks
    ID3v22TrackNum = 96

    ' Recording dates 
    ID3v23RecordingDates = 97
    ' Recording dates 
    ID3v22RecordingDates = 98

    ' Size bytes 
    ID3v23SizeBytes = 99
    ' Size bytes 
    ID3v22SizeBytes = 100

    ' International standard recording code (ISRC) 
    ID3v23InternationalStandardRecordingCode = 101
    ' International standard recording code (ISRC) 
    ID3v22InternationalStandardRecordingCode = 102

    ' Software / hardware and settings used for encoding 
    ID3v23EncoderSettings = 103
    ' Software/Hardware and settings used for encoding
    ID3v22EncoderSettings = 104

    ' User Defined Text
    ID3v23UserDefinedText = 105
    ' User Defined Text Frame 
    ID3v22UserDefinedText = 106

    ' Non Standard frame
    ID3v23NonStandard = 107
    ' Non Standard frame
    ID3v22NonStandard = 108

    ' User defined URL frame after terminated text descriptor
    ID3v23UserDefinedWebAddress = 109
    ' User defined WebAddress
    ID3v22UserDefinedWebAddress = 110

    ' Unique file identifier 
    ID3v23UniqueFileID = 111
    ' Unique file identifier
    ID3v22UniqueFileID = 112

    ' Unsynchronized lyric/text transcription
    ID3v23UnsyncedLyrics = 113
    ' Unsynchronized lyric/text transcription
    ID3v22UnsyncedLyrics = 114

    ' Specifies a URL giving where you can buy this thing 
    ID3v23CommercialInformationWebAddress = 115
    ' Commercial information 
    ID3v22CommercialInformationWebAddress = 116

    ' Specifies a URL giving the copyright information (if any) 
    ID3v23CopyrightInformationWebAddress = 117
    ' Copyright/Legal information 
    ID3v22CopyrightInformationWebAddress = 118

    ' Official audio file web page
    ID3v23OfficialAudioFileWebAddress = 119
    ' Official audio file web page
    ID3v22OfficialAudioFileWebAddress = 120

    ' Specifies a URL giving the web site of the 'Main Artist'
    ID3v23OfficialArtistWebAddress = 121
    ' Official artist/performer web page
    ID3v22OfficialArtistWebAddress = 122

    ' Official audio source web page -- URL to the audio's source file
    ID3v23OfficialAudioSourceWebAddress = 123
    ' Official audio source web page -- URL to the audio's source file
    ID3v22OfficialAudioSourceWebAddress = 124

    ' Specifies a URL giving where you can buy the recording label's LPs and other 
    ' items the recording label produces which are related to the thing
    ID3v23PublisherWebAddress = 125
    ' Publishers official web page 
    ID3v22PublisherWebAddress = 126
    ' Give a URL of an official web page of an internet station
    ID3v23OfficialInternetRadioStationWebAddress = 127

    ' Specifies a URL giving the terms of use
    ID3v23TermsOfUse = 128


    ' Specifies a URL of a webpage that lets you pay for this recording
    ID3v23PaymentWebAddress = 129

    ' Internet radio station name
    ID3v23InternetRadioStationName = 130

    ' Internet radio station owner
    ID3v23InternetRadioStationOwner = 131

    ' File owner
    ID3v23FileOwner = 132

    ' Ownership frame
    ID3v23Ownership = 133

    ' Private frame
    ID3v23Private = 134

    ' Commercial frame
    ID3v23Commercial = 135

    ' Group identification registration
    ID3v23GroupIdentificationRegistration = 136

    ' Position synchronization frame
    ID3v23PositionSychronization = 137

    ' Encryption Method Registration
    ID3v23EncryptionMethodRegistration = 138
End Enum
