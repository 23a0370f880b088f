''' <summary>
''' Represents the ID3 v2.2 Initial Key text frame.
''' </summary>
Public Class ID3v22InitialKeyFrame

  Inherits ID3v2InitialKeyFrame

#Region "Member Variables"

  ''' <summary>
  ''' The frame type, three-character v2.2 ID and tag version that identify this frame; the
  ''' constructors below pass these same values to the base as literals.
  ''' </summary>
  Private Const mFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22InitialKey
  Private Const mFrameID As String = "TKE"
  Private Const mTagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#End Region

#Region "Construction"

  ''' <summary>
  ''' Builds the frame from the raw bytes read for it. Friend keeps this path inside the library, so
  ''' outside code uses one of the two public constructors.
  ''' </summary>
  Friend Sub New(ByVal frameBytes() As Byte)

    MyBase.New(ID3v2FrameTypes.ID3v22InitialKey, "TKE", _
      ID3v2TagVersions.ID3v22, frameBytes)

  End Sub

  ''' <summary>
  ''' Creates an empty frame in the chosen encoding; the key is set afterwards through InitialKey or
  ''' Text.
  ''' </summary>
  Public Sub New(ByVal textEncodingType As TextEncodingTypes)

    MyBase.New(ID3v2FrameTypes.ID3v22InitialKey, "TKE", _
      ID3v2TagVersions.ID3v22, textEncodingType)

  End Sub

  Public Sub New(ByVal initialKey As String)

    ' Encoding is always ISO-8859-1 here and Text is assigned only after the base frame exists, so
    ' New("Am") gives an ISO-8859-1 frame whose InitialKey reads "Am".
    MyBase.New(ID3v2FrameTypes.ID3v22InitialKey, "TKE", _
      ID3v2TagVersions.ID3v22, TextEncodingTypes.ISO88591)

    Me.Text = initialKey

  End Sub

#End Region

End Class
