''' <summary>
''' Ties a year frame to ID3v23 and ID "TYER", forwarding those constants and either raw bytes or an
''' Int16 year to the base class.
''' </summary>
Public Class ID3v23YearFrame
   Inherits ID3v2YearFrame

   Const _frameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23Year
   Const _frameID As String = "TYER"
   Const _tagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

   Friend Sub New(ByVal frameBytes As Byte())
      MyBase.New(_frameType, _frameID, _tagVersion, frameBytes)
   End Sub

   Public Sub New()
      MyBase.New(_frameType, _frameID, _tagVersion)
   End Sub

   Public Sub New(ByVal year As Int16)
      MyBase.New(_frameType, _frameID, _tagVersion, year)
   End Sub

End Class ' ID3v23YearFrame
