''' <summary>
''' the different types of emphasis that can be applied to the file during encoding, used to reverse the process during decoding
''' </summary>
''' <remarks>The Emphasis specified in an MPEG Frame Header indicates the type of de-emphasis to be applied to the file on decoding.
''' Emphasis is used in some file formats to provide some form of noise removal. The standard says that 50/15 us Emphasis should be used in 
''' MPEG files. This is stored in two bits as follows;
'''         00 - no emphasis
'''         01 - 50/15 ms
'''         10 - reserved
'''         11 - CCITT j.17</remarks>
Public Enum EmphasisTypes
    ''' <summary>
    ''' Values are one higher than the two header bits (00 is None = 1), and the reserved
    ''' pattern 10 has no member.
    ''' </summary>
    Unknown = 0
    None = 1
    Emphasis5015ms = 2
    CCITTj17 = 3
End Enum
