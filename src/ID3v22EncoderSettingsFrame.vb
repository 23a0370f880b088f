''' <summary>
''' Ties the encoder-settings text frame to tag version 2.2 under the ID "TSS". The base handles all
''' storage. Frame bytes come in through the Friend constructor, and callers build either an empty
''' frame with a given encoding or one holding settings text in ISO-8859-1.
''' </summary>
Public Class ID3v22EncoderSettingsFrame
  Inherits ID3v2EncoderSettingsFrame

  Private Const FRAME_TYPE As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22EncoderSettings
  Private Const FRAME_ID As String = "TSS"
  Private Const TAG_VERSION As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#Region "Internal Constructors"

  Friend Sub New(ByVal frameBytes() As Byte)

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, frameBytes)

  End Sub

#End Region

#Region "Public Constructors"

  Public Sub New(ByVal textEncodingType As TextEncodingTypes)

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, textEncodingType)

  End Sub

  Public Sub New(ByVal encoderSettings As String)

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, encoderSettings)

  End Sub

#End Region

End Class
