''' <summary>
''' Provides a base class for identifying frames that exist in a file but have not yet been 
''' decoded by Ultra ID3 Lib
''' </summary>
''' <remarks></remarks>
Public MustInherit Class ID3v22UnableToDecodeYetFrame
	Inherits ID3v2UnableToDecodeYetFrame

	''' <summary>
	''' Fixes the tag version to 2.2, so subclasses pass only the frame type, ID and bytes.
	''' </summary>
	Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal frameBytes As Byte())
		MyBase.New(frameType, frameID, ID3v2TagVersions.ID3v22, frameBytes)
	End Sub

End Class
