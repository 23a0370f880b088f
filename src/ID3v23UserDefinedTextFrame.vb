''' <summary>
''' Builds user-defined text frames for ID3v23 under ID "TXXX", passing a fixed name and description
''' to the shared encoding-and-description base. The public UserDefinedText property is a plain
''' alias for the base's Text.
''' </summary>
Public Class ID3v23UserDefinedTextFrame
   Inherits ID3v2TextEncodingDescFrame

   Const _frameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23UserDefinedText
   Const _frameID As String = "TXXX"
   Const _frameName As String = "User Text"
   Const _frameDescription As String = "User-defined text information"
   Const _tagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

   Friend Sub New(ByVal frameBytes As Byte())
      MyBase.New(_frameType, _frameID, _frameName, _frameDescription, _tagVersion, frameBytes)
   End Sub

   Public Sub New(ByVal textEncodingType As TextEncodingTypes)
      MyBase.New(_frameType, _frameID, _frameName, _frameDescription, _tagVersion, textEncodingType)
   End Sub

   ''' <summary>
   ''' Given only text, the frame starts with ISO88591 encoding; to use another encoding, call the
   ''' encoding constructor and then set UserDefinedText.
   ''' </summary>
   Public Sub New(ByVal userDefinedText As String)
      MyBase.New(_frameType, _frameID, _frameName, _frameDescription, _tagVersion, TextEncodingTypes.ISO88591)
      Me.Text = userDefinedText
   End Sub

   ''' <summary>
   ''' Reads and writes the same storage as Text, so a change through either name changes the frame
   ''' content.
   ''' </summary>
   Public Property UserDefinedText() As String
      Get
         Return Me.Text
      End Get
      Set(ByVal Value As String)
         Me.Text = Value
      End Set
   End Property

End Class ' ID3v23UserDefinedTextFrame
