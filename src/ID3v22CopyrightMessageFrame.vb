Public Class ID3v22CopyrightMessageFrame
  Inherits ID3v2CopyrightMessageFrame

  Private Const FRAME_TYPE As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22CopyrightMessage
  Private Const FRAME_ID As String = "TCR"
  Private Const TAG_VERSION As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#Region "Internal Constructors"

  ''' <summary>
  ''' This constructor creates a new ID3v22CopyrightMessageFrame from frameBytes (which
  ''' is usually passed in when reading a file from the disk.
  ''' </summary>
  Friend Sub New(ByVal frameBytes() As Byte)

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, frameBytes)

  End Sub

#End Region

#Region "Public Constructors"

  ''' <summary>
  ''' This constructor creates a new ID3v22CopyrightMessageFrame with the specified
  ''' ID3v2TextEncodingType and no Copyright information.
  ''' </summary>
  Public Sub New(ByVal textEncodingType As TextEncodingTypes)

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, textEncodingType)

  End Sub

  ''' <summary>
  ''' This constructor creates a new ID3v22CopyrightMessageFrame with ISO-8859-1
  ''' encoding and the Copyright specified in the copyrightMessage parameter.
  ''' </summary>
  Public Sub New(ByVal copyrightMessage As String)

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, copyrightMessage)

  End Sub

#End Region

End Class
