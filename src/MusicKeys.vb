''' <summary>
''' The musical keys that can be given as the initial key of a track.
''' </summary>
Public Enum MusicKeys
    ''' <summary>
    ''' Major naturals 0-6, flats 7-13 and sharps 14-20, then the same three groups in minor at
    ''' 21-41 and Offkey at 42. Each group runs from A to G.
    ''' </summary>
    A = 0
    B = 1
    C = 2
    D = 3
    E = 4
    F = 5
    G = 6
    AFlat = 7
    BFlat = 8
    CFlat = 9
    DFlat = 10
    EFlat = 11
    FFlat = 12
    GFlat = 13
    ASharp = 14
    BSharp = 15
    CSharp = 16
    DSharp = 17
    ESharp = 18
    FSharp = 19
    GSharp = 20
    AMinor = 21
    BMinor = 22
    CMinor = 23
    DMinor = 24
    EMinor = 25
    FMinor = 26
    GMinor = 27
    AFlatMinor = 28
    BFlatMinor = 29
    CFlatMinor = 30
    DFlatMinor = 31
    EFlatMinor = 32
    FFlatMinor = 33
    GFlatMinor = 34
    ASharpMinor = 35
    BSharpMinor = 36
    CSharpMinor = 37
    DSharpMinor = 38
    ESharpMinor = 39
    FSharpMinor = 40
    GSharpMinor = 41
    Offkey = 42
End Enum
