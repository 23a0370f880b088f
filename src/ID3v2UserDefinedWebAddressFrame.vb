''' <summary>
''' ID3 v2 frame that contains a web page defined by the user.
''' </summary>
Public MustInherit Class ID3v2UserDefinedWebAddressFrame
  Inherits ID3v2TextEncodingFrame

  ''' <summary>
  ''' This frame name and description are shared by every subclass, because each constructor below
  ''' passes them to the base class.
  ''' </summary>
  Private Const UserDefinedWebAddressFrameName As String = "User-Defined Web Page"
  Private Const UserDefinedWebAddressFrameDescription As String = "Web page defined by the user"

#Region "Data Members"
  ''' <summary>
  ''' The description is kept here, while the address lives in the inherited Text.
  ''' </summary>
  Private _description As String
#End Region

#Region "Constructors"
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions)
    MyBase.New(frameType, frameID, UserDefinedWebAddressFrameName, UserDefinedWebAddressFrameDescription, tagVersion)
    _description = String.Empty
  End Sub
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal textEncodingType As TextEncodingTypes)
    MyBase.New(frameType, frameID, UserDefinedWebAddressFrameName, UserDefinedWebAddressFrameDescription, tagVersion, textEncodingType)
    _description = String.Empty
  End Sub
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal webAddress As String, ByVal description As String)
    MyBase.New(frameType, frameID, UserDefinedWebAddressFrameName, UserDefinedWebAddressFrameDescription, tagVersion, TextEncodingTypes.ISO88591)
    _description = String.Empty
    ' The WebAddress setter writes Text, and the description is then stored directly, so it
    ' bypasses the null-trimming Description setter.
    Me.WebAddress = webAddress
    _description = description
  End Sub
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal frameBytes As Byte())
    MyBase.New(frameType, frameID, UserDefinedWebAddressFrameName, UserDefinedWebAddressFrameDescription, tagVersion)
    _description = String.Empty

    ' Byte 0 holds the encoding and is cast without any check, so a value other than the two
    ' handled encodings matches no Case and nothing is parsed.
    Dim frameTextEncoding As TextEncodingTypes = CType(frameBytes(0), TextEncodingTypes)
    TextEncodingType = frameTextEncoding

    Try
      Dim textBytes() As Byte = SubArray(frameBytes, 1)

      Select Case frameTextEncoding
        Case TextEncodingTypes.ISO88591
          ' A leading zero means the description is empty and the address starts at offset 1. For
          ' example, textBytes 00 61 62 gives Text "ab".
          If textBytes(0) = 0 Then
            Text = BytesToString(Me, textBytes, 1, frameTextEncoding).TrimEnd(ControlChars.NullChar)
          Else
            ' The first zero byte ends the description. For example, textBytes 78 00 61 gives
            ' terminatorIndex 1, Description "x" and address "a". The address is always decoded as
            ' ISO-8859-1, whatever the frame's encoding.
            Dim terminatorIndex As Integer = Array.IndexOf(textBytes, c_byteNull)
            If terminatorIndex > -1 Then
              Description = BytesToString(Me, textBytes, 0, terminatorIndex, frameTextEncoding)
              Text = New String(getISO88591Encoding().GetChars(textBytes, terminatorIndex + 1, textBytes.Length - terminatorIndex - 1))
            Else
              Throw New ID3v2InvalidFrameDataException(Me)
            End If
          End If

        Case TextEncodingTypes.Unicode
          ' Two zero bytes mean the description is empty. Because And evaluates both sides, a
          ' textBytes shorter than two bytes throws here, and the general Catch reports it.
          If textBytes(0) = 0 And textBytes(1) = 0 Then
            Text = BytesToString(Me, textBytes, 2, frameTextEncoding)
          Else
            ' The address starts two bytes past the Unicode terminator and is read as ISO-8859-1.
            Dim terminatorIndex As Integer = FindTextTerminatorIndex(textBytes, 0, TextEncodingTypes.Unicode)
            If terminatorIndex > -1 Then
              Description = BytesToString(Me, textBytes, 0, terminatorIndex, frameTextEncoding)
              Text = New String(getISO88591Encoding().GetChars(textBytes, terminatorIndex + 2, textBytes.Length - terminatorIndex - 2))
            Else
              Throw New ID3v2InvalidFrameDataException(Me)
            End If
          End If
      End Select

    Catch ex As ID3TagException
      ' Parse errors are stored rather than thrown, so a malformed frame still gets constructed.
      ' An ID3TagException is kept as it is, and any other exception, such as an index past the
      ' end of the array, is recorded as ID3v2InvalidFrameDataException.
      Exceptions.Add(ex)
    Catch ex As Exception
      Exceptions.Add(New ID3v2InvalidFrameDataException(Me))
    End Try
  End Sub
#End Region

#Region "Public Properties"
  ''' <summary>
  ''' Gets or sets the web address.
  ''' </summary>
  Public Property WebAddress() As String
    Get
      Return Text
    End Get
    Set(ByVal value As String)
      Text = value
    End Set
  End Property
  ''' <summary>
  ''' Gets or sets the description of the web address.
  ''' </summary>
  Public Property Description() As String
    Get
      Return _description
    End Get
    Set(ByVal value As String)
      ' Nulls are stripped from both ends. A Nothing value makes Trim throw, so callers must pass
      ' a string.
      _description = value.Trim(ControlChars.NullChar)
    End Set
  End Property
#End Region

  Public Overrides Function ToString() As String
    Return String.Format("{0}: {1}; Description: {2}; Text Encoding: {3}", FrameName, Text.AsDisplayString(), Description.AsDisplayString(), TextEncodingType)
  End Function

  Friend Overrides Function GetFrameBytes() As Byte()
    Dim frameByteStream As New IO.MemoryStream()
    Dim frameBinaryWriter As New IO.BinaryWriter(frameByteStream)

    ' The output mirrors the parser: the encoding byte, then the description in the frame encoding
    ' through the terminating variant, then the address in ISO-8859-1 with no terminator, running
    ' to the end of the frame.
    Dim descriptionBytes() As Byte = StringToBytes(Me, Description, TextEncodingType)
    Dim webAddressBytes() As Byte = StringToBytesNoTerminator(Me, Text, TextEncodingTypes.ISO88591)

    With frameBinaryWriter
      .Write(CByte(TextEncodingType))
      .Write(descriptionBytes)
      .Write(webAddressBytes)
    End With

    Return frameByteStream.ToArray()
  End Function

  Public Overrides ReadOnly Property IsSet() As Boolean
    Get
      ' The address must be non-empty; the description may be empty. In VB, a Nothing string
      ' compares equal to String.Empty, so Nothing counts as unset.
      If WebAddress <> String.Empty Then
        Return True
      End If
      Return False
    End Get
  End Property

End Class
