Imports System.Runtime.CompilerServices
Imports System.Text

''' <summary>
''' The helpers the tags and frames share: text in the ID3v2 encodings, big-endian numbers,
''' sub-arrays, three-character codes, number parsing and display strings. Encoding 0 is
''' ISO-8859-1, one byte a character, ended by 00; encoding 1 is UTF-16 with a byte-order mark,
''' ended by 00 00. The frame passed to a text helper is used only to build its exceptions.
''' </summary>
Friend Module Utility

    Friend Const c_byteNull As Byte = 0

    Private ReadOnly ISO88591 As Encoding = Encoding.GetEncoding("ISO-8859-1")

    Private ReadOnly UnicodeByteOrderMark As Byte() = {&HFF, &HFE}

#Region "Encodings, terminators and codes"

    ''' <summary>
    ''' One byte a character, so the tag readers can read frame IDs and ID3v1 fields as chars.
    ''' </summary>
    Friend Function getISO88591Encoding() As Encoding
        Return ISO88591
    End Function

    Friend Function PaddingByte() As Byte
        Return 0
    End Function

    Friend Function GetTextTerminatorSize(ByVal textEncoding As TextEncodingTypes) As Integer
        If textEncoding = TextEncodingTypes.Unicode Then
            Return 2
        Else
            Return 1
        End If
    End Function

    ''' <summary>
    ''' The index where the next terminator begins, or -1. A Unicode terminator is looked for only
    ''' on character boundaries counted from start.
    ''' </summary>
    <Extension()> _
    Friend Function FindTextTerminatorIndex(ByVal bytes As Byte(), ByVal start As Integer, ByVal textEncoding As TextEncodingTypes) As Integer
        If textEncoding <> TextEncodingTypes.Unicode Then
            Return Array.IndexOf(bytes, c_byteNull, start)
        End If
        For index As Integer = start To bytes.Length - 2 Step 2
            If bytes(index) = c_byteNull AndAlso bytes(index + 1) = c_byteNull Then
                Return index
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The value of an unset three-character code: three NUL characters.
    ''' </summary>
    Friend Function GetEmptyCharArray() As Char()
        Return New Char() {ControlChars.NullChar, ControlChars.NullChar, ControlChars.NullChar}
    End Function

    ''' <summary>
    ''' The language as the three characters a frame holds; an empty language gives three NULs.
    ''' </summary>
    Friend Function GetLanguageAsString(ByVal language As String) As String
        Return (language & String.Empty).PadRight(3, ControlChars.NullChar).Substring(0, 3)
    End Function

    ''' <summary>
    ''' The language code read from a frame: three letters, or an empty string for three NULs.
    ''' Anything else throws ID3v2InvalidLanguageCodeException.
    ''' </summary>
    Friend Function SetLanguage(ByVal frame As ID3v2Frame, ByVal languageChars As Char()) As String
        Dim language As New String(languageChars)
        If language = New String(GetEmptyCharArray()) Then
            Return String.Empty
        ElseIf language.Length = 3 AndAlso Array.TrueForAll(languageChars, AddressOf Char.IsLetter) Then
            Return language
        Else
            Throw New ID3v2InvalidLanguageCodeException(frame, language)
        End If
    End Function

#End Region

#Region "Text"

    ''' <summary>
    ''' Decodes count bytes from start. An encoding other than 0 or 1 throws
    ''' ID3v2InvalidTextEncodingException; Unicode text without its byte-order mark throws
    ''' ID3v2InvalidUnicodeByteOrderException, and big-endian text
    ''' ID3v2UnsupportedUnicodeByteOrderException.
    ''' </summary>
    Friend Function BytesToString(ByVal frame As ID3v2Frame, ByVal bytes As Byte(), ByVal start As Integer, ByVal count As Integer, ByVal textEncoding As TextEncodingTypes) As String
        Select Case textEncoding
            Case TextEncodingTypes.ISO88591
                Return ISO88591.GetString(bytes, start, count)
            Case TextEncodingTypes.Unicode
                If count = 0 Then
                    Return String.Empty
                ElseIf count >= 2 AndAlso bytes(start) = &HFF AndAlso bytes(start + 1) = &HFE Then
                    Return Encoding.Unicode.GetString(bytes, start + 2, count - 2)
                ElseIf count >= 2 AndAlso bytes(start) = &HFE AndAlso bytes(start + 1) = &HFF Then
                    Throw New ID3v2UnsupportedUnicodeByteOrderException(frame)
                Else
                    Throw New ID3v2InvalidUnicodeByteOrderException(frame)
                End If
            Case Else
                Throw New ID3v2InvalidTextEncodingException(frame, textEncoding)
        End Select
    End Function

    ''' <summary>
    ''' Decodes from start to the end of the array.
    ''' </summary>
    Friend Function BytesToString(ByVal frame As ID3v2Frame, ByVal bytes As Byte(), ByVal start As Integer, ByVal textEncoding As TextEncodingTypes) As String
        Return BytesToString(frame, bytes, start, bytes.Length - start, textEncoding)
    End Function

    ''' <summary>
    ''' Splits "description, terminator, text"; trailing NULs are trimmed from the text. Bytes with
    ''' no terminator throw ID3v2InvalidFrameDataException.
    ''' </summary>
    Friend Function SetDescriptionAndText(ByVal frame As ID3v2Frame, ByVal bytes As Byte(), ByVal textEncoding As TextEncodingTypes) As DescTextPair
        Dim terminatorIndex As Integer = FindTextTerminatorIndex(bytes, 0, textEncoding)
        If terminatorIndex < 0 Then
            Throw New ID3v2InvalidFrameDataException(frame)
        End If
        Dim description As String = BytesToString(frame, bytes, 0, terminatorIndex, textEncoding)
        Dim text As String = BytesToString(frame, bytes, terminatorIndex + GetTextTerminatorSize(textEncoding), textEncoding)
        Return New DescTextPair(description, text.TrimEnd(ControlChars.NullChar))
    End Function

    ''' <summary>
    ''' Encodes the text followed by its terminator. Nothing is written as an empty string.
    ''' </summary>
    Friend Function StringToBytes(ByVal frame As ID3v2Frame, ByVal text As String, ByVal textEncoding As TextEncodingTypes) As Byte()
        Dim textBytes As Byte() = StringToBytesNoTerminator(frame, text, textEncoding)
        Dim bytes(textBytes.Length + GetTextTerminatorSize(textEncoding) - 1) As Byte
        textBytes.CopyTo(bytes, 0)
        Return bytes
    End Function

    ''' <summary>
    ''' Encodes the text alone, Unicode with its byte-order mark.
    ''' </summary>
    Friend Function StringToBytesNoTerminator(ByVal frame As ID3v2Frame, ByVal text As String, ByVal textEncoding As TextEncodingTypes) As Byte()
        Select Case textEncoding
            Case TextEncodingTypes.ISO88591
                Return ISO88591.GetBytes(text & String.Empty)
            Case TextEncodingTypes.Unicode
                Dim textBytes As Byte() = Encoding.Unicode.GetBytes(text & String.Empty)
                Dim bytes(UnicodeByteOrderMark.Length + textBytes.Length - 1) As Byte
                UnicodeByteOrderMark.CopyTo(bytes, 0)
                textBytes.CopyTo(bytes, UnicodeByteOrderMark.Length)
                Return bytes
            Case Else
                Throw New ID3v2InvalidTextEncodingException(frame, textEncoding)
        End Select
    End Function

    Friend Function StripZeroBytes(ByVal value As String) As String
        Return (value & String.Empty).Replace(ControlChars.NullChar, String.Empty)
    End Function

    ''' <summary>
    ''' The text shown for a value; a missing value shows as an empty string.
    ''' </summary>
    <Extension()> _
    Friend Function AsDisplayString(ByVal value As String) As String
        Return value & String.Empty
    End Function

    <Extension()> _
    Friend Function AsDisplayString(Of T As Structure)(ByVal value As Nullable(Of T)) As String
        If value.HasValue Then
            Return value.Value.ToString()
        Else
            Return String.Empty
        End If
    End Function

#End Region

#Region "Numbers and arrays"

    Friend Function SubArray(ByVal bytes As Byte(), ByVal start As Integer) As Byte()
        Return SubArray(bytes, start, bytes.Length - start)
    End Function

    Friend Function SubArray(ByVal bytes As Byte(), ByVal start As Integer, ByVal length As Integer) As Byte()
        Dim result(length - 1) As Byte
        Array.Copy(bytes, start, result, 0, length)
        Return result
    End Function

    ''' <summary>
    ''' Four big-endian bytes as a number; any other length throws ArgumentException.
    ''' </summary>
    Friend Function ConvertFromBigEndian32(ByVal bytes As Byte()) As Integer
        If bytes.Length <> 4 Then
            Throw New ArgumentException("Four bytes are needed.", "bytes")
        End If
        Return (CInt(bytes(0)) << 24) Or (CInt(bytes(1)) << 16) Or (CInt(bytes(2)) << 8) Or bytes(3)
    End Function

    Friend Function ThreeBytesToInteger(ByVal byte0 As Byte, ByVal byte1 As Byte, ByVal byte2 As Byte) As Integer
        Return (CInt(byte0) << 16) Or (CInt(byte1) << 8) Or byte2
    End Function

    Friend Function ConvertFromBigEndian16(ByVal bytes As Byte()) As Short
        Dim value As Integer = (CInt(bytes(0)) << 8) Or bytes(1)
        If value > Short.MaxValue Then
            value -= &H10000
        End If
        Return CShort(value)
    End Function

    Friend Function dwordToFourBytes(ByVal value As Integer) As Byte()
        Return New Byte() {CByte((value >> 24) And &HFF), CByte((value >> 16) And &HFF), CByte((value >> 8) And &HFF), CByte(value And &HFF)}
    End Function

    ''' <summary>
    ''' Puts zero bytes in front until the array is length bytes long; a longer array is returned
    ''' as it is.
    ''' </summary>
    Friend Function dwordToFourBytes(ByVal bytes As Byte(), ByVal length As Integer) As Byte()
        If bytes.Length >= length Then
            Return bytes
        End If
        Dim result(length - 1) As Byte
        bytes.CopyTo(result, length - bytes.Length)
        Return result
    End Function

    Friend Function wordToTwoBytes(ByVal value As Short) As Byte()
        Return New Byte() {CByte((value >> 8) And &HFF), CByte(value And &HFF)}
    End Function

    ''' <summary>
    ''' Blank text gives Nothing; other text that is not a Short throws FormatException or
    ''' OverflowException.
    ''' </summary>
    Friend Function ToNullableShort(ByVal text As String) As Short?
        If (text & String.Empty).Trim() = String.Empty Then
            Return Nothing
        End If
        Return Short.Parse(text)
    End Function

    ''' <summary>
    ''' Blank text gives Nothing; other text that is not a Byte throws FormatException or
    ''' OverflowException.
    ''' </summary>
    <Extension()> _
    Friend Function ParseByte(ByVal text As String) As Byte?
        If (text & String.Empty).Trim() = String.Empty Then
            Return Nothing
        End If
        Return Byte.Parse(text)
    End Function

    ''' <summary>
    ''' A year is either missing or four digits.
    ''' </summary>
    <Extension()> _
    Friend Function IsValidYear(ByVal year As Short?) As Boolean
        Return Not year.HasValue OrElse (year.Value >= 1000 AndAlso year.Value <= 9999)
    End Function

#End Region

End Module

''' <summary>
''' A description and the text that follows it in a frame.
''' </summary>
Friend Structure DescTextPair

    Public Description As String
    Public Text As String

    Public Sub New(ByVal description As String, ByVal text As String)
        Me.Description = description
        Me.Text = text
    End Sub

End Structure
