Imports System.IO

''' <summary>
''' Unique file identifier: an ISO-8859-1 owner identifier ending in c_byteNull, followed by an
''' identifier of at most 64 bytes.
''' </summary>
Public MustInherit Class ID3v2UniqueFileIDFrame
    Inherits ID3v2Frame

    Private Const FRAME_NAME As String = "Unique File ID"
    Private Const FRAME_DESC As String = "Unique file identifier"
    ''' <summary>
    ''' Only the Identifier setter checks this limit, and the bytes constructor goes through that
    ''' setter.
    ''' </summary>
    Private Const MAX_IDENTIFIER_BYTES As Integer = 64

    ''' <summary>
    ''' With these empty defaults a new frame reports IsSet as False and serializes to the single
    ''' byte {0}.
    ''' </summary>
    Private m_ownerIdentifier As String = String.Empty
    Private m_identifier As Byte() = New Byte() {}

    ''' <summary>
    ''' An identifier over 64 bytes is recorded and not kept; data without a terminator is recorded
    ''' as invalid frame data.
    ''' </summary>
    Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal frameBytes As Byte())
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion)
        ' Only the first zero byte splits the data, so zero bytes later in the identifier are
        ' kept; for example "ab",0,1,0 gives owner "ab" and identifier {1,0}.
        Dim indexOfNull As Integer = Array.IndexOf(frameBytes, c_byteNull)
        If indexOfNull < 0 Then
            Exceptions.Add(New ID3v2InvalidFrameDataException(Me))
            ' Returning here leaves the owner empty, so the frame counts as not set.
            Return
        End If
        ' The owner is made from the bytes before the terminator, and the terminator itself is
        ' left out.
        m_ownerIdentifier = New String(getISO88591Encoding().GetChars(frameBytes, 0, indexOfNull))
        Try
            ' If the terminator is the last byte, the identifier is empty; one longer than 64
            ' bytes is recorded, and the owner is kept.
            Me.Identifier = SubArray(frameBytes, indexOfNull + 1)
        Catch ex As ID3v2UniqueFileIDTooLongException
            Exceptions.Add(ex)
        End Try
    End Sub

    Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions)
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion)
    End Sub

    Public Property OwnerIdentifier() As String
        Get
            Return m_ownerIdentifier
        End Get
        Set(ByVal value As String)
            m_ownerIdentifier = value
        End Set
    End Property

    ''' <summary>
    ''' More than 64 bytes throws ID3v2UniqueFileIDTooLongException and keeps the old value.
    ''' </summary>
    Public Property Identifier() As Byte()
        Get
            Return m_identifier
        End Get
        Set(ByVal value As Byte())
            If value.Length > MAX_IDENTIFIER_BYTES Then
                Throw New ID3v2UniqueFileIDTooLongException(Me)
            End If
            m_identifier = value
        End Set
    End Property

    Public Overrides ReadOnly Property IsSet() As Boolean
        Get
            ' Only the owner decides whether the frame is set; an identifier with an empty owner
            ' does not count.
            Return m_ownerIdentifier <> String.Empty
        End Get
    End Property

    Friend Overrides Function GetFrameBytes() As Byte()
        ' The bytes are written in the order the bytes constructor reads them: owner, one zero
        ' byte, then the identifier.
        Dim bytes As New MemoryStream
        With New BinaryWriter(bytes)
            .Write(getISO88591Encoding().GetBytes(m_ownerIdentifier))
            .Write(c_byteNull)
            .Write(m_identifier)
        End With
        Return bytes.ToArray
    End Function

    Public Overrides Function ToString() As String
        ' Only the identifier's length is shown, not its bytes.
        Return String.Format("Owner Identifier: {0}; Length of Identifier: {1}", m_ownerIdentifier.AsDisplayString(), m_identifier.Length)
    End Function

End Class
