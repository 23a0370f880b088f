''' <summary>
''' The ID3v2 Initial Key text encoding frame.
''' </summary>
Public MustInherit Class ID3v2InitialKeyFrame

  Inherits ID3v2TextEncodingFrame

#Region "Member Variables"

  ''' <summary>
  ''' Short name and longer description passed by every constructor, so all Initial Key frames, in
  ''' any version, share both.
  ''' </summary>
  Private Const msNAME As String = "Initial Key"
  Private Const msDESCRIPTION As String = "Initial key"

#End Region

#Region "Construction"

  ''' <summary>
  ''' Decode path: the subclass's fixed type, ID and version, plus the raw bytes, go to the text
  ''' frame base together with this class's name and description.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, _
    ByVal frameBytes As Byte())

    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      frameBytes)

  End Sub

  ''' <summary>
  ''' The encoding is chosen by the caller and no text is set.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, _
    ByVal textEncodingType As TextEncodingTypes)

    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      textEncodingType)

  End Sub

  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, _
    ByVal initialKey As String)

    ' Fixes ISO-8859-1 before any text exists, so the key is stored in a frame whose encoding is
    ' already chosen.
    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      TextEncodingTypes.ISO88591)

    Me.Text = initialKey

  End Sub

#End Region

#Region "Public Methods"

  ''' <summary>
  ''' Alias for the inherited Text: setting InitialKey to "F#m" makes Text return "F#m", and the
  ''' reverse also holds.
  ''' </summary>
  Public Property InitialKey() As String
    Get
      Return Text
    End Get
    Set(ByVal Value As String)
      Text = Value
    End Set
  End Property

#End Region

End Class
