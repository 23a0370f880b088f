''' <summary>
''' Gives the text-encoding base the display name and description for the file-type frame. The
''' FileType property reads and writes the inherited Text directly, so any string is stored and
''' serialized as it is, without checking. Subclasses supply the frame type, ID and tag version. The
''' constructors either let the base parse read bytes, create an empty frame in a chosen encoding,
''' or set the text to a given file type. A frame created from a file-type string always uses
''' ISO-8859-1.
''' </summary>
Public MustInherit Class ID3v2FileTypeFrame
  Inherits ID3v2TextEncodingFrame

#Region "Private Instance Fields"

  Private Const FILE_TYPE_FRAME_NAME As String = "File Type"
  Private Const FILE_TYPE_DESCRIPTION As String = "File type"

#End Region

#Region "Constructors"

  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal frameBytes() As Byte)

    MyBase.New(frameType, frameID, FILE_TYPE_FRAME_NAME, FILE_TYPE_DESCRIPTION, tagVersion, frameBytes)

  End Sub

  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                           ByVal frameID As String, _
                           ByVal tagVersion As ID3v2TagVersions, _
                           ByVal textEncodingType As TextEncodingTypes)

    MyBase.New(frameType, frameID, FILE_TYPE_FRAME_NAME, FILE_TYPE_DESCRIPTION, tagVersion, textEncodingType)

  End Sub

  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal fileType As String)

    MyBase.New(frameType, frameID, FILE_TYPE_FRAME_NAME, FILE_TYPE_DESCRIPTION, tagVersion, TextEncodingTypes.ISO88591)

    MyBase.Text = fileType

  End Sub

#End Region

#Region "Public Instance Properties/Methods"

  Public Property FileType() As String
    Get
      Return Text
    End Get
    Set(ByVal value As String)
      Text = value
    End Set
  End Property

#End Region

End Class
