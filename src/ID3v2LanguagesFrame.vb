''' <summary>
''' The ID3v2 Languages text encoding frame.
''' </summary>
Public MustInherit Class ID3v2LanguagesFrame

  Inherits ID3v2TextEncodingFrame

#Region "Member Variables"

  ''' <summary>
  ''' Display name and description shared by every Languages frame and passed to the base by each
  ''' constructor.
  ''' </summary>
  Private Const msNAME As String = "Language(s)"
  Private Const msDESCRIPTION As String = "Language(s) spoken or sung in " & _
    "audio"

#End Region

#Region "Construction"

  ''' <summary>
  ''' Decode path: the subclass's type, ID and version, plus the raw bytes, reach the text frame
  ''' base with this class's name and description.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, _
    ByVal frameBytes As Byte())

    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      frameBytes)

  End Sub

  ''' <summary>
  ''' No text is set; the encoding is always ISO-8859-1.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions)

    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      TextEncodingTypes.ISO88591)

  End Sub

  ''' <summary>
  ''' Public, yet reachable only from subclasses because the class is MustInherit. It sets
  ''' ISO-8859-1 first, then stores the languages as Text.
  ''' </summary>
  Public Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, _
    ByVal languages As String)

    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      TextEncodingTypes.ISO88591)

    Me.Text = languages

  End Sub

#End Region

#Region "Public Methods"

  ''' <summary>
  ''' Maps directly to the inherited Text in both directions.
  ''' </summary>
  Public Property Languages() As String
    Get
      Return Text
    End Get
    Set(ByVal Value As String)
      Text = Value
    End Set
  End Property

#End Region

End Class
