''' <summary>
''' The different MPEG File Layers
''' </summary>
''' <remarks>The Layers specified in an MPEG Frame Header depend on how much the encoder compressed the signal.</remarks>
Public Enum LayerTypes
    ''' <summary>
    ''' This numbering is the enum's own, with 0 for Unknown and Reserved at 1.
    ''' </summary>
    Unknown = 0
    Reserved = 1
    MPEGLayer1 = 2
    MPEGLayer2 = 3
    MPEGLayer3 = 4
End Enum
