''' <summary>
''' The ID3v2 Lyricist/text writer text encoding frame.
''' </summary>
Public MustInherit Class ID3v2LyricistFrame

  Inherits ID3v2TextEncodingFrame

#Region "Member Variables"

  ''' <summary>
  ''' Name and description given to the base by all three constructors.
  ''' </summary>
  Private Const msNAME As String = "Lyricist"
  Private Const msDESCRIPTION As String = "Lyricist/text writer"

#End Region

#Region "Construction"

  ''' <summary>
  ''' Decode path: the subclass's type, ID and version, plus the raw bytes, pass to the text frame
  ''' base along with this class's name and description.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, _
    ByVal frameBytes As Byte())

    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      frameBytes)

  End Sub

  ''' <summary>
  ''' The caller picks the encoding; the text stays unset until Lyricist or Text is assigned.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, _
    ByVal textEncodingType As TextEncodingTypes)

    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      textEncodingType)

  End Sub

  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, _
    ByVal lyricist As String)

    ' ISO-8859-1 is fixed before the lyricist is assigned, so this constructor never uses another
    ' encoding.
    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      TextEncodingTypes.ISO88591)

    Me.Text = lyricist

  End Sub

#End Region

#Region "Public Methods"

  ''' <summary>
  ''' Alias for the inherited Text; Lyricist = "A" makes Text return "A".
  ''' </summary>
  Public Property Lyricist() As String
    Get
      Return Text
    End Get
    Set(ByVal Value As String)
      Text = Value
    End Set
  End Property

#End Region

End Class
