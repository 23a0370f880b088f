''' <summary>
''' Music CD identifier
''' </summary>
''' <remarks></remarks>
Public Class ID3v22CompactDiscIdentifierFrame
	Inherits ID3v22UnableToDecodeYetFrame

	''' <summary>
	''' The frame type and the three-character ID are all this class adds; the base class fixes the
	''' tag version at ID3v22.
	''' </summary>
	Private Const mcFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22CompactDiscIdentifier
	Private Const strFrameID As String = "MCI"

#Region "Internal Constructors"

	Friend Sub New(ByVal frameBytes() As Byte)
		' Raw frame bytes are passed on unchanged, with no decoding here.
		MyBase.New(mcFrameType, strFrameID, frameBytes)
	End Sub

#End Region

End Class
