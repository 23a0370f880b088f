''' <summary>
''' ID3 v2 frame that contains the compact disc identifier.
''' </summary>
Public Class ID3v23CompactDiscIdentifierFrame
  Inherits ID3v2Frame

  ''' <summary>
  ''' Parsed layout: 4 header bytes, then 8 bytes per track, then 8 lead-out bytes. A standard frame
  ''' is therefore 12 plus a multiple of 8 bytes long.
  ''' </summary>
  Private Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23CompactDiscIdentifier
  Private Const FrameID As String = "MCDI"
  Private Const FrameName As String = "CD ID"
  Private Const FrameDescription As String = "Compact Disc identifier (Table of Contents)"
  Private Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

#Region "Data Members"
  Private _trackFrameAddresses As ArrayList
  Private _headerBytes As Byte()
  Private _leadOutBytes As Byte()
  Private _allFrameBytes As Byte()
#End Region

#Region "Constructors"
  Public Sub New()
    MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion)
    _trackFrameAddresses = New ArrayList()
    ' No bytes yet, so MCDIFrameFormat, ToString and GetFrameBytes have an array to read.
    _allFrameBytes = New Byte() {}
  End Sub
  Friend Sub New(ByVal frameBytes As Byte())
    MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion)

    _trackFrameAddresses = New ArrayList()

    ' This must be stored before the Select below, because MCDIFrameFormat reads the length of
    ' _allFrameBytes.
    _allFrameBytes = frameBytes

    Dim frameByteStream As New IO.MemoryStream(frameBytes)
    Dim frameBinaryReader As New IO.BinaryReader(frameByteStream)

    _headerBytes = frameBinaryReader.ReadBytes(4)

    Select Case MCDIFrameFormat
      Case MCDIFrameFormats.ID3Standard
        ' The division is exact because the format check requires a multiple of 8. For example, 36
        ' bytes gives (36 - 12) / 8 = 3 track addresses.
        Dim trackFrameAddressCount As Integer = CInt(((frameBytes.Length - 12) / 8))

        Dim trackFrameAddressCounter As Integer
        For trackFrameAddressCounter = 0 To trackFrameAddressCount - 1
          Dim trackFrameAddressBytes() As Byte = frameBinaryReader.ReadBytes(8)

          _trackFrameAddresses.Add(trackFrameAddressBytes)
        Next trackFrameAddressCounter

        _leadOutBytes = frameBinaryReader.ReadBytes(8)

      Case MCDIFrameFormats.WindowsMediaPlayer
        ' Any other length is kept only as raw bytes, so these three properties return Nothing and
        ' ToString does not touch them.
        _headerBytes = Nothing
        _trackFrameAddresses = Nothing
        _leadOutBytes = Nothing
    End Select
  End Sub
#End Region

  Friend Overrides Function GetFrameBytes() As Byte()
    ' The stored bytes are written back unchanged; the parsed header, track and lead-out fields
    ' are never re-encoded.
    Return _allFrameBytes
  End Function
  Public Overrides ReadOnly Property IsSet() As Boolean
    Get
      ' This frame always reports itself as set.
      Return True
    End Get
  End Property

  Public Overrides Function ToString() As String
    Dim toStringFormat As String = String.Empty

    Select Case MCDIFrameFormat
      Case MCDIFrameFormats.ID3Standard
        toStringFormat = String.Format("Header Byte Count: {0}; Track Frame Addresses Count: {1}; Lead Out Byte Count: {2}", _headerBytes.Length, _trackFrameAddresses.Count, _leadOutBytes.Length)

      Case MCDIFrameFormats.WindowsMediaPlayer
        toStringFormat = String.Format("Windows Media Player Code: {0}", WindowsMediaPlayerCode)
    End Select

    Return toStringFormat
  End Function

#Region "Public Properties"
  ''' <summary>
  ''' Returns the header bytes.
  ''' Returns null for Windows Media Player compact disc identifier frames.
  ''' </summary>
  Public ReadOnly Property HeaderBytes() As Byte()
    Get
      Return _headerBytes
    End Get
  End Property
  ''' <summary>
  ''' Returns an array list containing an array of bytes defining the 8
  ''' byte addresses of the start of every track from the start of the last
  ''' session.
  ''' Returns null for Windows Media Player compact disc identifier frames.
  ''' </summary>
  Public ReadOnly Property TrackFrameAddresses() As ArrayList
    Get
      Return _trackFrameAddresses
    End Get
  End Property
  ''' <summary>
  ''' Returns an array of bytes defining the 8 byte address for the lead
  ''' out of the last session.
  ''' Returns null for Windows Media Player compact disc identifier frames.
  ''' </summary>
  Public ReadOnly Property LeadOutBytes() As Byte()
    Get
      Return _leadOutBytes
    End Get
  End Property
  ''' <summary>
  ''' Windows Media Player
  ''' </summary>
  Public ReadOnly Property WindowsMediaPlayerCode() As String
    Get
      ' Decodes every byte of the frame as text, from index 0 to the end.
      Return New String(getISO88591Encoding().GetChars(_allFrameBytes, 0, _allFrameBytes.Length))
    End Get
  End Property
#End Region

#Region "Public Read-Only Properties"
  Public ReadOnly Property MCDIFrameFormat() As MCDIFrameFormats
    Get

      ' A length of 12 plus a multiple of 8 counts as standard. For example, 44 bytes is standard
      ' and 45 is not.
      Return If(((_allFrameBytes.Length - 12) Mod 8) = 0, MCDIFrameFormats.ID3Standard, MCDIFrameFormats.WindowsMediaPlayer)

    End Get
  End Property
#End Region

End Class
