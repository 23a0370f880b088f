''' <summary>
''' The different Major Versions of the ID3v2 Tag
''' </summary>
''' <remarks>The values of this enum match the actual byte values in the tag</remarks>
Public Enum ID3v2TagVersions As Byte
    ''' <summary>
    ''' Values equal the major version byte; other versions have no name.
    ''' </summary>
    ID3v22 = 2
    ID3v23 = 3
End Enum
