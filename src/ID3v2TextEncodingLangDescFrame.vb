Imports System.IO

''' <summary>
''' This class represents ID3v2 frames that take the following form:
''' 
''' Text encoding     $xx
''' Language          $xx xx xx 
''' Description       &lt;text string according to encoding&gt; $00 (00)
''' Content           &lt;full text string according to encoding&gt;
''' </summary>
''' <remarks></remarks>
Public MustInherit Class ID3v2TextEncodingLangDescFrame
   Inherits ID3v2TextEncodingLangFrame

   ' Private storage for value of the Description property
   Dim _description As String

   Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, _
      ByVal frameName As String, ByVal frameDescription As String, ByVal tagVersion As ID3v2TagVersions, _
      ByVal textEncodingType As TextEncodingTypes)

      MyBase.New(frameType, frameID, frameName, frameDescription, tagVersion, textEncodingType)

      Me._description = String.Empty

   End Sub

   ''' <summary>
   ''' Layout is byte 0 encoding, bytes 1-3 language, then description and text from byte 4. Parse
   ''' errors go into Exceptions instead of being thrown, so a bad frame still yields an object.
   ''' </summary>
   Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, _
      ByVal frameName As String, ByVal frameDescription As String, ByVal tagVersion As ID3v2TagVersions, _
      ByVal frameBytes As Byte())

      ' Call the base's constructor.
      MyBase.New(frameType, frameID, frameName, frameDescription, tagVersion, _
         TextEncodingTypes.ISO88591)

      Try
         ' Get text enconing type from the first byte in the array.
         Dim encodingType As TextEncodingTypes = CType(frameBytes(0), TextEncodingTypes)
         Me.TextEncodingType = encodingType

         ' Get language from the next three bytes in array.
         Dim languageChars As Char() = getISO88591Encoding().GetChars(frameBytes, 1, 3)
         Dim language As String

         ' A bad language code is not fatal: language becomes empty and description and text are
         ' still parsed.
         Try
            language = SetLanguage(Me, languageChars)
         Catch ex As ID3v2InvalidLanguageCodeException
            language = String.Empty
            Me.Exceptions.Add(ex)
         End Try

         ' Get description and text from remaining bytes in array.
         Dim descriptionAndTextBytes As Byte() = SubArray(frameBytes, 4)
         Dim descAndText As DescTextPair = SetDescriptionAndText(Me, _
            descriptionAndTextBytes, encodingType)

         ' Store the description and text.
         With Me
            .Language = language
            .Description = descAndText.Description
            .Text = descAndText.Text
         End With
      Catch ex As ID3TagException
         Me.Exceptions.Add(ex)
      Catch ex As Exception
         Me.Exceptions.Add(New ID3v2InvalidFrameDataException(Me))
      End Try
   End Sub

   Public Property Description() As String
      Get
         Return Me._description
      End Get
      Set(ByVal Value As String)
         Me._description = Value
      End Set
   End Property

   Public Overrides Function ToString() As String
      Return String.Format("Text: {0}; Description: {1}; Language: {2}; Text Encoding: {3}", _
            Me.Text.AsDisplayString(), Me._description.AsDisplayString(), _
            Me.Language.AsDisplayString(), Me.TextEncodingType)
   End Function

   ''' <summary>
   ''' Write order must match the parsing constructor: encoding byte, language, description, text.
   ''' </summary>
   Friend Overrides Function GetFrameBytes() As Byte()
      ' I'm using a memory stream here to build the frame content (minus the frame
      ' header) and return the stream's buffer.
      Dim stream As New MemoryStream
      Dim writer As New BinaryWriter(stream)

      ' The parser reads exactly three language bytes, so this string must encode to three
      ' ISO-8859-1 bytes or later offsets shift.
      Dim languageStr As String = GetLanguageAsString(Me.Language)

      Dim languageCodeBytes As Byte() = getISO88591Encoding().GetBytes(languageStr)
      Dim descriptionBytes As Byte() = StringToBytes(Me, Me.Description, Me.TextEncodingType)
      Dim textBytes As Byte() = StringToBytesNoTerminator(Me, Me.Text, Me.TextEncodingType)

      With writer
         .Write(CByte(Me.TextEncodingType))
         .Write(languageCodeBytes)
         .Write(descriptionBytes)
         .Write(textBytes)
      End With

      ' After this sub exits, the stream is destroyed.  The stream's internal buffer
      ' will remain in existence and is returned by this function at the end.
      Return stream.ToArray

   End Function

End Class
