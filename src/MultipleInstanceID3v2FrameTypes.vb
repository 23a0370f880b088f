''' <summary>
''' Only look at Frames that can exist more than once in an ID3V2 tag.
''' </summary>
Public Enum MultipleInstanceID3v2FrameTypes
    ''' <summary>
    ''' The values are the same numbers used by the matching members of ID3v23FrameTypes, so a value
    ''' can be cast between the two enums; the ID3v2.3 entries are odd below 128, and the 128-and-up
    ''' values exist only for ID3v2.3.
    ''' </summary>
    ID3v23NonStandard = 107
    ID3v23Private = 134
    ID3v23CommercialInformationWebAddress = 115
    ID3v23OfficialArtistWebAddress = 121
    ID3v23LinkedInformation = 23
    ID3v23Picture = 11
    ID3v23GeneralEncapsulatedObject = 19
    ID3v23UserDefinedText = 105
    ID3v23UserDefinedWebAddress = 109
    ID3v23Popularimeter = 31
    ID3v23SynchronizedLyrics = 39
    ID3v23UnsyncedLyrics = 113
    ID3v23Comments = 13
    ID3v23AudioEncryption = 9
    ID3v23UniqueFileID = 111
    ID3v23EncryptionMethodRegistration = 138
    ID3v23GroupIdentificationRegistration = 136
    ''' <summary>
    ''' Each ID3v2.2 entry is one more than its ID3v2.3 counterpart and equals the matching
    ''' ID3v22FrameTypes value, for example 107 and 108 for NonStandard.
    ''' </summary>
    ID3v22NonStandard = 108
    ID3v22LinkedInformation = 24
    ID3v22Picture = 12
    ID3v22GeneralEncapsulatedObject = 20
    ID3v22UserDefinedText = 106
    ID3v22Popularimeter = 32
    ID3v22SynchronizedLyrics = 40
    ID3v22UniqueFileID = 112
    ID3v22Comments = 14
    ID3v22AudioEncryption = 10
End Enum
