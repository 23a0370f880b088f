''' <summary>
''' Since the VBR Info field contains optional data, specifying which field exists in the exception constructor
''' </summary>
Public Enum VBRInfoFields
    ''' <summary>
    ''' Passed to the field-missing exception to name the field; values run from 0 to 4.
    ''' </summary>
    FrameCount
    Size
    TableOfContents
    QualityRating
    Duration
End Enum
