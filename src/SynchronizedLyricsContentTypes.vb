''' <summary>
''' the different types of information that are possible within Synchronized Lyrics
''' </summary>
''' <remarks>There are numerous possible values for the Sync Lyrics Content Type byte that indicates *what* type of information is being given in the lyrics.</remarks>
Public Enum SynchronizedLyricsContentTypes As Byte
    ''' <summary>
    ''' Backed by Byte to match the one-byte content type field; bytes above 6 have no name.
    ''' </summary>
    Other = 0
    Lyrics = 1
    TextTranscription = 2
    MovementPartName = 3
    Events = 4
    Chord = 5
    TriviaPopUp = 6
End Enum
