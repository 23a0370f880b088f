''' <summary>
''' Information about the Variable Bit Rate Encoding of the MP3 file
''' </summary>
''' 
Public Class VBRInfo
    Inherits MetaData

#Region " Private Fields "

    Private m_WasFound As Boolean
    Private m_FrameCount As Long?
    Private m_Size As Long?
    ''' <summary>
    ''' New Byte(100) holds 101 elements (indexes 0 to 100); when a table is present it is replaced
    ''' by the array from ReadBytes(100), which has 100 bytes, or fewer if the stream ends first.
    ''' </summary>
    Private m_TableOfContent As Byte() = New Byte(100) {}
    Private m_TableOfContentExists As Boolean
    Private m_QualityRating As Int32?
    ''' <summary>
    ''' Set only when the frame-count flag is present; Duration checks m_FrameCount rather than this
    ''' field, because a default TimeSpan of zero cannot show that no count was read.
    ''' </summary>
    Private m_Ms As TimeSpan ' Variable Bit Rate time in Milliseconds

#End Region

#Region " Constructor "

    Friend Sub New()
        m_WasFound = False
        m_FrameCount = Nothing
        m_Size = Nothing
        m_TableOfContentExists = False
        m_QualityRating = Nothing
    End Sub

    Friend Sub New(ByVal reader As IO.BinaryReader, ByVal sampleRate As Integer, ByVal modeType As ModeTypes, ByVal layerType As LayerTypes, ByVal levelType As LevelTypes)
        ' The offset is added to the reader's current position, so the reader must already sit at
        ' the point these offsets are measured from.
        Dim totalOffset As Integer = GetStartOfXingBytes(modeType, levelType)
        reader.BaseStream.Position += totalOffset

        Dim sTag As String = New String(reader.ReadChars(4))
        ' When neither tag matches, the reader is left just past the four characters it read, and
        ' every optional field stays empty.
        If sTag = "Xing" Or sTag = "Info" Then
            m_WasFound = True
        Else
            m_WasFound = False
            m_FrameCount = Nothing
            m_Size = Nothing
            m_TableOfContentExists = False
            m_QualityRating = Nothing
            Exit Sub
        End If

        ' Next 3 bytes are reserved
        reader.BaseStream.Position += 3

        ' Turn the flags byte into bit-wise flags
        Dim flagsByte As Byte = reader.ReadByte
        ' Bit 0 means frame count, bit 1 byte size, bit 2 table of contents and bit 3 quality; the
        ' fields follow in that fixed order and an absent field takes no bytes, so with flags 5
        ' (bits 0 and 2) the code reads 4 frame bytes and then the 100-byte table.
        Dim hasFrames As Boolean = (flagsByte And 1) = 1
        Dim hasSize As Boolean = (flagsByte And 2) = 2
        Dim hasToc As Boolean = (flagsByte And 4) = 4
        Dim hasQuality As Boolean = (flagsByte And 8) = 8

        ' Next 4 bytes are the total number of frames in the file... read from Big-endian.
        If hasFrames Then
            Dim buffer() As Byte = reader.ReadBytes(4)
            m_FrameCount = ConvertFromBigEndian32(buffer)
            ' The duration is worked out here because sampleRate, layerType and levelType are
            ' passed only to the constructor and are not stored.
            m_Ms = GetMSFromSampleRate(m_FrameCount.Value, sampleRate, layerType, levelType)
        End If

        ' Next 4 bytes are the total number of bytes in the file... read from Big-endian.
        If hasSize Then
            Dim buffer() As Byte = reader.ReadBytes(4)
            m_Size = ConvertFromBigEndian32(buffer)
        End If

        ' Read table of contents... 100 bytes
        m_TableOfContentExists = hasToc
        If m_TableOfContentExists Then m_TableOfContent = reader.ReadBytes(100)

        ' Next 4 bytes are the quality indicator... read from Big-endian.
        If hasQuality Then
            Dim buffer() As Byte = reader.ReadBytes(4)
            m_QualityRating = ConvertFromBigEndian32(buffer)
        End If
    End Sub

#End Region

#Region " Private methods for calculations "

    ''' <summary>
    ''' frameCount * samplesPerFrame is computed as a Long before the division; an unknown layer
    ''' gives 0 samples per frame and so a zero duration.
    ''' </summary>
    Private Function GetMSFromSampleRate(ByVal frameCount As Long, ByVal sampleRate As Integer, ByVal layerType As LayerTypes, ByVal levelType As LevelTypes) As TimeSpan
        Dim samplesPerFrame As Integer = GetNumberOfSamplesPerFrame(layerType, levelType)
        ' Example: 10000 frames x 1152 / 44100 = 261.22 s, or 261224.5 ms. A zero sampleRate
        ' gives infinity or NaN, and TimeSpan.FromMilliseconds then throws.
        Dim totalSecondsVBR As Double = (frameCount * samplesPerFrame) / sampleRate
        Dim msVBR As Double = totalSecondsVBR * 1000
        Return TimeSpan.FromMilliseconds(msVBR)
    End Function

#End Region

#Region " Public Properties "

    Public ReadOnly Property WasFound() As Boolean
        Get
            Return m_WasFound
        End Get
    End Property

    Public ReadOnly Property TableOfContentsExists() As Boolean
        Get
            Return m_TableOfContentExists
        End Get
    End Property

    Public ReadOnly Property TableOfContents() As Byte()
        Get
            If m_TableOfContentExists = True Then
                Return m_TableOfContent
            Else
                ' Throws rather than returning the empty 101-byte default array, so callers should
                ' check TableOfContentsExists first.
                Throw New VBRInfoFieldDoesNotExistException(Me, VBRInfoFields.TableOfContents)
            End If
        End Get
    End Property

    Public ReadOnly Property QualityRating() As Int32?
        Get
            Return m_QualityRating
        End Get
    End Property

    Public ReadOnly Property FrameCount() As Long?
        Get
            Return m_FrameCount
        End Get
    End Property

    Public ReadOnly Property Size() As Long?
        Get
            Return m_Size
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when the tag was not found or its frame-count flag was clear.
    ''' </summary>
    Public ReadOnly Property Duration() As TimeSpan?
        Get
            If m_FrameCount.HasValue Then
                Return m_Ms
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region " Private conversion methods "

    ''' <summary>
    ''' Gives the number of bytes to skip before the tag: 32 for MPEG1 with two channels, 17 for
    ''' MPEG1 mono or MPEG2/2.5 with two channels, and 9 for MPEG2/2.5 mono. An unknown mode or
    ''' level falls through and returns 0, so the tag is read at the current position.
    ''' </summary>
    Private Function GetStartOfXingBytes(ByVal modeType As ModeTypes, ByVal levelType As LevelTypes) As Integer
        Select Case modeType
            Case ModeTypes.Stereo, ModeTypes.JointStereo, ModeTypes.DualChannel
                Select Case levelType
                    Case levelTypes.MPEG1 : Return 32
                    Case levelTypes.MPEG2, levelTypes.MPEG2_5 : Return 17
                End Select
            Case ModeTypes.Mono
                Select Case levelType
                    Case levelTypes.MPEG1 : Return 17
                    Case levelTypes.MPEG2, levelTypes.MPEG2_5 : Return 9
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Layer 1 uses 384 samples and Layer 2 uses 1152; Layer 3 uses 1152 for MPEG1 and 576 for
    ''' MPEG2/2.5. An unknown level under Layer 3 falls through and returns 0.
    ''' </summary>
    Private Function GetNumberOfSamplesPerFrame(ByVal layerType As LayerTypes, ByVal levelType As LevelTypes) As Integer
        Select Case layerType
            Case layerTypes.MPEGLayer1
                Return 384
            Case layerTypes.MPEGLayer2
                Return 1152
            Case layerTypes.MPEGLayer3
                Select Case levelType
                    Case levelTypes.MPEG1 : Return 1152
                    Case levelTypes.MPEG2, levelTypes.MPEG2_5 : Return 576
                End Select
            Case Else
                Return 0
        End Select
    End Function

#End Region

End Class
