''' <summary>
''' Decodes one MPEG audio frame header from a binary stream into level, layer, bitrate, sample
''' rate, channel mode and header flags, and derives a constant-bitrate duration and a frame length
''' from them. The scanning constructor searches for a sync, computes the audio length as stream
''' length minus sync offset minus the trailing offset, and then calls InitializeIt. The other
''' constructor calls InitializeIt directly with values the caller supplies. InitializeIt seeks to
''' the sync, reads four bytes, decodes them through shared helpers that all extract bit fields with
''' GetBitwiseNumber, and hands the stream, now positioned after those bytes, to VBRInfo. Decoding
''' problems are stored in Exception instead of being thrown.
''' </summary>
Public Class MPEGFrameInfo
    Inherits MetaData

    ''' <summary>
    ''' Stays Zero when no header is decoded or when the bitrate is 0, since GetDuration returns
    ''' Zero for a zero bitrate.
    ''' </summary>
    Private d_Duration As TimeSpan = TimeSpan.Zero
    ''' <summary>
    ''' In kilobits per second, as listed in GetBitrate's tables; 0 for bitrate index 0 or 15.
    ''' </summary>
    Private d_Bitrate As Short
    ''' <summary>
    ''' In hertz; 0 when the sample rate index is 3.
    ''' </summary>
    Private d_Samplerate As Integer
    Private d_Level As LevelTypes = LevelTypes.Unknown
    Private d_Layer As LayerTypes = LayerTypes.Unknown
    Private d_ProtectionFlag As Boolean
    Private d_Mode As ModeTypes = ModeTypes.Unknown
    Private d_CopyrightFlag As Boolean
    Private d_OriginalFlag As Boolean
    Private d_Emphasis As EmphasisTypes = EmphasisTypes.Unknown
    Private d_PaddingFlag As Boolean
    Private d_PrivateFlag As Boolean
    ''' <summary>
    ''' Stream offset of the FF byte that starts the header, or -1 when the scan reached the end
    ''' without a match. Only the scanning constructor sets it.
    ''' </summary>
    Private d_FirstFrameSyncIndex As Long
    ''' <summary>
    ''' Built once the header is decoded; the not-found path sets a default VBRInfo, and a malformed
    ''' header leaves it unset.
    ''' </summary>
    Private d_VBRInfo As VBRInfo
    ''' <summary>
    ''' Nothing after a clean decode; otherwise it tells why the header was missing, malformed or
    ''' gave a zero duration.
    ''' </summary>
    Private d_Exception As MPEGInfoException

#Region " Constructors "
    ''' <summary>
    ''' Scans the stream for a frame sync. A match needs byte FF, then a byte of at least E0 (top
    ''' three bits set), then a third byte below F0 (bitrate index not 15). After a failed
    ''' match the scan goes on from the byte after the FF, which may begin the real sync.
    ''' </summary>
    Friend Sub New(ByVal br As IO.BinaryReader, ByVal lastAudioFrameOffset As Integer)
        MyBase.New()

        ' Running off the end of the stream during the scan raises EndOfStreamException, which
        ' lands in the Catch below.
        Try
            Dim header2 As Byte
            ' The loop has no condition of its own. It leaves through Exit Do on a match, or
            ' through the EndOfStreamException that ReadByte raises at the end of the stream.
            Do
                If br.ReadByte = &HFF Then
                    ' Position just after the FF, saved so that a failed match can resume there.
                    Dim afterSyncByte As Long = br.BaseStream.Position
                    header2 = br.ReadByte
                    If header2 >= &HE0 Then
                        Dim header3 As Byte = br.ReadByte
                        If header3 < &HF0 Then
                            Exit Do
                        End If
                    End If
                    br.BaseStream.Position = afterSyncByte
                End If
            Loop

            ' The stream now sits after the third header byte, so the sync starts three bytes
            ' back. Example: FF at offset 10, bytes read at 10, 11 and 12, position 13, index 10.
            d_FirstFrameSyncIndex = br.BaseStream.Position - 3

            ' Example: a 5,000,000-byte stream with the sync at 2,000 and a last-frame offset of
            ' 128 gives 5,000,000 - 2,000 - 128 = 4,997,872 bytes.
            Dim audioDataLength As Long = GetAudioDataLength( _
                br.BaseStream.Length, _
                d_FirstFrameSyncIndex, _
                lastAudioFrameOffset _
            )

            ' InitializeIt seeks back to the sync index and reads all four header bytes again from
            ' there.
            Me.InitializeIt(br, audioDataLength, d_FirstFrameSyncIndex)

        Catch ex As IO.EndOfStreamException
            ' -1 marks that no sync was found, and a default VBRInfo is set so that the VBRInfo
            ' property is not Nothing on this path.
            d_FirstFrameSyncIndex = -1
            d_VBRInfo = New VBRInfo
            ' A stream with bytes but no sync records the failure. An empty stream is the one case
            ' this constructor throws for itself.
            If br.BaseStream.Length > 0 Then
                d_Exception = New MPEGInfoNotFoundException(Me)
            Else
                Throw New ID3ZeroLengthFileException
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Skips the scan: the caller supplies the sync offset and the audio length, and InitializeIt
    ''' records an invalid-format exception if the bytes there are not a header.
    ''' FirstAudioFrameIndex is not set on this path and reads 0.
    ''' </summary>
    Friend Sub New(ByVal br As IO.BinaryReader, ByVal audioDataLength As Long, ByVal firstFrameSyncIndex As Long)
        MyBase.New()
        Me.InitializeIt(br, audioDataLength, firstFrameSyncIndex)
    End Sub
#End Region

    '************************************************************************
    '* Name:      GetAudioDataLength
    '*
    '* Purpose:   Returns the length(in bytes) of the audio data contained 
    '*            within an mpeg file.
    '*
    '* Arguments: 1) file length(you can use FileInfo.Length)
    '*            2) first audio frame sync index
    '*            3) last audio frame offset
    '*
    '* Remarks:   
    '************************************************************************
    Public Shared Function GetAudioDataLength(ByVal fileLength As Long, ByVal firstAudioFrameIndex As Long, ByVal lastAudioFrameOffset As Integer) As Long
        ' There is no clamping, so the result is negative when the two offsets together exceed the
        ' file length.
        Return fileLength - firstAudioFrameIndex - lastAudioFrameOffset
    End Function

    Private Sub InitializeIt(ByVal br As IO.BinaryReader, ByVal audioDataLength As Long, ByVal firstFrameSyncIndex As Long)
        ' Cleared first, so Exception is Nothing unless a check below sets it.
        d_Exception = Nothing

        br.BaseStream.Position = firstFrameSyncIndex

        Try
            Dim header1 As Byte = br.ReadByte

            ' These are the same FF and E0 checks as the scan. The third byte is not rechecked
            ' here, so bitrate index 15 is decoded as 0 kbps and leads to the zero-duration
            ' exception.
            If header1 = &HFF Then
                Dim header2 As Byte = br.ReadByte
                If header2 >= &HE0 Then
                    Dim header3 As Byte = br.ReadByte
                    Dim header4 As Byte = br.ReadByte

                    ' Level and layer must be decoded before the bitrate and sample rate, whose
                    ' tables depend on them.
                    d_Level = GetLevel(header2)
                    d_Layer = GetLayer(header2)
                    d_ProtectionFlag = GetProtectionFlag(header2)
                    d_Bitrate = GetBitrate(d_Level, d_Layer, header3)
                    ' Me.Level returns d_Level, which was set just above.
                    d_Samplerate = GetSamplerate(Me.Level, header3)
                    d_PaddingFlag = GetPaddingFlag(header3)
                    d_PrivateFlag = GetPrivateFlag(header3)
                    d_Mode = GetMode(header4)
                    d_CopyrightFlag = GetCopyrightFlag(header4)
                    d_OriginalFlag = GetOriginalFlag(header4)
                    d_Emphasis = GetEmphasis(header4)

                    ' The duration uses this first frame's bitrate alone, so it treats the whole
                    ' audio length as being at that rate.
                    d_Duration = GetDuration(d_Bitrate, audioDataLength)
                    If d_Duration.Equals(TimeSpan.Zero) Then
                        d_Exception = New MPEGInvalidHeaderZeroDurationException(Me)
                    End If

                    ' The stream is now four bytes past the sync, right after the header, and
                    ' VBRInfo reads on from there.
                    d_VBRInfo = New VBRInfo(br, d_Samplerate, d_Mode, d_Layer, d_Level)
                Else
                    ' The second byte is below E0.
                    d_Exception = New MPEGInvalidHeaderFormatException(Me, firstFrameSyncIndex)
                End If
            Else
                d_Exception = New MPEGInvalidHeaderFormatException(Me, firstFrameSyncIndex)
            End If

        Catch ex As IO.EndOfStreamException
            ' Raised when the stream ends before all four header bytes are read, or by anything
            ' else in this Try that reads past the end.
            d_Exception = New MPEGInfoNotFoundException(Me)
        End Try
    End Sub

#Region " Properties "
    ''' <summary>
    ''' Kilobits per second, taken from the header's bitrate index.
    ''' </summary>
    Public ReadOnly Property Bitrate() As Short
        Get
            Return d_Bitrate
        End Get
    End Property

    ''' <summary>
    ''' Sample rate in hertz, or 0 for the reserved index.
    ''' </summary>
    Public ReadOnly Property Frequency() As Integer
        Get
            Return d_Samplerate
        End Get
    End Property

    Public ReadOnly Property Mode() As ModeTypes
        Get
            Return d_Mode
        End Get
    End Property

    Public ReadOnly Property CopyrightFlag() As Boolean
        Get
            Return d_CopyrightFlag
        End Get
    End Property

    Public ReadOnly Property OriginalFlag() As Boolean
        Get
            Return d_OriginalFlag
        End Get
    End Property

    Public ReadOnly Property PaddingFlag() As Boolean
        Get
            Return d_PaddingFlag
        End Get
    End Property

    Public ReadOnly Property PrivateFlag() As Boolean
        Get
            Return d_PrivateFlag
        End Get
    End Property

    Public ReadOnly Property Emphasis() As EmphasisTypes
        Get
            Return d_Emphasis
        End Get
    End Property

    Public ReadOnly Property Duration() As TimeSpan
        Get
            Return d_Duration
        End Get
    End Property

    Public ReadOnly Property Level() As LevelTypes
        Get
            Return d_Level
        End Get
    End Property

    Public ReadOnly Property Layer() As LayerTypes
        Get
            Return d_Layer
        End Get
    End Property

    Public ReadOnly Property ProtectionFlag() As Boolean
        Get
            Return d_ProtectionFlag
        End Get
    End Property

    Public ReadOnly Property VBRInfo() As VBRInfo
        Get
            Return d_VBRInfo
        End Get
    End Property
#End Region

#Region " Functions to Convert ID3 Byte Values Into There Proper Values "
    Private Shared Function GetLevel(ByVal header2 As Byte) As LevelTypes
        ' Reads bits 4 and 3 of the second header byte, so 251 decodes as MPEG1.
        Select Case GetBitwiseNumber(header2, 3, 2)
            Case 0
                Return LevelTypes.MPEG2_5
            Case 2
                Return LevelTypes.MPEG2
            Case 3
                Return LevelTypes.MPEG1
        End Select
    End Function

    Private Shared Function GetLayer(ByVal header2 As Byte) As LayerTypes
        ' Reads bits 2 and 1 of the second byte. Example: 251 gives Int(251/2)=125 minus
        ' Int(251/8)*4=124, which is 1, so MPEGLayer3.
        Select Case GetBitwiseNumber(header2, 1, 2)
            Case 0
                Return LayerTypes.Reserved
            Case 1
                Return LayerTypes.MPEGLayer3
            Case 2
                Return LayerTypes.MPEGLayer2
            Case 3
                Return LayerTypes.MPEGLayer1
        End Select
    End Function

    Private Shared Function GetBitrate(ByVal level As LevelTypes, ByVal layer As LayerTypes, ByVal header3 As Byte) As Short
        ' The top four bits of the third byte index the tables below. Example: a third byte of 144
        ' (10010000) gives index 9, which is 128 kbps for MPEG1 Layer III.
        Dim bitrateSubset As Byte = GetBitwiseNumber(header3, 4, 4)

        ' Each level and layer pair selects its own table. Index 0 and index 15 give 0 in every
        ' table, which GetDuration turns into a zero duration.
        Select Case level
            Case LevelTypes.MPEG1
                Select Case layer
                    Case LayerTypes.MPEGLayer1
                        Select Case bitrateSubset
                            Case 0 : Return 0
                            Case 1 : Return 32
                            Case 2 : Return 64
                            Case 3 : Return 96
                            Case 4 : Return 128
                            Case 5 : Return 160
                            Case 6 : Return 192
                            Case 7 : Return 224
                            Case 8 : Return 256
                            Case 9 : Return 288
                            Case 10 : Return 320
                            Case 11 : Return 352
                            Case 12 : Return 384
                            Case 13 : Return 416
                            Case 14 : Return 448
                            Case 15 : Return 0
                        End Select
                    Case LayerTypes.MPEGLayer2
                        Select Case bitrateSubset
                            Case 0 : Return 0
                            Case 1 : Return 32
                            Case 2 : Return 48
                            Case 3 : Return 56
                            Case 4 : Return 64
                            Case 5 : Return 80
                            Case 6 : Return 96
                            Case 7 : Return 112
                            Case 8 : Return 128
                            Case 9 : Return 160
                            Case 10 : Return 192
                            Case 11 : Return 224
                            Case 12 : Return 256
                            Case 13 : Return 320
                            Case 14 : Return 384
                            Case 15 : Return 0
                        End Select
                    Case LayerTypes.MPEGLayer3
                        Select Case bitrateSubset
                            Case 0 : Return 0
                            Case 1 : Return 32
                            Case 2 : Return 40
                            Case 3 : Return 48
                            Case 4 : Return 56
                            Case 5 : Return 64
                            Case 6 : Return 80
                            Case 7 : Return 96
                            Case 8 : Return 112
                            Case 9 : Return 128
                            Case 10 : Return 160
                            Case 11 : Return 192
                            Case 12 : Return 224
                            Case 13 : Return 256
                            Case 14 : Return 320
                            Case 15 : Return 0
                        End Select
                End Select
            ' MPEG 2 and 2.5 share these tables, and within them Layer II and Layer III share one
            ' table.
            Case LevelTypes.MPEG2, LevelTypes.MPEG2_5
                Select Case layer
                    Case LayerTypes.MPEGLayer1
                        Select Case bitrateSubset
                            Case 0 : Return 0
                            Case 1 : Return 32
                            Case 2 : Return 48
                            Case 3 : Return 56
                            Case 4 : Return 64
                            Case 5 : Return 80
                            Case 6 : Return 96
                            Case 7 : Return 112
                            Case 8 : Return 128
                            Case 9 : Return 144
                            Case 10 : Return 160
                            Case 11 : Return 176
                            Case 12 : Return 192
                            Case 13 : Return 224
                            Case 14 : Return 256
                            Case 15 : Return 0
                        End Select
                    Case LayerTypes.MPEGLayer2, LayerTypes.MPEGLayer3
                        Select Case bitrateSubset
                            Case 0 : Return 0
                            Case 1 : Return 8
                            Case 2 : Return 16
                            Case 3 : Return 24
                            Case 4 : Return 32
                            Case 5 : Return 40
                            Case 6 : Return 48
                            Case 7 : Return 56
                            Case 8 : Return 64
                            Case 9 : Return 80
                            Case 10 : Return 96
                            Case 11 : Return 112
                            Case 12 : Return 128
                            Case 13 : Return 144
                            Case 14 : Return 160
                            Case 15 : Return 0
                        End Select
                End Select
        End Select
    End Function

    Private Shared Function GetSamplerate(ByVal level As LevelTypes, ByVal header3 As Byte) As Integer
        ' Reads bits 3 and 2 of the third byte. Example: a third byte of 144 gives 0, so 44100 Hz
        ' for MPEG1, 22050 for MPEG 2 and 11025 for MPEG 2.5.
        Dim samplerateSubset As Byte = GetBitwiseNumber(header3, 2, 2)
        Select Case level
            Case LevelTypes.MPEG1
                Select Case samplerateSubset
                    Case 0 : Return 44100
                    Case 1 : Return 48000
                    Case 2 : Return 32000
                    Case 3 : Return 0
                End Select
            Case LevelTypes.MPEG2
                Select Case samplerateSubset
                    Case 0 : Return 22050
                    Case 1 : Return 24000
                    Case 2 : Return 16000
                    Case 3 : Return 0
                End Select
            Case LevelTypes.MPEG2_5
                Select Case samplerateSubset
                    Case 0 : Return 11025
                    Case 1 : Return 12000
                    Case 2 : Return 8000
                    Case 3 : Return 0
                End Select
        End Select
    End Function

    Private Shared Function GetProtectionFlag(ByVal header2 As Byte) As Boolean
        ' Bit 0 of the second byte.
        Return (GetBitwiseNumber(header2, 0, 1) <> 0)
    End Function

    Private Shared Function GetPaddingFlag(ByVal header3 As Byte) As Boolean
        ' Bit 1 of the third byte. GetFrameLength adds one slot or byte when it is set.
        Return (GetBitwiseNumber(header3, 1, 1) <> 0)
    End Function

    Private Shared Function GetPrivateFlag(ByVal header3 As Byte) As Boolean
        ' Bit 0 of the third byte.
        Return (GetBitwiseNumber(header3, 0, 1) <> 0)
    End Function

    Private Shared Function GetMode(ByVal header4 As Byte) As ModeTypes
        ' The top two bits of the fourth byte.
        Select Case GetBitwiseNumber(header4, 6, 2)
            Case 0 : Return ModeTypes.Stereo
            Case 1 : Return ModeTypes.JointStereo
            Case 2 : Return ModeTypes.DualChannel
            Case 3 : Return ModeTypes.Mono
        End Select
    End Function

    Private Shared Function GetCopyrightFlag(ByVal header4 As Byte) As Boolean
        ' Bit 3 of the fourth byte.
        Return (GetBitwiseNumber(header4, 3, 1) <> 0)
    End Function

    Private Shared Function GetOriginalFlag(ByVal header4 As Byte) As Boolean
        ' Bit 2 of the fourth byte.
        Return (GetBitwiseNumber(header4, 2, 1) <> 0)
    End Function

    Private Shared Function GetEmphasis(ByVal header4 As Byte) As EmphasisTypes
        ' The low two bits of the fourth byte.
        Select Case GetBitwiseNumber(header4, 0, 2)
            Case 0 : Return EmphasisTypes.None
            Case 1 : Return EmphasisTypes.Emphasis5015ms
            Case 2 : Return EmphasisTypes.None
            Case 3 : Return EmphasisTypes.CCITTj17
        End Select
    End Function
#End Region

    '*************************************************************************
    '* Name:       GetDuration
    '*
    '* Purpose:    Calculates the total length of the mpeg file in ms. 
    '*             Also taking it mind that the header could run any type of 
    '*             variable bit rate. But this may be a tricky situation.
    '*             In most cases you should try and do this from a seek'ing
    '*             standpoint. Since they will be ms based milliseconds you
    '*             can skip to them for getting another frame. This should be
    '*             as simple as setting the number and calling another
    '*             CalcDuration.
    '*
    '* Arguments:  1) bitrate 
    '*             2) audio data length
    '* 
    '* Remarks:    This function only seems compatible with CBR(constant
    '             bit rate) files.
    '* 
    '*************************************************************************
    Public Overloads Shared Function GetDuration(ByVal bitrate As Integer, ByVal audioDataLength As Long) As TimeSpan
        ' A zero bitrate returns Zero instead of dividing by zero, and InitializeIt treats Zero as
        ' an error.
        If bitrate = 0 Then
            Return TimeSpan.Zero
        Else
            ' Bytes times 8 gives bits, and bits divided by kilobits per second gives
            ' milliseconds. Example: 4,000,000 bytes at 128 kbps is 32,000,000 / 128 = 250,000 ms.
            Return TimeSpan.FromMilliseconds((audioDataLength * 8) / CDbl(bitrate))
        End If
    End Function

    ''' <summary>
    ''' Extracts bitCount bits starting at bit fromBit, counting bit 0 as the least significant. Int
    ''' floors, so each division by a power of two acts as a right shift. Example: 251 (11111011),
    ''' fromBit 3, bitCount 2: Int(251/8)=31, Int(251/32)*4=28, and 31-28=3.
    ''' </summary>
    Private Shared Function GetBitwiseNumber(ByVal value As Byte, ByVal fromBit As Integer, ByVal bitCount As Integer) As Byte
        Return CByte(Int(value / (2 ^ fromBit)) - (Int(value / (2 ^ (fromBit + bitCount))) * (2 ^ bitCount)))
    End Function

#Region " Exception "
    ''' <summary>
    ''' Nothing after a successful decode. It is set by InitializeIt or the scanning constructor
    ''' when the header is missing, malformed or gives a zero duration.
    ''' </summary>
    Public ReadOnly Property Exception() As MPEGInfoException
        Get
            Return d_Exception
        End Get
    End Property
#End Region

    Public Function GetFrameLength() As Integer
        ' Reads the decoded properties, so it depends on InitializeIt having filled them. A layer
        ' other than I, II or III matches no case and returns 0.
        Select Case Me.Layer
            Case LayerTypes.MPEGLayer1
                ' Example: 128 kbps at 44100 Hz gives Floor(1,536,000/44100) = 34 slots, times 4 =
                ' 136 bytes, or 140 with padding.
                Dim padding As Integer
                If Me.PaddingFlag Then
                    padding = 1
                Else
                    padding = 0
                End If
                ' Layer I frames are counted in 4-byte slots, and padding adds one slot.
                Return CInt((Math.Floor((12 * (Me.Bitrate * 1000)) / Me.Frequency) + padding) * 4)
            Case LayerTypes.MPEGLayer2, LayerTypes.MPEGLayer3
                Dim padding As Integer
                If Me.PaddingFlag Then
                    padding = 1
                Else
                    padding = 0
                End If
                ' Example: 128 kbps at 44100 Hz gives 144*128000/44100 = 417.96, floored to 417,
                ' or 418 with padding. MPEG 2 and 2.5 Layer III frames hold half the samples, so
                ' their factor is 72; Layer II keeps 144 at every level.
                Dim samplesPerFrameDiv8 As Integer = If(Me.Level = LevelTypes.MPEG1 OrElse Me.Layer = LayerTypes.MPEGLayer2, 144, 72)
                Return CInt(Math.Floor((samplesPerFrameDiv8 * ((Me.Bitrate * 1000) / Me.Frequency)) + padding))
        End Select
    End Function

    ''' <summary>
    ''' Offset of the first frame's FF byte, or -1 when the scan found none.
    ''' </summary>
    Public ReadOnly Property FirstAudioFrameIndex() As Long
        Get
            Return Me.d_FirstFrameSyncIndex
        End Get
    End Property
End Class
