Public Class ID3v22CopyrightInformationWebAddressFrame
  Inherits ID3v2CopyrightInformationWebAddressFrame

  Private Const FRAME_TYPE As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22CopyrightInformationWebAddress
  ''' <summary>
  ''' ID3v2.2 frame identifiers are three characters long, unlike the four-character identifiers of
  ''' later tag versions.
  ''' </summary>
  Private Const FRAME_ID As String = "WCP"
  Private Const TAG_VERSION As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#Region "Internal Constructors"

  ''' <summary>
  ''' Friend limits building from raw frame bytes to this assembly; outside callers use the public
  ''' constructors.
  ''' </summary>
  Friend Sub New(ByVal frameBytes() As Byte)

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, frameBytes)

  End Sub

#End Region

#Region "Public Constructors"

  ''' <summary>
  ''' Builds a frame with no address.
  ''' </summary>
  Public Sub New()

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION)

  End Sub

  Public Sub New(ByVal webAddress As String)

    MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, webAddress)

  End Sub

#End Region

End Class
