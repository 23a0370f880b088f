''' <summary>
''' The ID3v2 Media type text encoding frame.
''' </summary>
Public MustInherit Class ID3v2MediaTypeFrame

  Inherits ID3v2TextEncodingFrame

#Region "Member Variables"

  ''' <summary>
  ''' Display name and description handed to the base by every constructor.
  ''' </summary>
  Private Const msNAME As String = "Media Type"
  Private Const msDESCRIPTION As String = "Media type"

#End Region

#Region "Construction"

  ''' <summary>
  ''' Decode path: the subclass's type, ID and version, plus the raw bytes, go with this class's
  ''' name and description to the text frame base.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, _
    ByVal frameBytes As Byte())

    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      frameBytes)

  End Sub

  ''' <summary>
  ''' Leaves the text unset and always uses ISO-8859-1.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
  ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions)

    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      TextEncodingTypes.ISO88591)

  End Sub

  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, _
    ByVal mediaType As String)

    ' Sets ISO-8859-1 first, then stores the media type as Text.
    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      TextEncodingTypes.ISO88591)

    Me.Text = mediaType

  End Sub

#End Region

#Region "Public Methods"

  ''' <summary>
  ''' Reads and writes the inherited Text, so MediaType and Text never differ.
  ''' </summary>
  Public Property MediaType() As String
    Get
      Return Text
    End Get
    Set(ByVal Value As String)
      Text = Value
    End Set
  End Property

#End Region

End Class
