''' <summary>
''' Single-string text frame. Conductor is a view of Text, so no second copy has to be kept in
''' step when bytes are written.
''' </summary>
Public MustInherit Class ID3v2ConductorFrame
  Inherits ID3v2TextEncodingFrame

#Region "Private Instance Fields"

  Private Const CONDUCTOR_FRAME_NAME As String = "Conductor"
  Private Const CONDUCTOR_DESCRIPTION As String = "Conductor/performer refinement"

#End Region

#Region "Constructors"

  ''' <summary>
  ''' This constructor creates a new ID3v2ConductorFrame from frameBytes (which
  ''' is usually passed in when reading a file from the disk.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal frameBytes() As Byte)

    MyBase.New(frameType, frameID, CONDUCTOR_FRAME_NAME, CONDUCTOR_DESCRIPTION, tagVersion, frameBytes)

  End Sub

  ''' <summary>
  ''' This constructor creates a new ID3v2ConductorFrame with the specified
  ''' ID3v2TextEncodingType and no Conductor information.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal textEncodingType As TextEncodingTypes)

    MyBase.New(frameType, frameID, CONDUCTOR_FRAME_NAME, CONDUCTOR_DESCRIPTION, tagVersion, textEncodingType)

  End Sub

  ''' <summary>
  ''' This constructor creates a new ID3v2ConductorFrame with ISO-8859-1
  ''' encoding and the Conductor specified in the conductor parameter.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal conductor As String)

    ' This overload always uses ISO-8859-1, whatever the conductor contains. To store other
    ' characters, use the encoding overload and then set Conductor.
    MyBase.New(frameType, frameID, CONDUCTOR_FRAME_NAME, CONDUCTOR_DESCRIPTION, tagVersion, TextEncodingTypes.ISO88591)

    MyBase.Text = conductor

  End Sub

#End Region

#Region "Public Instance Properties/Methods"

  ''' <summary>
  ''' Reads and writes Text directly, so a frame loaded from bytes shows the decoded text
  ''' unchanged.
  ''' </summary>
  Public Property Conductor() As String
    Get
      Return Text
    End Get
    Set(ByVal value As String)
      Text = value
    End Set
  End Property

#End Region

End Class
