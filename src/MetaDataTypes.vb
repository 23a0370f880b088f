''' <summary>
''' identifies the different types of metadata in music files
''' </summary>
Public Enum MetaDataTypes
    ''' <summary>ID3v1 tag at the end of the file</summary>
    ID3v1Tag
    ''' <summary>ID3v2 tag at the beginning of the file</summary>
    ID3v2Tag
    ''' <summary>MPEG info that is the first frame of the file</summary>
    MPEGInfo
End Enum
