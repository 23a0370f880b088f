''' <summary>
''' The ID3v2 Original artist(s)/performer(s) text encoding frame.
''' </summary>
Public MustInherit Class ID3v2OriginalArtistFrame

  Inherits ID3v2TextEncodingFrame

#Region "Member Variables"

  ''' <summary>
  ''' Display name; the description below is the fuller label. Both are passed by every constructor.
  ''' </summary>
  Private Const msNAME As String = "Original Artist"

  Private Const msDESCRIPTION As String = "Original artist(s)/" & _
    "performer(s)"

#End Region

#Region "Construction"

  ''' <summary>
  ''' Decode path: the subclass's type, ID and version, plus the raw bytes, go to the text frame
  ''' base together with this class's name and description.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, _
    ByVal frameBytes As Byte())

    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      frameBytes)

  End Sub

  ''' <summary>
  ''' Lets the caller set the encoding and leaves the artist empty until OriginalArtist or Text is
  ''' written.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, _
    ByVal textEncodingType As TextEncodingTypes)

    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      textEncodingType)

  End Sub

  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, _
    ByVal originalArtist As String)

    ' ISO-8859-1 is fixed first, then the artist is assigned, so the text always lands in a frame
    ' whose encoding is set.
    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      TextEncodingTypes.ISO88591)

    Me.Text = originalArtist

  End Sub

#End Region

#Region "Public Methods"

  ''' <summary>
  ''' Reads and writes the inherited Text, so the two always match.
  ''' </summary>
  Public Property OriginalArtist() As String
    Get
      Return Text
    End Get
    Set(ByVal Value As String)
      Text = Value
    End Set
  End Property

#End Region

End Class
