''' <summary>
''' Ties frame ID "GEO" to its version 2.2 frame type. It is built only from bytes read in, and the
''' undecoded-frame base holds the content without interpreting it.
''' </summary>
Public Class ID3v22GeneralEncapsulatedObjectFrame
  Inherits ID3v22UnableToDecodeYetFrame

  Private Const FRAME_TYPE As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22GeneralEncapsulatedObject
  Private Const FRAME_ID As String = "GEO"

#Region "Internal Constructors"

  Friend Sub New(ByVal frameBytes() As Byte)

    MyBase.New(FRAME_TYPE, FRAME_ID, frameBytes)

  End Sub

#End Region

End Class
