''' <summary>
''' Represents the ID3 v2.2 International Standard Recording Code text 
''' frame.
''' </summary>
Public Class ID3v22InternationalStandardRecordingCodeFrame

  Inherits ID3v2InternationalStandardRecordingCodeFrame

#Region "Member Variables"

  Private Const mFrameType As ID3v2FrameTypes = _
    ID3v2FrameTypes.ID3v22InternationalStandardRecordingCode
  ''' <summary>
  ''' Three-character ID, as ID3v2.2 uses; all three constants feed every constructor below.
  ''' </summary>
  Private Const mFrameID As String = "TRC"
  Private Const mTagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v22
#End Region

#Region "Construction"

  ''' <summary>
  ''' Decode path for bytes taken from a parsed tag; Friend limits it to the library.
  ''' </summary>
  Friend Sub New(ByVal frameBytes As Byte())

    MyBase.New(mFrameType, mFrameID, mTagVersion, frameBytes)

  End Sub

  ''' <summary>
  ''' Creates a frame with no code; the base fixes ISO-8859-1, so no encoding is taken here.
  ''' </summary>
  Public Sub New()

    MyBase.New(mFrameType, mFrameID, mTagVersion)

  End Sub

  ''' <summary>
  ''' The base sets ISO-8859-1 first and then stores the code as the frame's Text.
  ''' </summary>
  Public Sub New(ByVal internationalStandardRecordingCode As String)

    MyBase.New(mFrameType, mFrameID, mTagVersion, _
      internationalStandardRecordingCode)

  End Sub

#End Region

End Class
