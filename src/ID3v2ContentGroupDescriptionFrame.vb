''' <summary>
''' Single-string text frame. ContentGroupDescription is a view of Text, so reading, writing and
''' display all use one value with nothing extra to keep in step.
''' </summary>
Public MustInherit Class ID3v2ContentGroupDescriptionFrame
  Inherits ID3v2TextEncodingFrame

#Region "Private Instance Fields"

  Private Const CONTENT_GROUP_DESCRIPTION_FRAME_NAME As String = "Content Group"
  Private Const CONTENT_GROUP_DESCRIPTION_DESCRIPTION As String = "Content group description"

#End Region

#Region "Constructors"

  ''' <summary>
  ''' This constructor creates an ID3v2ContentGroupDescriptionFrame and fills the
  ''' fields of the frame with the data in frameBytes.
  ''' </summary>
  ''' <param name="frameBytes">The bytes in an ID3v2ContentGroupDescriptionFrame (normally
  ''' without the frame ID or frame size in the first 6 bytes).</param>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal frameBytes() As Byte)

    MyBase.New(frameType, frameID, CONTENT_GROUP_DESCRIPTION_FRAME_NAME, CONTENT_GROUP_DESCRIPTION_DESCRIPTION, tagVersion, frameBytes)

  End Sub

  ''' <summary>
  ''' This constructor creates a ID3v2ContentGroupDescriptionFrame with the
  ''' specified ID3v2TextEncodingType and no Content Group Description information.
  ''' </summary>
  ''' <param name="textEncodingType">The ID3v2TextEncodingType to use for the frame.</param>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal textEncodingType As TextEncodingTypes)

    MyBase.New(frameType, frameID, CONTENT_GROUP_DESCRIPTION_FRAME_NAME, CONTENT_GROUP_DESCRIPTION_DESCRIPTION, tagVersion, textEncodingType)

  End Sub

  ''' <summary>
  ''' This constructor creates a ID3v2ContentGroupDescriptionFrame with ISO-8859-1
  ''' encoding and the Content Group Description specified in the contentGroupDescription
  ''' parameter.
  ''' </summary>
  ''' <param name="contentGroupDescription">The Content Group Description to be placed in the frame.</param>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal contentGroupDescription As String)

    ' The string overload always chooses ISO-8859-1. For characters outside that set, use the
    ' encoding overload and then set ContentGroupDescription.
    MyBase.New(frameType, frameID, CONTENT_GROUP_DESCRIPTION_FRAME_NAME, CONTENT_GROUP_DESCRIPTION_DESCRIPTION, tagVersion, TextEncodingTypes.ISO88591)

    MyBase.Text = contentGroupDescription

  End Sub

#End Region

#Region "Public Instance Properties/Methods"

  ''' <summary>
  ''' No checks: Nothing or an empty string goes straight to Text.
  ''' </summary>
  Public Property ContentGroupDescription() As String
    Get
      Return Text
    End Get
    Set(ByVal value As String)
      Text = value
    End Set
  End Property

#End Region

End Class
