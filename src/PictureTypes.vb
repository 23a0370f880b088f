'$00 Other
'$01 32x32 pixels 'file icon' (PNG only)
'$02 Other file icon
'$03 Cover (front)
'$04 Cover (back)
'$05 Leaflet page
'$06 Media (e.g. label side of CD)
'$07 Lead artist/lead performer/soloist
'$08 Artist/performer
'$09 Conductor
'$0A Band/Orchestra
'$0B Composer
'$0C Lyricist/text writer
'$0D Recording Location
'$0E During recording
'$0F During performance
'$10 Movie/video screen capture
'$11 A bright coloured fish
'$12 Illustration
'$13 Band/artist logotype
'$14 Publisher/Studio logotype
''' <summary>
''' The different types of pictures that might be attached to an audio file 
''' </summary>
''' <remarks>All the different types of pictures that might be attached to an audio file.
''' </remarks>
Public Enum PictureTypes As Byte
    ''' <summary>
    ''' Values equal the one-byte codes $00 to $14 in the list above, so a byte casts straight
    ''' to a member. Bytes above 20 have no name, and each name follows its listed meaning.
    ''' </summary>
    Other = 0
    FileIcon = 1
    OtherFileIcon = 2
    CoverFront = 3
    CoverBack = 4
    Leaflet = 5
    Media = 6
    LeadArtist = 7
    Artist = 8
    Conductor = 9
    Band = 10
    Composer = 11
    Lyricist = 12
    RecordingLocation = 13
    DuringRecording = 14
    DuringPerformance = 15
    VideoScreenCapture = 16
    BrightColouredFish = 17
    Illustration = 18
    BandLogo = 19
    PublisherLogo = 20
End Enum
