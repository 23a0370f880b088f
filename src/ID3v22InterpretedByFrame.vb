''' <summary>
''' Represents the ID3 v2.2 Interpreted, remixed, or otherwise modified by
''' text frame.
''' </summary>
Public Class ID3v22InterpretedByFrame

  Inherits ID3v2InterpretedByFrame

#Region "Member Variables"

  Private Const mFrameType As ID3v2FrameTypes = _
    ID3v2FrameTypes.ID3v22InterpretedBy
  ''' <summary>
  ''' v2.2 three-character ID, handed with the type and version to every base constructor.
  ''' </summary>
  Private Const mFrameID As String = "TP4"
  Private Const mTagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#End Region

#Region "Construction"

  ''' <summary>
  ''' Used when a parsed tag supplies this frame's raw bytes; Friend keeps it inside the library.
  ''' </summary>
  Friend Sub New(ByVal frameBytes() As Byte)

    MyBase.New(mFrameType, mFrameID, mTagVersion, frameBytes)

  End Sub

  ''' <summary>
  ''' Empty frame in the chosen encoding; the name is filled in later through InterpretedBy or Text.
  ''' </summary>
  Public Sub New(ByVal textEncodingType As TextEncodingTypes)

    MyBase.New(mFrameType, mFrameID, mTagVersion, textEncodingType)

  End Sub

  ''' <summary>
  ''' Always ISO-8859-1, unlike the encoding constructor above.
  ''' </summary>
  Public Sub New(ByVal interpretedBy As String)

    MyBase.New(mFrameType, mFrameID, mTagVersion, interpretedBy)

  End Sub

#End Region

End Class
