''' <summary>
''' Represents the ID3 v2.2 Official audio source webpage frame.
''' </summary>
Public Class ID3v22OfficialAudioSourceWebAddressFrame

  Inherits ID3v2OfficialAudioSourceWebAddressFrame

#Region "Member Variables"

  Private Const mFrameType As ID3v2FrameTypes = _
    ID3v2FrameTypes.ID3v22OfficialAudioSourceWebAddress
  ''' <summary>
  ''' Three-character v2.2 ID passed with type and version to every base constructor.
  ''' </summary>
  Private Const mFrameID As String = "WAS"
  Private Const mTagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#End Region

#Region "Construction"

  ''' <summary>
  ''' Decode path for raw bytes; Friend restricts it to the library.
  ''' </summary>
  Friend Sub New(ByVal frameBytes() As Byte)

    MyBase.New(mFrameType, mFrameID, mTagVersion, frameBytes)

  End Sub

  ''' <summary>
  ''' Creates the frame without an address and without any encoding choice.
  ''' </summary>
  Public Sub New()

    MyBase.New(mFrameType, mFrameID, mTagVersion)

  End Sub

  ''' <summary>
  ''' The address is passed unchanged to the web address base constructor.
  ''' </summary>
  Public Sub New(ByVal webAddress As String)

    MyBase.New(mFrameType, mFrameID, mTagVersion, webAddress)

  End Sub

#End Region

End Class
