''' <summary>
''' ID3 v2 frame that contains commercial information web address.
''' </summary>
Public Class ID3v23CommercialInformationWebAddressFrame
  Inherits ID3v2CommercialInformationWebAddressFrame

  ''' <summary>
  ''' These constants are passed to each base constructor and fix this as the v2.3 "WCOM" frame; the
  ''' base class parses and writes the bytes.
  ''' </summary>
  Private Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23CommercialInformationWebAddress
  Private Const FrameID As String = "WCOM"
  Private Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

#Region "Constructors"
  Friend Sub New(ByVal frameBytes As Byte())
    MyBase.New(FrameType, FrameID, TagVersion, frameBytes)
  End Sub
  Public Sub New()
    MyBase.New(FrameType, FrameID, TagVersion)
  End Sub
  ''' <summary>
  ''' Takes only an address, because unlike the user-defined WXX frame this frame has no description
  ''' argument.
  ''' </summary>
  Public Sub New(ByVal webAddress As String)
    MyBase.New(FrameType, FrameID, TagVersion, webAddress)
  End Sub
#End Region

End Class
