''' <summary>
''' Only look at Frames that can only exist once in an ID3V2 tag.
''' </summary>
''' <remarks>Tags Version 2.2 and Version 2.3 are stored differently.</remarks>
Public Enum SingleInstanceID3v2FrameTypes
    ' ## ID3v2.3 frames

    ' Non Standard frame
    ID3v23NonStandard = 107

    ' Lead Artist/Lead performer/Soloist
    ID3v23Artist = 1

    ' Album/Movie/Show title 
    ID3v23Album = 3

    ' Year
    ID3v23Year = 5

    ' Genre
    ID3v23Genre = 7

    ' Commercial frame
    ID3v23Commercial = 135

    ' Equalization 
    ID3v23Equalization = 15

    ' Event timing codes
    ID3v23EventTimingCodes = 17

    ' Involved people list 
    ID3v23InvolvedPeopleList = 21

    ' Music CD identifier
    ID3v23CompactDiscIdentifier = 25

    ' MPEG location lookup table 
    ID3v23MPEGLocationLookupTable = 27

    ' Ownership frame
    ID3v23Ownership = 133

    ' Play counter 
    ID3v23PlayCounter = 29

    ' Position synchronization frame
    ID3v23PositionSychronization = 137

    ' Recommended buffer size 
    ID3v23RecommendedBufferSize = 33

    ' Relative volume adjustment 
    ID3v23RelativeVolumeAdjustment = 35

    ' Reverb 
    ID3v23Reverb = 37

    ' Synchronized tempo codes 
    ID3v23SynchronizedTempoCodes = 41

    ' Beats per minute
    ID3v23BeatsPerMinute = 43

    ' Composers of the song are saved here
    ID3v23Composers = 45

    ' Copyright message 
    ID3v23CopyrightMessage = 47

    ' Recording dates DDMM 
    ID3v23RecordingDayMonth = 49

    ' Playlist delay 
    ID3v23PlayListDelayMilliseconds = 51

    ' Encoded by
    ID3v23EncodedBy = 53

    ' Lyricist/Text writer 
    ID3v23Lyricist = 55

    ' File type 
    ID3v23FileType = 57

    ' Length 
    ID3v23DurationHoursMinutes = 59

    ' Content group description
    ID3v23ContentGroupDescription = 61

    ' Title
    ID3v23Title = 63

    ' Subtitle(s)/Description Refinement
    ID3v23Subtitle = 65

    ' Initial key 
    ID3v23InitialKey = 67

    ' Languages
    ID3v23Languages = 69

    ' Length in milliseconds 
    ID3v23DurationMilliseconds = 71

    ' Media type 
    ID3v23MediaType = 73

    ' Original album / movie / show title 
    ID3v23OriginalAlbum = 75

    ' Original filename
    ID3v23OriginalFileName = 77

    ' Original lyricist(s) / text writer(s) 
    ID3v23OriginalLyricist = 79

    ' Original artist(s) / performer(s) 
    ID3v23OriginalArtist = 81

    ' Original release year 
    ID3v23OriginalYear = 83

    ' File owner
    ' This references the actual owner of the file.
    ID3v23FileOwner = 132

    ' Band/orchestra/accompaniment
    ID3v23Band = 85

    ' Conductor 
    ID3v23Conductor = 87

    ' Interpreted by
    ID3v23InterpretedBy = 89

    ' Part of a set 
    ID3v23PartOfSet = 91

    ' Publisher 
    ID3v23Publisher = 93

    ' Track Number and Total Number of Tracks
    ID3v23TrackNum = 95

    ' Recording dates 
    ID3v23RecordingDates = 97

    ' Internet radio station name
    ID3v23InternetRadioStationName = 130

    ' Internet radio station owner
    ID3v23InternetRadioStationOwner = 131

    ' Size bytes 
    ID3v23SizeBytes = 99

    ' International standard recording code (ISRC) 
    ID3v23InternationalStandardRecordingCode = 101

    ' Software / hardware and settings used for encoding 
    ID3v23EncoderSettings = 103

    ' Specifies a URL giving the terms of use
    ID3v23TermsOfUse = 128


    ' Specifies a URL giving the copyright information (if any) 
    ID3v23CopyrightInformationWebAddress = 117

    ' Official audio file web page
    ID3v23OfficialAudioFileWebAddress = 119

    ' Official audio source web page -- URL to the audio's source file
    ID3v23OfficialAudioSourceWebAddress = 123


    ' Give a URL of an official web page of an internet station
    ID3v23OfficialInternetRadioStationWebAddress = 127

    ' Give a URL of a web page that lets you pay for this recording
    ID3v23PaymentWebAddress = 129

    ' Specifies a URL giving where you can buy the recording label's LPs and other 
    ' items the recording label produces which are related to the thing
    ID3v23PublisherWebAddress = 125

    ' ## ID3v2.2 frames

    ' Encrypted meta frame
    ID3v22EncryptedMeta = 0

    ' Lead artist(s)/Lead performer(s)/Soloist(s)/Performing group 
    ID3v22Artist = 2

    ' Album/Movie/Show title 
    ID3v22Album = 4

    ' Year
    ID3v22Year = 6

    ' Content type 
    ID3v22Genre = 8

    ' Equalization 
    ID3v22Equalization = 16

    ' Event timing codes 
    ID3v22EventTimingCodes = 18

    ' Involved people list 
    ID3v22InvolvedPeopleList = 22

    ' Music CD identifier 
    ID3v22CompactDiscIdentifier = 26

    ' MPEG location lookup table 
    ID3v22MPEGLocationLookupTable = 28

    ' Play counter 
    ID3v22PlayCounter = 30

    ' Recommended buffer size 
    ID3v22RecommendedBufferSize = 34

    ' Relative volume adjustment 
    ID3v22RelativeVolumeAdjustment = 36

    ' Reverb 
    ID3v22Reverb = 38

    ' Synchronized tempo codes 
    ID3v22SynchronizedTempoCodes = 42

    ' Beats per minute
    ID3v22BeatsPerMinute = 44

    ' Composers of the song are saved here
    ID3v22Composers = 46

    ' Copyright message 
    ID3v22CopyrightMessage = 48

    ' Recording dates DDMM 
    ID3v22RecordingDayMonth = 50

    ' Playlist delay 
    ID3v22PlayListDelayMilliseconds = 52

    ' Encoded by
    ID3v22EncodedBy = 54

    ' Lyricist/Text writer 
    ID3v22Lyricist = 56

    ' File type 
    ID3v22FileType = 58

    ' Length 
    ID3v22DurationHoursMinutes = 60

    ' Content group description
    ID3v22ContentGroupDescription = 62

    ' Title
    ID3v22Title = 64

    ' Subtitle/Description Refinement 
    ID3v22Subtitle = 66

    ' Initial key 
    ID3v22InitialKey = 68

    ' Languages
    ID3v22Languages = 70

    ' Length in milliseconds 
    ID3v22DurationMilliseconds = 72

    ' Media type 
    ID3v22MediaType = 74

    ' Original album / movie / show title 
    ID3v22OriginalAlbum = 76

    ' Original filename 
    ID3v22OriginalFileName = 78

    ' Original lyricist(s) / text writer(s) 
    ID3v22OriginalLyricist = 80

    ' Original artist(s) / performer(s) 
    ID3v22OriginalArtist = 82

    ' Original release year 
    ID3v22OriginalYear = 84

    ' Band/orchestra/accompaniment
    ID3v22Band = 86

    ' Conductor 
    ID3v22Conductor = 88

    ' Interpreted by
    ID3v22InterpretedBy = 90

    ' Part of a set 
    ID3v22PartOfSet = 92

    ' Publisher 
    ID3v22Publisher = 94

    ' Track number/Track of total/Total tracks
    ID3v22TrackNum = 96

    ' Recording dates 
    ID3v22RecordingDates = 98

    ' Size bytes 
    ID3v22SizeBytes = 100

    ' International standard recording code (ISRC) 
    ID3v22InternationalStandardRecordingCode = 102

    ' Software/Hardware and settings used for encoding
    ID3v22EncoderSettings = 104
End Enum
