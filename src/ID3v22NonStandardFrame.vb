''' <summary>
''' Holds a v2.2 frame whose ID is not one of the standard ones, keeping the ID as given and the
''' bytes as read under the v2.2 non-standard frame type.
''' </summary>
Public Class ID3v22NonStandardFrame

  Inherits ID3v2NonStandardFrame

#Region "Member Variables"

  Private Const mFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22NonStandard
  Private Const mTagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#End Region

#Region "Construction"

  ''' <summary>
  ''' Public, and it takes the ID because each non-standard frame brings its own.
  ''' </summary>
  Public Sub New(ByVal frameID As String, ByVal frameBytes As Byte())

    ' The version is passed as a literal matching mTagVersion.
    MyBase.New(mFrameType, frameID, ID3v2TagVersions.ID3v22, _
      frameBytes)

  End Sub

#End Region

End Class
