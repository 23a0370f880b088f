''' <summary>
''' Tag version 2.2 conductor frame with ID "TP3". Only the type, ID and version are fixed here;
''' storage and behavior come from ID3v2ConductorFrame.
''' </summary>
Public Class ID3v22ConductorFrame
  Inherits ID3v2ConductorFrame

  Private Const FRAME_TYPE As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22Conductor
  Private Const FRAME_ID As String = "TP3"
  Private Const TAG_VERSION As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#Region "Internal Constructors"

  ''' <summary>
  ''' Friend, so only code inside the library can build one from raw bytes.
  ''' </summary>
  Friend Sub New(ByVal frameBytes() As Byte)

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, frameBytes)

  End Sub

#End Region

#Region "Public Constructors"

  ''' <summary>
  ''' Instantiates a new instance of the <see cref="ID3v22ConductorFrame" /> class.
  ''' </summary>
  Public Sub New(ByVal textEncodingType As TextEncodingTypes)

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, textEncodingType)

  End Sub

  ''' <summary>
  ''' Instantiates a new instance of the <see cref="ID3v22ConductorFrame" /> class.
  ''' </summary>
  ''' <param name="conductor">The conductor of the track.</param>
  Public Sub New(ByVal conductor As String)

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, conductor)

  End Sub

#End Region

End Class
