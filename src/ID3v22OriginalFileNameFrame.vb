''' <summary>
''' Represents the ID3 v2.2 Original file name text frame.
''' </summary>
Public Class ID3v22OriginalFileNameFrame

  Inherits ID3v2OriginalFileNameFrame

#Region "Member Variables"

  Private Const mFrameType As ID3v2FrameTypes = _
    ID3v2FrameTypes.ID3v22OriginalFileName
  ''' <summary>
  ''' Three-character v2.2 ID sent with type and version to every base constructor.
  ''' </summary>
  Private Const mFrameID As String = "TOF"
  Private Const mTagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22

#End Region

#Region "Construction"

  ''' <summary>
  ''' Builds from raw frame bytes; Friend limits it to library code.
  ''' </summary>
  Friend Sub New(ByVal frameBytes() As Byte)

    MyBase.New(mFrameType, mFrameID, mTagVersion, frameBytes)

  End Sub

  ''' <summary>
  ''' No file name yet; the base always picks ISO-8859-1, so no encoding is taken.
  ''' </summary>
  Public Sub New()

    MyBase.New(mFrameType, mFrameID, mTagVersion)

  End Sub

  ''' <summary>
  ''' ISO-8859-1 frame whose Text is the given file name.
  ''' </summary>
  Public Sub New(ByVal originalFileName As String)

    MyBase.New(mFrameType, mFrameID, mTagVersion, originalFileName)

  End Sub

#End Region

End Class
