''' <summary>
''' Tag version 2.2 content group frame with ID "TT1". Only the type, ID and version are fixed
''' here; text handling is in ID3v2ContentGroupDescriptionFrame.
''' </summary>
Public Class ID3v22ContentGroupDescriptionFrame
  Inherits ID3v2ContentGroupDescriptionFrame

  Private Const FRAME_TYPE As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22ContentGroupDescription
  Private Const FRAME_ID As String = "TT1"
  Private Const TAG_VERSION As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#Region "Internal Constructors"

  ''' <summary>
  ''' This constructor creates a ID3v22ContentGroupDescriptionFrame and fills the
  ''' fields of the frame with the data in frameBytes.
  ''' </summary>
  Friend Sub New(ByVal frameBytes() As Byte)

    ' Friend, so only code inside the library can build one from bytes.
    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, frameBytes)

  End Sub

#End Region

#Region "Public Constructors"

  ''' <summary>
  ''' This constructor creates a ID3v22ContentGroupDescriptionFrame with the
  ''' specified ID3v2TextEncodingType and no Content Group Description information.
  ''' </summary>
  Public Sub New(ByVal textEncodingType As TextEncodingTypes)

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, textEncodingType)

  End Sub

  ''' <summary>
  ''' This constructor creates a ID3v22ContentGroupDescriptionFrame with ISO-8859-1
  ''' encoding and the Content Group Description specified in the contentGroupDescription
  ''' parameter.
  ''' </summary>
  Public Sub New(ByVal contentGroupDescription As String)

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, contentGroupDescription)

  End Sub

#End Region

End Class
