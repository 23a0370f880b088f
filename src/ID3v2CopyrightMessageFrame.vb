Public MustInherit Class ID3v2CopyrightMessageFrame
  Inherits ID3v2TextEncodingFrame

#Region "Private Instance Fields"

  Private Const COPYRIGHT_FRAME_NAME As String = "Copyright Message"
  Private Const COPYRIGHT_DESCRIPTION As String = "Copyright message"

#End Region

#Region "Constructors"

  ''' <summary>
  ''' This constructor creates a new ID3v2CopyrightMessageFrame from frameBytes (which
  ''' is usually passed in when reading a file from the disk.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal frameBytes() As Byte)

    MyBase.New(frameType, frameID, COPYRIGHT_FRAME_NAME, COPYRIGHT_DESCRIPTION, tagVersion, frameBytes)

  End Sub

  ''' <summary>
  ''' This constructor creates a new ID3v2CopyrightMessageFrame with the specified
  ''' ID3v2TextEncodingType and no Copyright information.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal textEncodingType As TextEncodingTypes)

    MyBase.New(frameType, frameID, COPYRIGHT_FRAME_NAME, COPYRIGHT_DESCRIPTION, tagVersion, textEncodingType)

  End Sub

  ''' <summary>
  ''' This constructor creates a new ID3v2CopyrightMessageFrame with ISO-8859-1
  ''' encoding and the Copyright specified in the copyrightMessage parameter.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal copyrightMessage As String)

    MyBase.New(frameType, frameID, COPYRIGHT_FRAME_NAME, COPYRIGHT_DESCRIPTION, tagVersion, TextEncodingTypes.ISO88591)

    MyBase.Text = copyrightMessage

  End Sub

#End Region

#Region "Public Instance Properties/Methods"

  ''' <summary>
  ''' No validation; any string, including an empty one, is accepted.
  ''' </summary>
  Public Property CopyrightMessage() As String
    Get
      Return Text
    End Get
    Set(ByVal value As String)
      Text = value
    End Set
  End Property

#End Region

End Class
