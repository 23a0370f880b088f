''' <summary>
''' The ID3v2 International Standard Recording Code text encoding frame.
''' </summary>
Public MustInherit Class ID3v2InternationalStandardRecordingCodeFrame

  Inherits ID3v2TextEncodingFrame

#Region "Member Variables"

  ''' <summary>
  ''' Short display name; the description below spells out the full term. Both go to the base from
  ''' every constructor.
  ''' </summary>
  Private Const msNAME As String = "ISR Code"
  Private Const msDESCRIPTION As String = "International Standard " & _
    "Recording Code"

#End Region

#Region "Construction"

  ''' <summary>
  ''' Decode path: the subclass's type, ID and version, plus the raw bytes, pass through with this
  ''' class's name and description.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, _
    ByVal frameBytes As Byte())

    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      frameBytes)

  End Sub

  ''' <summary>
  ''' No text, and the encoding is always ISO-8859-1 with no way to pick another here.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions)

    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      TextEncodingTypes.ISO88591)

  End Sub

  ''' <summary>
  ''' Public, but the class is MustInherit, so only subclasses such as the v2.2 frame can call it.
  ''' ISO-8859-1 is set first, then the code becomes Text.
  ''' </summary>
  Public Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, _
    ByVal internationalStandardRecordingCode As String)

    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      TextEncodingTypes.ISO88591)

    Me.Text = internationalStandardRecordingCode

  End Sub

#End Region

#Region "Public Methods"

  ''' <summary>
  ''' Reads and writes the inherited Text, so this property and Text always hold the same value.
  ''' </summary>
  Public Property InternationalStandardRecordingCode() As String
    Get
      Return Text
    End Get
    Set(ByVal Value As String)
      Text = Value
    End Set
  End Property

#End Region

End Class
