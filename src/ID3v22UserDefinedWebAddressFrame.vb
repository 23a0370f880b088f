''' <summary>
''' ID3 v2 frame that contains a user-defined web address.
''' </summary>
Public Class ID3v22UserDefinedWebAddressFrame
  Inherits ID3v2UserDefinedWebAddressFrame

  ''' <summary>
  ''' These three constants are passed to every base constructor, so the base class handles parsing,
  ''' naming and byte layout while this class only fixes it as the v2.2 "WXX" frame.
  ''' </summary>
  Private Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22UserDefinedWebAddress
  Private Const FrameID As String = "WXX"
  Private Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#Region "Constructors"
  Friend Sub New(ByVal frameBytes As Byte())
    MyBase.New(FrameType, FrameID, TagVersion, frameBytes)
  End Sub
  Public Sub New()
    ' Starts with ISO-8859-1 encoding and an empty description.
    MyBase.New(FrameType, FrameID, TagVersion, TextEncodingTypes.ISO88591)
  End Sub
  Public Sub New(ByVal webAddress As String, ByVal description As String)
    MyBase.New(FrameType, FrameID, TagVersion, webAddress, description)
  End Sub
#End Region

End Class
