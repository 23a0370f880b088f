''' <summary>
''' The different position units of the synchronized lyrics... either MPEG frames or milliseconds.
''' </summary>
Public Enum SynchronizedLyricsPositionUnits As Byte
    ''' <summary>
    ''' Numbering starts at 1, so a zero byte has no name.
    ''' </summary>
    MPEGFrames = 1
    Milliseconds = 2
End Enum
