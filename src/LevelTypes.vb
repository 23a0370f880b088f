''' <summary>
''' An MPEG Audio Stream version.
''' </summary>
''' <remarks>An MPEG Audio Stream consists of a number of frames of compressed audio samples. The MPEG version number is 
''' read from an MPEG Frame Header, represented by two bits, thereby:
''' 
''' 00 - MPEG Version 2.5
'''         01 - Reserved
''' 
''' 10 - MPEG Version 2 (ISO/IEC 13818-3)
''' 
''' 11 - MPEG Version 1 (ISO/IEC 11172-3)</remarks>
Public Enum LevelTypes
    ''' <summary>
    ''' Values are not the two header bits: MPEG1 is 1 here but 11 in the header, and reserved
    ''' 01 has no member.
    ''' </summary>
    Unknown = 0
    MPEG1 = 1
    MPEG2 = 2
    MPEG2_5 = 3
End Enum
