''' <summary>
''' ID3 v2.3 frame whose content is kept as raw bytes.
''' </summary>
Public MustInherit Class ID3v23UnableToDecodeYetFrame
  Inherits ID3v2UnableToDecodeYetFrame

#Region "Constructors"
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal frameBytes As Byte())
    ' The tag version is fixed to v2.3 here, so subclasses pass only type, ID and bytes.
    MyBase.New(frameType, frameID, ID3v2TagVersions.ID3v23, frameBytes)
  End Sub
#End Region

End Class
