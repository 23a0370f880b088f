''' <summary>
''' Ties the encoded-by text frame to tag version 2.2 under the ID "TEN". The Friend constructor
''' builds the frame from raw frame bytes. The public constructors build an empty frame with a
''' chosen encoding, or hold the given text under ISO-8859-1.
''' </summary>
Public Class ID3v22EncodedByFrame
  Inherits ID3v2EncodedByFrame

  Private Const FRAME_TYPE As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22EncodedBy
  Private Const FRAME_ID As String = "TEN"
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

  Public Sub New(ByVal encodedBy As String)

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, encodedBy)

  End Sub

#End Region

End Class
