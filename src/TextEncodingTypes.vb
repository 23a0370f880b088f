''' <summary>
''' The type of encoding in which various ID3v2 frames will be encoded.
''' </summary>
Public Enum TextEncodingTypes As Byte
    ' Text string is a null-terminated string of ISO 8859-1 characters (one byte).
    ' If the string can fit into the ISO 8859-1, use it.
    ISO88591 = 0

    ' Text string is a null-terminated string of UTF-16 encoded Unicode (16 bits).
    Unicode = 1
End Enum
