''' <summary>
''' The ID3v2 Interpreted, remixed, or otherwise modified by text encoding
''' frame.
''' </summary>
Public MustInherit Class ID3v2InterpretedByFrame

  Inherits ID3v2TextEncodingFrame

#Region "Member Variables"

  ''' <summary>
  ''' Short name "Mix Artist" and the full description, passed to the base by all three
  ''' constructors.
  ''' </summary>
  Private Const msNAME As String = "Mix Artist"
  Private Const msDESCRIPTION As String = "Interpreted, remixed, or " & _
    "otherwise modified by"

#End Region

#Region "Construction"

      ''' <summary>
      ''' Decode path: the subclass's type, ID and version, plus the raw bytes, go to the text frame
      ''' base with this class's name and description.
      ''' </summary>
      Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
          ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, _
          ByVal frameBytes As Byte())

          MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
        frameBytes)

      End Sub

      ''' <summary>
      ''' Lets the caller choose the encoding and leaves the text empty until InterpretedBy or Text
      ''' is set.
      ''' </summary>
      Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
       ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, _
       ByVal textEncodingType As TextEncodingTypes)

          MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      textEncodingType)

      End Sub

  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, _
    ByVal interpretedBy As String)

    ' Encoding is forced to ISO-8859-1 before the name is assigned, whatever encoding the caller
    ' might prefer.
    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      TextEncodingTypes.ISO88591)

    Me.Text = interpretedBy

  End Sub

#End Region

#Region "Public Methods"

  ''' <summary>
  ''' Thin alias over the inherited Text; writing InterpretedBy = "X" makes Text read "X".
  ''' </summary>
  Public Property InterpretedBy() As String
    Get
      Return Text
    End Get
    Set(ByVal Value As String)
      Text = Value
    End Set
  End Property

#End Region

End Class
