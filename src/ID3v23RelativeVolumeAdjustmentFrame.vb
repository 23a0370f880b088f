' Holds per-channel volume adjustments for a version 2.3 RVAD frame. Each of six channels (right,
' left, right back, left back, center, bass) has a direction, a volume change and a peak volume.
' The byte constructor reads a flags byte that packs the six directions and a width byte. It then
' reads 16-bit values in a fixed interleaved order, stopping after the front pair, the rear pair
' or the center when the body runs out. GetFrameBytes writes that same order back with width 16
' and all six channels, and rebuilds the flags byte through GetAdjustmentFlags. IsSet tells
' callers whether any value is positive.
Imports System.IO.Path
Imports System.IO

Public Class ID3v23RelativeVolumeAdjustmentFrame : Inherits ID3v2Frame

#Region "Private Constant Declarations (c)"

    ''' <summary>
    ''' Both constructors pass these constants to the base constructor, which identifies the frame
    ''' as RVAD in a version 2.3 tag.
    ''' </summary>
    Private Const c_FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23RelativeVolumeAdjustment
    Private Const c_FrameID = "RVAD"
    Private Const c_FrameName = "Relative Volume Adjustment"
    Private Const c_FrameDescription = "Relative volume adjustment"
    Private Const c_TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

#End Region

#Region "Private Member Variable Declarations (m)"

    ''' <summary>
    ''' Each channel has three fields: a direction taken from its flag bit, a change magnitude and a
    ''' peak. A channel missing from a parsed body keeps the default value of zero.
    ''' </summary>
    Private m_RightAdjustmentType As RelativeVolumeAdjustmentType
    Private m_RightVolumeChange As Short
    Private m_RightPeakVolume As Short
    Private m_LeftAdjustmentType As RelativeVolumeAdjustmentType
    Private m_LeftVolumeChange As Short
    Private m_LeftPeakVolume As Short
    Private m_RightBackAdjustmentType As RelativeVolumeAdjustmentType
    Private m_RightBackVolumeChange As Short
    Private m_RightBackPeakVolume As Short
    Private m_LeftBackAdjustmentType As RelativeVolumeAdjustmentType
    Private m_LeftBackVolumeChange As Short
    Private m_LeftBackPeakVolume As Short
    Private m_CenterAdjustmentType As RelativeVolumeAdjustmentType
    Private m_CenterVolumeChange As Short
    Private m_CenterPeakVolume As Short
    Private m_BassAdjustmentType As RelativeVolumeAdjustmentType
    Private m_BassVolumeChange As Short
    Private m_BassPeakVolume As Short

    ''' <summary>
    ''' Read from byte 1 of the frame. Only 16 is decoded, and GetFrameBytes always writes 16,
    ''' the width of the values it writes.
    ''' </summary>
    Private m_BitsUsedForVolume As Byte

#End Region

#Region "Public Constructor(s)"

    ''' <summary>
    ''' A new frame starts with every channel set to Decrement and with zero change and peak. IsSet
    ''' therefore reports False until some value is assigned.
    ''' </summary>
    Public Sub New()
        MyBase.New(c_FrameType, c_FrameID, c_FrameName, c_FrameDescription, c_TagVersion)
        m_RightAdjustmentType = RelativeVolumeAdjustmentType.Decrement
        m_RightVolumeChange = 0
        m_RightPeakVolume = 0
        m_LeftAdjustmentType = RelativeVolumeAdjustmentType.Decrement
        m_LeftVolumeChange = 0
        m_LeftPeakVolume = 0
        m_RightBackAdjustmentType = RelativeVolumeAdjustmentType.Decrement
        m_RightBackVolumeChange = 0
        m_RightBackPeakVolume = 0
        m_LeftBackAdjustmentType = RelativeVolumeAdjustmentType.Decrement
        m_LeftBackVolumeChange = 0
        m_LeftBackPeakVolume = 0
        m_CenterAdjustmentType = RelativeVolumeAdjustmentType.Decrement
        m_CenterVolumeChange = 0
        m_CenterPeakVolume = 0
        m_BassAdjustmentType = RelativeVolumeAdjustmentType.Decrement
        m_BassVolumeChange = 0
        m_BassPeakVolume = 0
    End Sub

#End Region

#Region "Friend Constructor(s)"

    ''' <summary>
    ''' frameBytes is the frame body, starting at the flags byte. An unsupported width is recorded
    ''' in Exceptions instead of being thrown.
    ''' </summary>
    Friend Sub New(ByVal frameBytes() As Byte)
        MyBase.New(c_FrameType, c_FrameID, c_FrameName, c_FrameDescription, c_TagVersion)
        ' In this byte, bit 0 is right, bit 1 left, bit 2 right back, bit 3 left back, bit 4
        ' center and bit 5 bass. A set bit means Increment.
        Dim flags As Byte = frameBytes(0)
        m_BitsUsedForVolume = frameBytes(1)
        If m_BitsUsedForVolume = 16 Then
            ' With 16 bits this is 2, so value k starts at offset 2 + 2k. That puts right change
            ' at 2, left change at 4, right peak at 6 and left peak at 8.
            Dim bytesPerValue As Byte = m_BitsUsedForVolume / 8
            If (flags And &H1) = &H1 Then
                m_RightAdjustmentType = RelativeVolumeAdjustmentType.Increment
            Else
                m_RightAdjustmentType = RelativeVolumeAdjustmentType.Decrement
            End If
            ' Right change is value 0 but right peak is value 2, because both front changes come
            ' before both front peaks.
            Dim rightVolumeBytes() As Byte = SubArray(frameBytes, 2 + (0 * bytesPerValue), bytesPerValue)
            m_RightVolumeChange = ConvertFromBigEndian16(rightVolumeBytes)
            Dim rightPeakBytes() As Byte = SubArray(frameBytes, 2 + (2 * bytesPerValue), bytesPerValue)
            m_RightPeakVolume = ConvertFromBigEndian16(rightPeakBytes)
            If (flags And &H2) = &H2 Then
                m_LeftAdjustmentType = RelativeVolumeAdjustmentType.Increment
            Else
                m_LeftAdjustmentType = RelativeVolumeAdjustmentType.Decrement
            End If
            Dim leftVolumeBytes() As Byte = SubArray(frameBytes, 2 + (1 * bytesPerValue), bytesPerValue)
            m_LeftVolumeChange = ConvertFromBigEndian16(leftVolumeBytes)
            ' Offset 8 is value 3 (2 + 3 × 2) written as a literal, so it lines up with the other
            ' offsets only while bytesPerValue is 2.
            Dim leftPeakBytes() As Byte = SubArray(frameBytes, 8, 2)
            m_LeftPeakVolume = ConvertFromBigEndian16(leftPeakBytes)
            ' The rear pair is read only when the body is longer than 10 bytes, the size of the
            ' flags, the width and the four front values. A 10-byte body leaves all rear, center
            ' and bass fields at zero.
            If frameBytes.Length > (2 + (4 * bytesPerValue)) Then
                If (flags And &H4) = &H4 Then
                    m_RightBackAdjustmentType = RelativeVolumeAdjustmentType.Increment
                Else
                    m_RightBackAdjustmentType = RelativeVolumeAdjustmentType.Decrement
                End If
                ' Rear values follow the front pattern: changes are values 4 and 5 (offsets 10 and
                ' 12), and peaks are values 6 and 7 (offsets 14 and 16).
                Dim rightBackVolumeBytes() As Byte = SubArray(frameBytes, 2 + (4 * bytesPerValue), bytesPerValue)
                m_RightBackVolumeChange = ConvertFromBigEndian16(rightBackVolumeBytes)
                Dim rightBackPeakBytes() As Byte = SubArray(frameBytes, 2 + (6 * bytesPerValue), bytesPerValue)
                m_RightBackPeakVolume = ConvertFromBigEndian16(rightBackPeakBytes)
                If (flags And &H8) = &H8 Then
                    m_LeftBackAdjustmentType = RelativeVolumeAdjustmentType.Increment
                Else
                    m_LeftBackAdjustmentType = RelativeVolumeAdjustmentType.Decrement
                End If
                Dim leftBackVolumeBytes() As Byte = SubArray(frameBytes, 2 + (5 * bytesPerValue), bytesPerValue)
                m_LeftBackVolumeChange = ConvertFromBigEndian16(leftBackVolumeBytes)
                Dim leftBackPeakBytes() As Byte = SubArray(frameBytes, 2 + (7 * bytesPerValue), bytesPerValue)
                m_LeftBackPeakVolume = ConvertFromBigEndian16(leftBackPeakBytes)
                ' Center needs a body longer than 18 bytes, so an 18-byte body yields only front
                ' and rear. The center change and peak sit side by side at offsets 18 and 20.
                If frameBytes.Length > (2 + (8 * bytesPerValue)) Then
                    If (flags And &H10) = &H10 Then
                        m_CenterAdjustmentType = RelativeVolumeAdjustmentType.Increment
                    Else
                        m_CenterAdjustmentType = RelativeVolumeAdjustmentType.Decrement
                    End If
                    Dim centerVolumeBytes() As Byte = SubArray(frameBytes, 2 + (8 * bytesPerValue), bytesPerValue)
                    m_CenterVolumeChange = ConvertFromBigEndian16(centerVolumeBytes)
                    Dim centerPeakBytes() As Byte = SubArray(frameBytes, 2 + (9 * bytesPerValue), bytesPerValue)
                    m_CenterPeakVolume = ConvertFromBigEndian16(centerPeakBytes)
                    ' Bass needs more than 22 bytes and reads offsets 22 and 24. A full
                    ' six-channel body is therefore 26 bytes, the length GetFrameBytes produces.
                    If frameBytes.Length > (2 + (10 * bytesPerValue)) Then
                        If (flags And &H20) = &H20 Then
                            m_BassAdjustmentType = RelativeVolumeAdjustmentType.Increment
                        Else
                            m_BassAdjustmentType = RelativeVolumeAdjustmentType.Decrement
                        End If
                        Dim bassVolumeBytes() As Byte = SubArray(frameBytes, 2 + (10 * bytesPerValue), bytesPerValue)
                        m_BassVolumeChange = ConvertFromBigEndian16(bassVolumeBytes)
                        Dim bassPeakBytes() As Byte = SubArray(frameBytes, 2 + (11 * bytesPerValue), bytesPerValue)
                        m_BassPeakVolume = ConvertFromBigEndian16(bassPeakBytes)
                    End If
                End If
            End If
        Else
            ' Any width other than 16 skips decoding entirely, so every volume field stays zero
            ' and IsSet returns False. The width read from byte 1 is still kept.
            Exceptions.Add(New ID3v2UnsupportedRelativeVolumeAdjustmentFormatException(Me))
        End If
    End Sub

#End Region

#Region "Public ReadOnly Property Declarations (p)"

    ''' <summary>
    ''' Returns True as soon as any of the twelve values is greater than zero. Adjustment types are
    ''' ignored, so a frame holding only zero or negative values reports False.
    ''' </summary>
    Public Overrides ReadOnly Property IsSet() As Boolean
        Get
            If m_RightVolumeChange > 0 Then Return True
            If m_RightPeakVolume > 0 Then Return True
            If m_LeftVolumeChange > 0 Then Return True
            If m_LeftPeakVolume > 0 Then Return True
            If m_RightBackVolumeChange > 0 Then Return True
            If m_RightBackPeakVolume > 0 Then Return True
            If m_LeftBackVolumeChange > 0 Then Return True
            If m_LeftBackPeakVolume > 0 Then Return True
            If m_CenterVolumeChange > 0 Then Return True
            If m_CenterPeakVolume > 0 Then Return True
            If m_BassVolumeChange > 0 Then Return True
            If m_BassPeakVolume > 0 Then Return True
            Return False
        End Get
    End Property

#End Region

#Region "Private Function Declaration(s) (f)"

    ''' <summary>
    ''' Packs six direction values into the flags byte at the bit positions the byte constructor
    ''' tests, with bass highest at 32 and right lowest at 1. The result matches those tests only
    ''' when each argument is 0 or 1. For example, right = 1 and bass = 1 with the rest 0 gives 33
    ''' (&amp;H21), which decodes back as right and bass Increment.
    ''' </summary>
    Private Function GetAdjustmentFlags(ByVal bass As Byte, ByVal center As Byte, ByVal leftBack As Byte, _
                   ByVal rightBack As Byte, ByVal left As Byte, ByVal right As Byte) As Byte
        Return ((bass * 32) + (center * 16) + (leftBack * 8) + (rightBack * 4) + (left * 2) + (right * 1))
    End Function

#End Region

#Region "Friend Function Declaration(s) (f)"

    Friend Overrides Function GetFrameBytes() As Byte()
        Dim stream As System.IO.MemoryStream = New IO.MemoryStream()
        Dim writer As System.IO.BinaryWriter = New IO.BinaryWriter(stream)
        With writer
            ' Each enum field is converted to its numeric Byte value, and GetAdjustmentFlags
            ' weighs these values by bit position.
            Dim rightFlag As Byte = Me.m_RightAdjustmentType
            Dim leftFlag As Byte = Me.m_LeftAdjustmentType
            Dim rightBackFlag As Byte = Me.m_RightBackAdjustmentType
            Dim leftBackFlag As Byte = Me.m_LeftBackAdjustmentType
            Dim centerFlag As Byte = Me.m_CenterAdjustmentType
            Dim bassFlag As Byte = Me.m_BassAdjustmentType
            ' The arguments go bass first to match the parameter list, which is the reverse of the
            ' right-first order of the locals above.
            Dim flags As Byte = Me.GetAdjustmentFlags(bassFlag, centerFlag, leftBackFlag, rightBackFlag, leftFlag, rightFlag)
            .Write(flags)
            ' The width byte is always 16, whatever m_BitsUsedForVolume holds, to match the
            ' two-byte values that follow.
            .Write(CByte(16))
            ' Each Short is written as two big-endian bytes, as the byte constructor reads it. All
            ' twelve values are always written, giving 2 + 24 = 26 bytes even when fewer channels
            ' were read.
            .Write(wordToTwoBytes(Me.m_RightVolumeChange))
            .Write(wordToTwoBytes(Me.m_LeftVolumeChange))
            .Write(wordToTwoBytes(Me.m_RightPeakVolume))
            .Write(wordToTwoBytes(Me.m_LeftPeakVolume))
            .Write(wordToTwoBytes(Me.m_RightBackVolumeChange))
            .Write(wordToTwoBytes(Me.m_LeftBackVolumeChange))
            .Write(wordToTwoBytes(Me.m_RightBackPeakVolume))
            .Write(wordToTwoBytes(Me.m_LeftBackPeakVolume))
            .Write(wordToTwoBytes(Me.m_CenterVolumeChange))
            .Write(wordToTwoBytes(Me.m_CenterPeakVolume))
            .Write(wordToTwoBytes(Me.m_BassVolumeChange))
            .Write(wordToTwoBytes(Me.m_BassPeakVolume))
        End With
        Return stream.ToArray()
    End Function

#End Region

#Region "Public Function Declaration(s) (f)"

    ''' <summary>
    ''' Describes only the right and left channels; rear, center and bass values do not appear.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return String.Format("Right Vol: {0} {1}; Right Peak: {2}; Left Vol: {3} {4}; Left Peak: {5}", m_RightAdjustmentType, m_RightVolumeChange, m_RightPeakVolume, m_LeftAdjustmentType, m_LeftVolumeChange, m_LeftPeakVolume)
    End Function

#End Region

#Region "Public Property Declarations (p)"

    ''' <summary>
    ''' Each property below reads or replaces one field with no range check. Any Short is accepted
    ''' and reaches GetFrameBytes unchanged.
    ''' </summary>
    Public Property RightChannelRelativeVolumeAdjustmentType() As RelativeVolumeAdjustmentType
        Get
            Return m_RightAdjustmentType
        End Get
        Set(ByVal value As RelativeVolumeAdjustmentType)
            m_RightAdjustmentType = value
        End Set
    End Property

    Public Property RightChannelRelativeVolumeChange() As Short
        Get
            Return m_RightVolumeChange
        End Get
        Set(ByVal value As Short)
            m_RightVolumeChange = value
        End Set
    End Property

    Public Property RightChannelPeakVolume() As Short
        Get
            Return m_RightPeakVolume
        End Get
        Set(ByVal value As Short)
            m_RightPeakVolume = value
        End Set
    End Property

    Public Property LeftChannelRelativeVolumeAdjustmentType() As RelativeVolumeAdjustmentType
        Get
            Return m_LeftAdjustmentType
        End Get
        Set(ByVal value As RelativeVolumeAdjustmentType)
            m_LeftAdjustmentType = value
        End Set
    End Property

    Public Property LeftChannelRelativeVolumeChange() As Short
        Get
            Return m_LeftVolumeChange
        End Get
        Set(ByVal value As Short)
            m_LeftVolumeChange = value
        End Set
    End Property

    Public Property LeftChannelPeakVolume() As Short
        Get
            Return m_LeftPeakVolume
        End Get
        Set(ByVal value As Short)
            m_LeftPeakVolume = value
        End Set
    End Property

    Public Property RightBackChannelRelativeVolumeAdjustmentType() As RelativeVolumeAdjustmentType
        Get
            Return m_RightBackAdjustmentType
        End Get
        Set(ByVal value As RelativeVolumeAdjustmentType)
            m_RightBackAdjustmentType = value
        End Set
    End Property

    Public Property RightBackChannelRelativeVolumeChange() As Short
        Get
            Return m_RightBackVolumeChange
        End Get
        Set(ByVal value As Short)
            m_RightBackVolumeChange = value
        End Set
    End Property

    Public Property RightBackChannelPeakVolume() As Short
        Get
            Return m_RightBackPeakVolume
        End Get
        Set(ByVal value As Short)
            m_RightBackPeakVolume = value
        End Set
    End Property

    Public Property LeftBackChannelRelativeVolumeAdjustmentType() As RelativeVolumeAdjustmentType
        Get
            Return m_LeftBackAdjustmentType
        End Get
        Set(ByVal value As RelativeVolumeAdjustmentType)
            m_LeftBackAdjustmentType = value
        End Set
    End Property

    Public Property LeftBackChannelRelativeVolumeChange() As Short
        Get
            Return m_LeftBackVolumeChange
        End Get
        Set(ByVal value As Short)
            m_LeftBackVolumeChange = value
        End Set
    End Property

    Public Property LeftBackChannelPeakVolume() As Short
        Get
            Return m_LeftBackPeakVolume
        End Get
        Set(ByVal value As Short)
            m_LeftBackPeakVolume = value
        End Set
    End Property

    Public Property CenterChannelRelativeVolumeAdjustmentType() As RelativeVolumeAdjustmentType
        Get
            Return m_CenterAdjustmentType
        End Get
        Set(ByVal value As RelativeVolumeAdjustmentType)
            m_CenterAdjustmentType = value
        End Set
    End Property

    Public Property CenterChannelRelativeVolumeChange() As Short
        Get
            Return m_CenterVolumeChange
        End Get
        Set(ByVal value As Short)
            m_CenterVolumeChange = value
        End Set
    End Property

    Public Property CenterChannelPeakVolume() As Short
        Get
            Return m_CenterPeakVolume
        End Get
        Set(ByVal value As Short)
            m_CenterPeakVolume = value
        End Set
    End Property

    Public Property BassChannelRelativeVolumeAdjustmentType() As RelativeVolumeAdjustmentType
        Get
            Return m_BassAdjustmentType
        End Get
        Set(ByVal value As RelativeVolumeAdjustmentType)
            m_BassAdjustmentType = value
        End Set
    End Property

    Public Property BassChannelRelativeVolumeChange() As Short
        Get
            Return m_BassVolumeChange
        End Get
        Set(ByVal value As Short)
            m_BassVolumeChange = value
        End Set
    End Property

    Public Property BassChannelPeakVolume() As Short
        Get
            Return m_BassPeakVolume
        End Get
        Set(ByVal value As Short)
            m_BassPeakVolume = value
        End Set
    End Property

#End Region

End Class
