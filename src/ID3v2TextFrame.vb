' Holds a frame whose whole body is one text string. The body is decoded from bytes and encoded
' back through getISO88591Encoding, with no encoding byte or terminator. The byte-array
' constructor fills Text when a tag is read, GetFrameBytes produces the body when it is written,
' and IsSet reports whether there is any text to write.
Imports System.Text

'''<summary>
''' This class represents ID3v2 frames whose content is a text string.
'''</summary>
Public MustInherit Class ID3v2TextFrame
   Inherits ID3v2Frame

   ' Private storage for the Text property value.
   Dim _text As String

   Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, _
      ByVal frameName As String, ByVal frameDescription As String, ByVal tagVersion As ID3v2TagVersions)

      MyBase.New(frameType, frameID, frameName, frameDescription, tagVersion)

   End Sub

   Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, _
      ByVal frameName As String, ByVal frameDescription As String, ByVal tagVersion As ID3v2TagVersions, _
      ByVal frameBytes As Byte())

      MyBase.New(frameType, frameID, frameName, frameDescription, tagVersion)

      ' Every byte of the body is decoded into Text, so any leading or trailing bytes become part
      ' of the string.
      Me.Text = New String(getISO88591Encoding().GetChars(frameBytes))

   End Sub

   Protected Property Text() As String
      Get
         Return Me._text
      End Get
      Set(ByVal Value As String)
         Me._text = Value
      End Set
   End Property

   Friend Overrides Function GetFrameBytes() As Byte()
      Return getISO88591Encoding().GetBytes(Me._text)
   End Function

   ''' <summary>
   ''' In Visual Basic, comparing Nothing with String.Empty gives True, so a frame built without
   ''' text also counts as not set.
   ''' </summary>
   Public Overrides ReadOnly Property IsSet() As Boolean
      Get
         Return Not (Me._text = String.Empty)
      End Get
   End Property

   Public Overrides Function ToString() As String
      Return String.Format("Text: {0}", Me._text.AsDisplayString())
   End Function

End Class
