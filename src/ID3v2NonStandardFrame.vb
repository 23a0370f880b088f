''' <summary>
''' Keeps a frame the library does not interpret as the exact bytes it was given, returns them
''' unchanged from GetFrameBytes, and marks each instance at construction by recording a
''' non-standard-frame exception.
''' </summary>
Public MustInherit Class ID3v2NonStandardFrame

  Inherits ID3v2Frame

#Region "Member Variables"

  ''' <summary>
  ''' Raw frame body. It must not be Nothing, since ToString and IsSet read its Length.
  ''' </summary>
  Private mFrameBytes As Byte()

  Private Const msNAME As String = "Non-standard"
  Private Const msDESCRIPTION As String = "Not an ID3 v2 standard frame"

#End Region

#Region "Construction"

  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, _
    ByVal frameBytes As Byte())

    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion)

    mFrameBytes = frameBytes

    ' Add the exception thrown by this class...
    Exceptions.Add(New ID3v2NonStandardFrameException(Me, frameID))

  End Sub

#End Region

#Region "Public Methods"

  Public Overrides Function ToString() As String

    ' For example, ID "XYZ" with 12 bytes gives "Frame ID: XYZ; Size: 12".
    Return String.Format("Frame ID: {0}; Size: {1}", FrameID, _
      mFrameBytes.Length)

  End Function

  Friend Overrides Function GetFrameBytes() As Byte()
    Return mFrameBytes
  End Function

  Public Overrides ReadOnly Property IsSet() As Boolean
    Get
      ' A zero-length array counts as not set.
      Return mFrameBytes.Length > 0
    End Get
  End Property

  ''' <summary>
  ''' Returns the stored array itself, so changes made through it also change what GetFrameBytes
  ''' returns.
  ''' </summary>
  Public ReadOnly Property FrameBytes() As Byte()
    Get
      Return mFrameBytes
    End Get
  End Property

#End Region

End Class
