''' <summary>
''' The frame types common to ID3V2.2 and ID3V2.3 tags.
'''</summary> 
Public Enum CommonID3v2FrameTypes
    ''' <summary>
    ''' Implicitly numbered from 0 in listed order. The two enums below reuse these numbers
    ''' explicitly (Picture = 5, PublisherWebAddress = 62), so inserting, removing or reordering
    ''' a member here breaks them. New members belong at the end.
    ''' </summary>
    Artist
    ''' <summary>
    ''' For position p in this enum, ID3v2FrameTypes holds the 2.3 frame at 2p + 1 and the 2.2
    ''' frame at 2p + 2. Album is 1, so 3 and 4; Title is 31, so 63 and 64.
    ''' </summary>
    Album
    Year
    Genre
    AudioEncryption
    Picture
    Comments
    Equalization
    EventTimingCodes
    GeneralEncapsulatedObject
    InvolvedPeopleList
    LinkedInformation
    CompactDiscIdentifier
    MPEGLocationLookupTable
    PlayCounter
    Popularimeter
    RecommendedBufferSize
    RelativeVolumeAdjustment
    Reverb
    SynchronizedLyrics
    SynchronizedTempoCodes
    BeatsPerMinute
    Composers
    CopyrightMessage
    RecordingDayMonth
    PlayListDelayMilliseconds
    EncodedBy
    Lyricist
    FileType
    DurationHoursMinutes
    ContentGroupDescription
    Title
    Subtitle
    InitialKey
    Languages
    DurationMilliseconds
    MediaType
    OriginalAlbum
    OriginalFileName
    OriginalLyricist
    OriginalArtist
    OriginalYear
    Band
    Conductor
    InterpretedBy
    PartOfSet
    Publisher
    TrackNum
    RecordingDates
    SizeBytes
    InternationalStandardRecordingCode
    EncoderSettings
    UserDefinedText
    NonStandard
    ''' <summary>
    ''' Position 54 lines up with ID3v2FrameTypes 109 and 110, the UserDefinedWebAddress frames.
    ''' NotApplicable and NonStandard (53) appear in neither instance enum below.
    ''' </summary>
    NotApplicable
    UniqueFileID
    UnsyncedLyrics
    CommercialInformationWebAddress
    CopyrightInformationWebAddress
    OfficialAudioFileWebAddress
    OfficialArtistWebAddress
    OfficialAudioSourceWebAddress
    ''' <summary>
    ''' PublisherWebAddress (62) is the last shared type. The 2.3-only frames from 127 to 138 in
    ''' ID3v2FrameTypes and the 2.2-only EncryptedMeta (0) have no position here.
    ''' </summary>
    PublisherWebAddress
End Enum

''' <summary>
''' Values are positions in CommonID3v2FrameTypes, so a cast between the two enums keeps the
''' same frame. Members are listed alphabetically, not by value.
''' </summary>
Public Enum CommonMultipleInstanceID3v2FrameTypes
    AudioEncryption = 4
    Comments = 6
    CommercialInformationWebAddress = 57
    GeneralEncapsulatedObject = 9
    LinkedInformation = 11
    OfficialArtistWebAddress = 60
    Picture = 5
    Popularimeter = 15
    SynchronizedLyrics = 19
    UniqueFileID = 55
    UnsyncedLyrics = 56
    UserDefinedText = 52
End Enum

''' <summary>
''' This uses the same numbering as CommonID3v2FrameTypes, and its values do not overlap the
''' enum above. Together the two cover all 63 common types except NonStandard and NotApplicable.
''' </summary>
Public Enum CommonSingleInstanceID3v2FrameTypes
    Artist = 0
    Album = 1
    Band = 42
    BeatsPerMinute = 21
    CompactDiscIdentifier = 12
    Composers = 22
    Conductor = 43
    ContentGroupDescription = 30
    CopyrightMessage = 23
    CopyrightInformationWebAddress = 58
    DurationHoursMinutes = 29
    DurationMilliseconds = 35
    EncodedBy = 26
    EncoderSettings = 51
    Equalization = 7
    EventTimingCodes = 8
    FileType = 28
    Genre = 3
    InitialKey = 33
    InternationalStandardRecordingCode = 50
    InterpretedBy = 44
    InvolvedPeopleList = 10
    Languages = 34
    Lyricist = 27
    MPEGLocationLookupTable = 13
    MediaType = 36
    OfficialAudioFileWebAddress = 59
    OfficialAudioSourceWebAddress = 61
    OriginalAlbum = 37
    OriginalFileName = 38
    OriginalLyricist = 39
    OriginalArtist = 40
    OriginalYear = 41
    PartOfSet = 45
    PlayCounter = 14
    PlayListDelayMilliseconds = 25
    Publisher = 46
    PublisherWebAddress = 62
    RecommendedBufferSize = 16
    RelativeVolumeAdjustment = 17
    Reverb = 18
    RecordingDayMonth = 24
    RecordingDates = 48
    SizeBytes = 49
    SynchronizedTempoCodes = 20
    Subtitle = 32
    Title = 31
    TrackNum = 47
    Year = 2
End Enum

''' <summary>
''' The different Frame IDs defined in the ID3V2.2.0 format.
''' </summary>
Public Enum ID3v22FrameTypes
    ' Encrypted meta frame
    EncryptedMeta = 0

    ' Lead artist(s)/Lead performer(s)/Soloist(s)/Performing group 
    Artist = 2

    ' Album/Movie/Show title 
    Album = 4

    ' Year
    Year = 6

    ' Content type 
    Genre = 8

    ' Audio encryption 
    AudioEncryption = 10

    ' Attached picture 
    Picture = 12

    ' Comments 
    Comments = 14

    ' Equalization 
    Equalization = 16

    ' Event timing codes 
    EventTimingCodes = 18

    ' General encapsulated object 
    GeneralEncapsulatedObject = 20

    ' Involved people list 
    InvolvedPeopleList = 22

    ' Linked information 
    LinkedInformation = 24

    ' Music CD identifier 
    CompactDiscIdentifier = 26

    ' MPEG location lookup table 
    MPEGLocationLookupTable = 28

    ' Play counter 
    PlayCounter = 30

    ' Popularimeter 
    Popularimeter = 32

    ' Recommended buffer size 
    RecommendedBufferSize = 34

    ' Relative volume adjustment 
    RelativeVolumeAdjustment = 36

    ' Reverb 
    Reverb = 38

    ' Synchronized lyric/text 
    SynchronizedLyrics = 40

    ' Synchronized tempo codes 
    SynchronizedTempoCodes = 42

    ' Beats per minute
    BeatsPerMinute = 44

    ' Composers of the song are saved here
    Composers = 46

    ' Copyright message 
    CopyrightMessage = 48

    ' Recording dates DDMM 
    RecordingDayMonth = 50

    ' Playlist delay (weighted in milliseconds)
    PlayListDelayMilliseconds = 52

    ' Encoded by
    EncodedBy = 54

    ' Lyricist/Text writer 
    Lyricist = 56

    ' File type 
    FileType = 58

    ' Length 
    DurationHoursMinutes = 60

    ' Content group description
    ContentGroupDescription = 62

    ' Title
    Title = 64

    ' Subtitle/Description Refinement 
    Subtitle = 66

    ' Initial key 
    InitialKey = 68

    ' Languages
    Languages = 70

    ' Length in milliseconds 
    DurationMilliseconds = 72

    ' Media type 
    MediaType = 74

    ' Original album / movie / show title 
    OriginalAlbum = 76

    ' Original filename 
    OriginalFileName = 78

    ' Original lyricist(s) / text writer(s)
    OriginalLyricist = 80

    ' Original artist(s) / performer(s) 
    OriginalArtist = 82

    ' Original release year 
    OriginalYear = 84

    ' Band/orchestra/accompaniment
    Band = 86

    ' Conductor 
    Conductor = 88

    ' Interpreted by
    InterpretedBy = 90

    ' Part of a set 
    PartOfSet = 92

    ' Publisher 
    Publisher = 94

    ' Track number/Track of total/Total tracks
    TrackNum = 96

    ' Recording dates 
    RecordingDates = 98

    ' Size bytes 
    SizeBytes = 100

    ' International standard recording code (ISRC) 
    InternationalStandardRecordingCode = 102

    ' Software/Hardware and settings used for encoding
    EncoderSettings = 104

    ' User Defined Text Frame 
    UserDefinedText = 106

    ' Non Standard frame
    NonStandard = 108

    ' User defined WebAddress
    UserDefinedWebAddress = 110

    ' Unique file identifier
    UniqueFileID = 112

    ' Unsynchronized lyric/text transcription
    UnsyncedLyrics = 114

    ' Commercial information 
    CommercialInformationWebAddress = 116

    ' Copyright/Legal information 
    CopyrightInformationWebAddress = 118

    ' Official audio file web page
    OfficialAudioFileWebAddress = 120

    ' Official artist/performer web page
    OfficialArtistWebAddress = 122

    ' Official audio source web page
    OfficialAudioSourceWebAddress = 124

    ' Publishers official web page 
    PublisherWebAddress = 126

End Enum

''' <summary>The different Frame IDs defined in the ID3V2.3.0 format</summary>
Public Enum ID3v23FrameTypes
    ' Lead Artist/Lead performer/Soloist
    Artist = 1

    ' Album/Movie/Show title 
    Album = 3

    ' Year
    Year = 5

    ' Genre
    Genre = 7

    ' Audio encryption
    AudioEncryption = 9

    ' Attached picture
    Picture = 11

    ' Comments
    Comments = 13

    ' Equalization 
    Equalization = 15

    ' Event timing codes
    EventTimingCodes = 17

    ' General encapsulated object
    GeneralEncapsulatedObject = 19

    ' Involved people list 
    InvolvedPeopleList = 21

    ' Linked information
    LinkedInformation = 23

    ' Music CD identifier
    CompactDiscIdentifier = 25

    ' MPEG location lookup table 
    MPEGLocationLookupTable = 27

    ' Play counter
    PlayCounter = 29

    ' Popularimeter (rating frame)
    Popularimeter = 31

    ' Recommended buffer size 
    RecommendedBufferSize = 33

    ' Relative volume adjustment 
    RelativeVolumeAdjustment = 35

    ' Reverb 
    Reverb = 37

    ' Synchronized lyric/text
    SynchronizedLyrics = 39

    ' Synchronized tempo codes 
    SynchronizedTempoCodes = 41

    ' Beats per minute
    BeatsPerMinute = 43

    ' Composers of the song are saved here
    Composers = 45

    ' Copyright message 
    CopyrightMessage = 47

    ' Recording dates DDMM 
    RecordingDayMonth = 49

    ' Playlist delay 
    PlayListDelayMilliseconds = 51

    ' Encoded by
    EncodedBy = 53

    ' Lyricist/Text writer 
    Lyricist = 55

    ' File type 
    FileType = 57

    ' Length 
    DurationHoursMinutes = 59

    ' Content group description
    ContentGroupDescription = 61

    ' Title
    Title = 63

    ' Subtitle(s)/Description Refinement
    Subtitle = 65

    ' Initial key 
    InitialKey = 67

    ' Languages
    Languages = 69

    ' Length in milliseconds 
    DurationMilliseconds = 71

    ' Media type 
    MediaType = 73

    ' Original album / movie / show title 
    OriginalAlbum = 75

    ' Original filename 
    OriginalFileName = 77

    ' Original lyricist(s) / text writer(s) 
    OriginalLyricist = 79

    ' Original artist(s) / performer(s) 
    OriginalArtist = 81

    ' Original release year 
    OriginalYear = 83

    ' Band/orchestra/accompaniment
    Band = 85

    ' Conductor 
    Conductor = 87

    ' Interpreted by
    InterpretedBy = 89

    ' Part of a set 
    PartOfSet = 91

    ' Publisher 
    Publisher = 93

    ' Track Number and Total Number of Tracks
    TrackNum = 95

    ' Recording dates 
    RecordingDates = 97

    ' Size bytes 
    SizeBytes = 99

    ' International standard recording code (ISRC) 
    InternationalStandardRecordingCode = 101

    ' Software / hardware and settings used for encoding 
    EncoderSettings = 103

    ' User Defined Text
    UserDefinedText = 105

    ' Unique file identifier 
    UniqueFileID = 111

    ' Specifies a URL giving the terms of use
    TermsOfUse = 128

    ' Unsynchronized lyric/text transcription
    UnsyncedLyrics = 113

    ' Specifies a URL giving where you can buy this thing 
    CommercialInformationWebAddress = 115

    ' Specifies a URL giving the copyright information (if any) 
    CopyrightInformationWebAddress = 117

    ' Official audio file web page
    OfficialAudioFileWebAddress = 119

    ' Specifies a URL giving the web site of the 'Main Artist'
    OfficialArtistWebAddress = 121

    ' Official audio source web page -- URL to the audio's source file
    OfficialAudioSourceWebAddress = 123

    ' Give a URL of an official web page of an internet station
    OfficialInternetRadioStationWebAddress = 127

    ' Specifies a URL of a webpage that lets you pay for this recording
    PaymentWebAddress = 129

    ' Specifies a URL giving where you can buy the recording label's LPs and other 
    ' items the recording label produces which are related to the thing
    PublisherWebAddress = 125

    ' User defined URL frame
    UserDefinedWebAddress = 109

    ' Internet radio station name
    InternetRadioStationName = 130

    ' Internet radio station owner
    InternetRadioStationOwner = 131

    ' File owner
    FileOwner = 132

    ' Ownership frame
    Ownership = 133

    ' Private frame
    [Private] = 134

    ' Commercial frame
    Commercial = 135

    ' Group identification registration
    GroupIdentificationRegistration = 136

    ' Position synchronization frame
    PositionSychronization = 137

    ' Encryption method registration
    EncryptionMethodRegistration = 138

    ' Non Standard frame
    NonStandard = 107
End Enum
