''' <summary>
''' Ties frame ID "ETC" to its version 2.2 frame type. Only the Friend byte constructor exists, so
''' the undecoded-frame base keeps the data as read.
''' </summary>
Public Class ID3v22EventTimingCodesFrame
  Inherits ID3v22UnableToDecodeYetFrame

  Private Const m_frameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22EventTimingCodes
  Private Const m_frameID As String = "ETC"

#Region "Internal Constructors"

  Friend Sub New(ByVal frameBytes() As Byte)

    MyBase.New(m_frameType, m_frameID, frameBytes)

  End Sub

#End Region

End Class
