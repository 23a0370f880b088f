''' <summary>
''' Chooses which Frame Format to use when writing the MCDI frame.
''' </summary>
''' <remarks>The Windows Media Player style, while a hack, at least will let the disc ID info be displayed in many more programs.</remarks>
Public Enum MCDIFrameFormats
    ' Choosing Standard will write the MCDI frame as you want it to be.
    ID3Standard


    ' Using Windows Media style will make your MCDI frame marked hidden.
    WindowsMediaPlayer
End Enum
