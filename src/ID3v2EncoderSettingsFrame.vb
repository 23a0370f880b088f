''' <summary>
''' Gives the text-encoding base the display name and description for the frame holding the software
''' or hardware settings used to encode the track. The EncoderSettings property reads and writes the
''' inherited Text directly, so there is no separate field to keep in step. Version-specific
''' subclasses supply the frame type, ID and tag version. The constructors parse read bytes, make an
''' empty frame with a chosen encoding, or store a given settings string. A frame made from a string
''' always uses ISO-8859-1.
''' </summary>
Public MustInherit Class ID3v2EncoderSettingsFrame
  Inherits ID3v2TextEncodingFrame

#Region "Private Instance Fields"

  Private Const ENCODER_SETTINGS_FRAME_NAME As String = "Encoder Settings"
  Private Const ENCODER_SETTINGS_DESCRIPTION As String = "Software/Hardware settings used for encoding"

#End Region

#Region "Constructors"

  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal frameBytes() As Byte)

    MyBase.New(frameType, frameID, ENCODER_SETTINGS_FRAME_NAME, ENCODER_SETTINGS_DESCRIPTION, tagVersion, frameBytes)

  End Sub

  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal textEncodingType As TextEncodingTypes)

    MyBase.New(frameType, frameID, ENCODER_SETTINGS_FRAME_NAME, ENCODER_SETTINGS_DESCRIPTION, tagVersion, textEncodingType)

  End Sub

  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal encoderSettings As String)

    MyBase.New(frameType, frameID, ENCODER_SETTINGS_FRAME_NAME, ENCODER_SETTINGS_DESCRIPTION, tagVersion, TextEncodingTypes.ISO88591)

    MyBase.Text = encoderSettings

  End Sub

#End Region

#Region "Public Instance Properties/Methods"

  Public Property EncoderSettings() As String
    Get
      Return Text
    End Get
    Set(ByVal value As String)
      Text = value
    End Set
  End Property

#End Region

End Class
