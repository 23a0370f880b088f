''' <summary>
''' Gives the text-encoding base the display name and description for the frame naming who encoded
''' the track. The EncodedBy property reads and writes the inherited Text directly, so the frame
''' holds no state of its own and the string is serialized unchanged. Subclasses pass in the frame
''' type, ID and tag version. The frame is built from read bytes, empty with a chosen encoding, or
''' holding a given string. A frame built from a string always uses ISO-8859-1.
''' </summary>
Public MustInherit Class ID3v2EncodedByFrame
  Inherits ID3v2TextEncodingFrame

#Region "Private Instance Fields"

  Private Const ENCODED_BY_FRAME_NAME As String = "Encoded By"
  Private Const ENCODED_BY_DESCRIPTION As String = "Encoder of this track"

#End Region

#Region "Constructors"

  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal frameBytes() As Byte)

    MyBase.New(frameType, frameID, ENCODED_BY_FRAME_NAME, ENCODED_BY_DESCRIPTION, tagVersion, frameBytes)

  End Sub

  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal textEncodingType As TextEncodingTypes)

    MyBase.New(frameType, frameID, ENCODED_BY_FRAME_NAME, ENCODED_BY_DESCRIPTION, tagVersion, textEncodingType)

  End Sub

  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal encodedBy As String)

    MyBase.New(frameType, frameID, ENCODED_BY_FRAME_NAME, ENCODED_BY_DESCRIPTION, tagVersion, TextEncodingTypes.ISO88591)

    MyBase.Text = encodedBy

  End Sub

#End Region

#Region "Public Instance Properties/Methods"

  Public Property EncodedBy() As String
    Get
      Return Text
    End Get
    Set(ByVal value As String)
      Text = value
    End Set
  End Property

#End Region

End Class
