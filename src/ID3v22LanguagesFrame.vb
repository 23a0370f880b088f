''' <summary>
''' Represents the ID3 v2.2 Languages text frame.
''' </summary>
Public Class ID3v22LanguagesFrame

  Inherits ID3v2LanguagesFrame

#Region "Member Variables"

  Private Const mFrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22Languages
  ''' <summary>
  ''' Three-character v2.2 ID passed, with type and version, to each base constructor.
  ''' </summary>
  Private Const mFrameID As String = "TLA"
  Private Const mTagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#End Region

#Region "Construction"

  ''' <summary>
  ''' Decodes from raw frame bytes; only library code can call it.
  ''' </summary>
  Friend Sub New(ByVal frameBytes As Byte())

    MyBase.New(mFrameType, mFrameID, mTagVersion, frameBytes)

  End Sub

  ''' <summary>
  ''' No text and no encoding choice: the base always uses ISO-8859-1.
  ''' </summary>
  Public Sub New()

    MyBase.New(mFrameType, mFrameID, mTagVersion)

  End Sub

  ''' <summary>
  ''' ISO-8859-1 frame whose Text is set to the given languages.
  ''' </summary>
  Public Sub New(ByVal languages As String)

    MyBase.New(mFrameType, mFrameID, mTagVersion, languages)

  End Sub

#End Region

End Class
