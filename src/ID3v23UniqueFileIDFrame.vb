''' <summary>
''' Binds a unique-file-ID frame to ID3v23 and ID "UFID", forwarding those constants to the base
''' class.
''' </summary>
Public Class ID3v23UniqueFileIDFrame
   Inherits ID3v2UniqueFileIDFrame

   Const _tagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23
   Const _frameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23UniqueFileID
   Const _frameID As String = "UFID"

   Friend Sub New(ByVal frameBytes As Byte())
      MyBase.New(_frameType, _frameID, _tagVersion, frameBytes)
   End Sub

   Public Sub New()
      MyBase.New(_frameType, _frameID, _tagVersion)
   End Sub

   ''' <summary>
   ''' Builds an empty frame through the base first, then fills the owner and identifier through the
   ''' inherited properties, so the base constructor never sees these values.
   ''' </summary>
   Public Sub New(ByVal ownerIdentifier As String, ByVal identifierBytes As Byte())
      MyBase.New(_frameType, _frameID, _tagVersion)
      Me.OwnerIdentifier = ownerIdentifier
      Me.Identifier = identifierBytes
   End Sub

End Class ' ID3v23UniqueFileIDFrame
