Imports System.IO

''' <summary>
''' Reverb frame for version 2.3 tags: two 16-bit delays followed by eight single-byte settings,
''' twelve bytes in the order read below.
''' </summary>
Public Class ID3v23ReverbFrame : Inherits ID3v2Frame

#Region "Private Constant Declarations (c)"

    ''' <summary>
    ''' These constants are passed unchanged to the base constructor by both constructors, so every
    ''' instance carries the same frame ID, name, description and tag version whichever way it is
    ''' built.
    ''' </summary>
    Private Const c_FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23Reverb
    Private Const c_FrameID = "RVRB"
    Private Const c_FrameName = "Reverb"
    Private Const c_FrameDescription = "Reverberation settings"
    Private Const c_TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

#End Region

#Region "Private Member Variable Declarations (m)"

    ''' <summary>
    ''' The two delays are signed 16-bit values with a range of -32768 to 32767. Each is serialized
    ''' as two bytes, which sit at offsets 0-1 and 2-3 of the frame body.
    ''' </summary>
    Private m_ReverbLeftMS As Short
    Private m_ReverbRightMS As Short
    ''' <summary>
    ''' Each of these eight settings holds 0 to 255 and occupies exactly one byte, at offsets 4
    ''' through 11 in the declared order.
    ''' </summary>
    Private m_ReverbBouncesLeft As Byte
    Private m_ReverbBouncesRight As Byte
    Private m_FeedbackLeftToLeft As Byte
    Private m_FeedbackLeftToRight As Byte
    Private m_FeedbackRightToRight As Byte
    Private m_FeedbackRightToLeft As Byte
    Private m_PremixLeftToRight As Byte
    Private m_PremixRightToLeft As Byte

#End Region

#Region "Public Constructor(s)"

    ''' <summary>
    ''' All settings start at zero, so IsSet is False until one is assigned.
    ''' </summary>
    Public Sub New()
        ' No field is assigned here, so every setting keeps the default of zero for its numeric
        ' type until a property setter changes it.
        MyBase.New(c_FrameType, c_FrameID, c_FrameName, c_FrameDescription, c_TagVersion)
    End Sub

#End Region

#Region "Friend Constructor(s)"

    ''' <summary>
    ''' Expects at least 12 bytes. A shorter array makes one of the indexed reads throw
    ''' IndexOutOfRangeException, which is not caught here.
    ''' </summary>
    Friend Sub New(ByVal frameBytes() As Byte)
        MyBase.New(c_FrameType, c_FrameID, c_FrameName, c_FrameDescription, c_TagVersion)
        ' Bytes 0-1 hold the left delay and bytes 2-3 the right delay. Bytes 4 to 11 map one
        ' to one onto the remaining fields.
        Dim leftBytes As Byte() = SubArray(frameBytes, 0, 2)
        ' Given the big-endian layout, the first byte is the high byte. For example, the bytes 1
        ' and 244 give 1 * 256 + 244 = 500 milliseconds.
        Me.m_ReverbLeftMS = ConvertFromBigEndian16(leftBytes)
        Dim rightBytes As Byte() = SubArray(frameBytes, 2, 2)
        Me.m_ReverbRightMS = ConvertFromBigEndian16(rightBytes)
        ' Only indices 0 to 11 are read, so any bytes past the twelfth are silently ignored.
        Me.m_ReverbBouncesLeft = frameBytes(4)
        Me.m_ReverbBouncesRight = frameBytes(5)
        Me.m_FeedbackLeftToLeft = frameBytes(6)
        Me.m_FeedbackLeftToRight = frameBytes(7)
        Me.m_FeedbackRightToRight = frameBytes(8)
        Me.m_FeedbackRightToLeft = frameBytes(9)
        Me.m_PremixLeftToRight = frameBytes(10)
        Me.m_PremixRightToLeft = frameBytes(11)
    End Sub

#End Region

#Region "Public ReadOnly Property Declaration(s) (p)"

    ''' <summary>
    ''' True as soon as any delay is positive or any byte setting is nonzero; negative delays
    ''' alone leave it False.
    ''' </summary>
    Public Overrides ReadOnly Property IsSet() As Boolean
        Get
            ' The checks stop at the first field that passes. Because each check can only return
            ' True, their order never changes the result, only how many fields are examined.
            If Me.m_ReverbLeftMS > 0 Then Return True
            If Me.m_ReverbRightMS > 0 Then Return True
            If Me.m_ReverbBouncesLeft > 0 Then Return True
            If Me.m_ReverbBouncesRight > 0 Then Return True
            If Me.m_FeedbackLeftToLeft > 0 Then Return True
            If Me.m_FeedbackLeftToRight > 0 Then Return True
            If Me.m_FeedbackRightToRight > 0 Then Return True
            If Me.m_FeedbackRightToLeft > 0 Then Return True
            If Me.m_PremixLeftToRight > 0 Then Return True
            If Me.m_PremixRightToLeft > 0 Then Return True
            Return False
        End Get
    End Property

#End Region

#Region "Friend Function Declaration(s) (f)"

    ''' <summary>
    ''' Fields are written in the same order the byte constructor reads them. The delays pass
    ''' through wordToTwoBytes first, big-endian, rather than going to BinaryWriter as Short values.
    ''' </summary>
    Friend Overrides Function GetFrameBytes() As Byte()
        ' Each call builds a new stream from the current field values, so the returned array
        ' reflects any setter changes made since construction.
        Dim stream As System.IO.MemoryStream = New IO.MemoryStream()
        Dim writer As System.IO.BinaryWriter = New IO.BinaryWriter(stream)
        With writer
            ' Writing a Byte array through BinaryWriter adds no length prefix, so the delay
            ' occupies only its own bytes. This keeps the offsets aligned with the indexed reads
            ' in the byte constructor.
            .Write(wordToTwoBytes(Me.m_ReverbLeftMS))
            .Write(wordToTwoBytes(Me.m_ReverbRightMS))
            ' Write(Byte) emits exactly one byte, so these eight calls land at offsets 4 to 11,
            ' matching frameBytes(4) to frameBytes(11).
            .Write(Me.m_ReverbBouncesLeft)
            .Write(Me.m_ReverbBouncesRight)
            .Write(Me.m_FeedbackLeftToLeft)
            .Write(Me.m_FeedbackLeftToRight)
            .Write(Me.m_FeedbackRightToRight)
            .Write(Me.m_FeedbackRightToLeft)
            .Write(Me.m_PremixLeftToRight)
            .Write(Me.m_PremixRightToLeft)
        End With
        ' ToArray copies only the bytes actually written, not the stream's spare capacity. A round
        ' trip through the byte constructor therefore sees the same twelve-byte layout.
        Return stream.ToArray()
    End Function

#End Region

#Region "Public Function Declarations (f)"

    Public Overrides Function ToString() As String
        ' Values are printed as raw numbers in field order. A delay whose high bit is set appears
        ' as a negative number because the fields are Short.
        Return String.Format("Reverb Left (MS): {0}; Reverb Right (MS): {1}; Reverb Bounces Left: {2}; Reverb Bounces Right: {3}; Reverb Feedback Left To Left: {4}; Reverb Feedback Left To Right: {5}; Reverb Feedback Right To Right: {6}; Reverb Feedback Right To Left: {7}; Premix Left To Right: {8}; Premix Right To Left: {9}", Me.m_ReverbLeftMS, Me.m_ReverbRightMS, Me.m_ReverbBouncesLeft, Me.m_ReverbBouncesRight, Me.m_FeedbackLeftToLeft, Me.m_FeedbackLeftToRight, Me.m_FeedbackRightToRight, Me.m_FeedbackRightToLeft, Me.m_PremixLeftToRight, Me.m_PremixRightToLeft)
    End Function

#End Region

#Region "Public Property Declarations (p)"

    ''' <summary>
    ''' The setter stores any Short without checking it. A negative delay is kept and written out,
    ''' but on its own it leaves IsSet False.
    ''' </summary>
    Public Property ReverbLeftMS() As Short
        Get
            Return Me.m_ReverbLeftMS
        End Get
        Set(ByVal value As Short)
            Me.m_ReverbLeftMS = value
        End Set
    End Property

    Public Property ReverbRightMS() As Short
        Get
            Return Me.m_ReverbRightMS
        End Get
        Set(ByVal value As Short)
            Me.m_ReverbRightMS = value
        End Set
    End Property

    ''' <summary>
    ''' Setters take any byte from 0 to 255 with no validation. Assigning any nonzero value makes
    ''' IsSet True, and resetting all of them to zero makes it False again, provided neither delay
    ''' is positive.
    ''' </summary>
    Public Property ReverbBouncesLeft() As Byte
        Get
            Return Me.m_ReverbBouncesLeft
        End Get
        Set(ByVal value As Byte)
            Me.m_ReverbBouncesLeft = value
        End Set
    End Property

    Public Property ReverbBouncesRight() As Byte
        Get
            Return Me.m_ReverbBouncesRight
        End Get
        Set(ByVal value As Byte)
            Me.m_ReverbBouncesRight = value
        End Set
    End Property

    Public Property ReverbFeedbackLeftToLeft() As Byte
        Get
            Return Me.m_FeedbackLeftToLeft
        End Get
        Set(ByVal value As Byte)
            Me.m_FeedbackLeftToLeft = value
        End Set
    End Property

    Public Property ReverbFeedbackLeftToRight() As Byte
        Get
            Return Me.m_FeedbackLeftToRight
        End Get
        Set(ByVal value As Byte)
            Me.m_FeedbackLeftToRight = value
        End Set
    End Property

    Public Property ReverbFeedbackRightToRight() As Byte
        Get
            Return Me.m_FeedbackRightToRight
        End Get
        Set(ByVal value As Byte)
            Me.m_FeedbackRightToRight = value
        End Set
    End Property

    Public Property ReverbFeedbackRightToLeft() As Byte
        Get
            Return Me.m_FeedbackRightToLeft
        End Get
        Set(ByVal value As Byte)
            Me.m_FeedbackRightToLeft = value
        End Set
    End Property

    Public Property PremixLeftToRight() As Byte
        Get
            Return Me.m_PremixLeftToRight
        End Get
        Set(ByVal value As Byte)
            Me.m_PremixLeftToRight = value
        End Set
    End Property

    Public Property PremixRightToLeft() As Byte
        Get
            Return Me.m_PremixRightToLeft
        End Get
        Set(ByVal value As Byte)
            Me.m_PremixRightToLeft = value
        End Set
    End Property

#End Region

End Class
