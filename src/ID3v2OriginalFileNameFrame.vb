''' <summary>
''' The ID3v2 Original file name text encoding frame.
''' </summary>
Public MustInherit Class ID3v2OriginalFileNameFrame

  Inherits ID3v2TextEncodingFrame

#Region "Member Variables"

  ''' <summary>
  ''' Name and description handed to the base by all three constructors.
  ''' </summary>
  Private Const msNAME As String = "Original File Name"
  Private Const msDESCRIPTION As String = "Original file name"

#End Region

#Region "Construction"

  ''' <summary>
  ''' Decode path: the subclass's type, ID and version, plus the raw bytes, pass with this class's
  ''' name and description to the text frame base.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, _
    ByVal frameBytes As Byte())

    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      frameBytes)

  End Sub

  ''' <summary>
  ''' No file name yet; the encoding is always ISO-8859-1, with no choice offered.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions)

    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      TextEncodingTypes.ISO88591)

  End Sub

  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, _
    ByVal originalFileName As String)

    ' Sets ISO-8859-1, then stores the file name as Text; the base must exist before Text is
    ' written.
    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      TextEncodingTypes.ISO88591)

    Me.Text = originalFileName

  End Sub

#End Region

#Region "Public Methods"

  ''' <summary>
  ''' Maps both ways onto the inherited Text, so OriginalFileName and Text always agree.
  ''' </summary>
  Public Property OriginalFileName() As String
    Get
      Return Text
    End Get
    Set(ByVal Value As String)
      Text = Value
    End Set
  End Property

#End Region

End Class
