''' <summary>
''' Ties user-defined web address frames to ID3v23 and ID "WXXX", forwarding those constants to the
''' base class.
''' </summary>
Public Class ID3v23UserDefinedWebAddressFrame
   Inherits ID3v2UserDefinedWebAddressFrame

   Const _frameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23UserDefinedWebAddress
   Const _frameID As String = "WXXX"
   Const _tagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

   Friend Sub New(ByVal frameBytes As Byte())
      MyBase.New(_frameType, _frameID, _tagVersion, frameBytes)
   End Sub

   ''' <summary>
   ''' A new empty frame starts with ISO88591 text encoding, while the two-string overload leaves
   ''' the encoding choice to the base.
   ''' </summary>
   Public Sub New()
      MyBase.New(_frameType, _frameID, _tagVersion, TextEncodingTypes.ISO88591)
   End Sub

   Public Sub New(ByVal webAddress As String, ByVal description As String)
      MyBase.New(_frameType, _frameID, _tagVersion, webAddress, description)
   End Sub

End Class ' ID3v23UserDefinedWebAddressFrame
