''' <summary>
''' ID3 v2 frame that contains beats per minute.
''' </summary>
Public Class ID3v23BeatsPerMinuteFrame
  Inherits ID3v2BeatsPerMinuteFrame

  ''' <summary>
  ''' These constants are passed to each base constructor and fix this as the v2.3 "TBPM" frame; the
  ''' numeric handling is done in the base class.
  ''' </summary>
  Private Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23BeatsPerMinute
  Private Const FrameID As String = "TBPM"
  Private Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

#Region "Constructors"
  Friend Sub New(ByVal frameBytes As Byte())
    MyBase.New(FrameType, FrameID, TagVersion, frameBytes)
  End Sub
  Public Sub New()
    MyBase.New(FrameType, FrameID, TagVersion)
  End Sub
  ''' <summary>
  ''' The value is passed on unchanged as a Long, and this class does no range check on it.
  ''' </summary>
  Public Sub New(ByVal beatsPerMinute As Long)
    MyBase.New(FrameType, FrameID, TagVersion, beatsPerMinute)
  End Sub
#End Region

End Class
