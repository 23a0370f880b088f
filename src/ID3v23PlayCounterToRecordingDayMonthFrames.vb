' Defines ID3v2.3 frame classes for play counts, playlist delay, popularity ratings, private owner
' data, publisher and recording-date text, plus frames kept undecoded. A frame read from a tag
' goes through its class's Friend byte-array constructor, which records expected parse problems in
' the inherited Exceptions list. Public constructors build frames from values instead.
' GetFrameBytes writes a frame's fields back in the order its parser reads them, and IsSet reports
' whether enough fields are filled. The popularimeter extends the play counter and reuses its
' Counter property and counter serialisation.
Imports System.IO


Public Class ID3v23PlayCounterFrame
    Inherits ID3v2Frame

    Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23PlayCounter
    Const FrameID As String = "PCNT"
    Const FrameName As String = "Play Counter"
    Const FrameDescription As String = "Play counter"
    Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23


    ''' <summary>
    ''' Holds Nothing until a count is given. IsSet and ToString treat Nothing as having no count,
    ''' and GetFrameBytes needs a value.
    ''' </summary>
    Private mintCounter? As Integer

    Public Sub New(ByVal counter As Integer)

        MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion)

        mintCounter = counter

    End Sub

    Friend Sub New(ByVal FrameData As Byte())

        MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion)

        Try
            mintCounter = ConvertFromBigEndian32(FrameData)

        Catch ex As ArgumentException

            ' Only an ArgumentException from ConvertFromBigEndian32 is recorded, reported as
            ' FrameData.Length bytes against an expected 4. Any other exception leaves the
            ' constructor.
            Exceptions.Add(New ID3v2InvalidFieldDataLengthException(Me, "Counter", FrameData.Length, 4))

        End Try

    End Sub

    Friend Sub New()

        MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion)

    End Sub

    ''' <summary>
    ''' Lets a subclass such as the popularimeter give its own type, ID, name and description while
    ''' inheriting the counter storage, IsSet and counter serialisation. It does not parse any
    ''' bytes.
    ''' </summary>
    Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal frameName As String, ByVal frameDescription As String, ByVal tagVersion As ID3v2TagVersions)

        MyBase.New(frameType, frameID, frameName, frameDescription, tagVersion)

    End Sub

    Public Property Counter() As Integer?

        Get
            Return mintCounter
        End Get

        Set(ByVal value As Integer?)
            mintCounter = value
        End Set

    End Property


    Public Overrides Function ToString() As String

        Return String.Format("Play Counter: {0}", mintCounter.AsDisplayString())

    End Function

    ''' <summary>
    ''' Any stored count makes the frame set, including zero.
    ''' </summary>
    Public Overrides ReadOnly Property IsSet() As Boolean

        Get
            Return mintCounter.HasValue
        End Get

    End Property

    ''' <summary>
    ''' mintCounter.Value throws InvalidOperationException when no count is set. Callers must check
    ''' IsSet or Counter.HasValue first, as the popularimeter does before calling this method.
    ''' </summary>
    Friend Overrides Function GetFrameBytes() As Byte()
        Dim counterBytes As Byte() = dwordToFourBytes(mintCounter.Value)

        counterBytes = dwordToFourBytes(counterBytes, 4)

        Return counterBytes
    End Function

End Class


Public Class ID3v23PlaylistDelayMillisecondsFrame
    Inherits ID3v2PlaylistDelayMillisecondsFrame

    Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23PlayListDelayMilliseconds
    Const FrameID As String = "TDLY"
    Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

    ''' <summary>
    ''' The base reads the frame as text; the text is then turned into a number below.
    ''' </summary>
    Friend Sub New(ByVal FrameData As Byte())

        MyBase.New(FrameType, FrameID, TagVersion, FrameData)

        ' This stays 0 when the text cannot be parsed, and that 0 is still passed to
        ' PlaylistDelayMilliseconds below after the format error has been recorded.
        Dim delayMilliseconds As Long

        Try
            ' Long.Parse throws FormatException for non-numeric text and OverflowException for
            ' values outside the Long range. Both record the same format exception, which carries
            ' the original text.
            delayMilliseconds = Long.Parse(Me.Text)

        Catch ex As FormatException

            Exceptions.Add(New ID3v2PlaylistDelayMillisecondsFormatException(Me, Me.Text))

        Catch ex As OverflowException

            Exceptions.Add(New ID3v2PlaylistDelayMillisecondsFormatException(Me, Me.Text))

        End Try

        ' The setter can reject a value with its own format exception; that exception is recorded
        ' here instead of leaving the constructor.
        Try

            Me.PlaylistDelayMilliseconds = delayMilliseconds

        Catch ex As ID3v2PlaylistDelayMillisecondsFormatException

            Exceptions.Add(ex)

        End Try


    End Sub

    Public Sub New()

        ' A frame built without arguments starts with a delay of 0 milliseconds.
        MyBase.New(FrameType, FrameID, TagVersion, 0L)

    End Sub

    Public Sub New(ByVal playlistDelayMilliseconds As Long)

        MyBase.New(FrameType, FrameID, TagVersion, playlistDelayMilliseconds)

    End Sub
End Class


''' <summary>
''' Stores an e-mail address and a one-byte rating. An optional play count is kept in the inherited
''' Counter property. The class has its own parser and GetFrameBytes for this layout.
''' </summary>
Public Class ID3v23PopularimeterFrame
    Inherits ID3v23PlayCounterFrame

    Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23Popularimeter
    Const FrameID As String = "POPM"
    Const FrameName As String = "Popularimeter"
    Const FrameDescription As String = "Popularimeter"
    Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

    ''' <summary>
    ''' Holds Nothing until parsed or set; both IsSet and GetFrameBytes need a value here.
    ''' </summary>
    Private mbytRating As Byte?
    Private mstrEMail As String


    ''' <summary>
    ''' Example: "a@b" 00 FF 00 00 00 05 puts the null at 3, the rating 255 at 4, and the
    ''' counter bytes from 5. The counter is optional: "a@b" 00 FF has none. If no null is found,
    ''' IndexOf returns -1 and GetChars throws. Every failure becomes a single
    ''' ID3v2InvalidFrameDataException.
    ''' </summary>
    Friend Sub New(ByVal FrameData As Byte())

        ' Calls the play counter's protected constructor, so the counter starts unset and the play
        ' counter's byte parser never sees these bytes.
        MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion)

        Try

            Dim indexOfFirstNull As Integer = Array.IndexOf(FrameData, c_byteNull)
            Dim eMail As String = New String(getISO88591Encoding().GetChars(FrameData, 0, indexOfFirstNull))
            Dim ratingValue As Byte = FrameData(indexOfFirstNull + 1)
            Dim counterBytes As Byte() = SubArray(FrameData, indexOfFirstNull + 2)
            ' An empty remainder after the rating leaves counterValue as Nothing, so Counter stays
            ' unset instead of reading as zero.
            Dim counterValue As Integer? = Nothing
            If counterBytes.Length > 0 Then counterValue = ConvertFromBigEndian32(counterBytes)

            With Me

                .EMailAddress = eMail
                .Rating = ratingValue
                .Counter = counterValue

            End With

        Catch ex As Exception

            Exceptions.Add(New ID3v2InvalidFrameDataException(Me))

        End Try


    End Sub

    Public Sub New()

        MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion)

    End Sub

    Public Sub New(ByVal rating As Byte, ByVal counter As Integer, ByVal eMailAddress As String)

        MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion)

        mbytRating = rating
        ' The count goes through the inherited Counter property because the play counter keeps its
        ' field private.
        Me.Counter = counter
        mstrEMail = eMailAddress

    End Sub

    Public Property Rating() As Byte?
        Get
            Return mbytRating
        End Get

        Set(ByVal value As Byte?)
            mbytRating = value
        End Set
    End Property

    Public Property EMailAddress() As String
        Get
            Return mstrEMail
        End Get

        Set(ByVal value As String)
            mstrEMail = value
        End Set
    End Property

    Public Overrides Function ToString() As String

        Return String.Format("Rating: {0}; E-Mail: {1}; Counter: {2}", mbytRating.AsDisplayString(), mstrEMail.AsDisplayString(), Me.Counter.AsDisplayString())

    End Function

    ''' <summary>
    ''' Set when rating and a non-empty e-mail are present; the counter is optional. In Visual
    ''' Basic a Nothing string compares equal to String.Empty, so a missing e-mail counts as
    ''' empty. And evaluates both operands.
    ''' </summary>
    Public Overrides ReadOnly Property IsSet() As Boolean

        Get
            Return mbytRating.HasValue And (mstrEMail <> String.Empty)
        End Get

    End Property

    ''' <summary>
    ''' Written in the order the parsing constructor reads. Rating must have a value, because
    ''' .Value throws otherwise; a counter with no value is left out.
    ''' </summary>
    Friend Overrides Function GetFrameBytes() As Byte()

        Dim bytes As New MemoryStream
        With New BinaryWriter(bytes)

            Dim emailBytes As Byte() = getISO88591Encoding().GetBytes(mstrEMail)
            ' MyBase.GetFrameBytes is the play counter's serialisation of the same count. It is
            ' called only when a count exists, because that method reads Value.
            Dim counterBytes As Byte() = If(Me.Counter.HasValue, MyBase.GetFrameBytes, New Byte() {})
            .Write(emailBytes)
            .Write(c_byteNull)
            .Write(mbytRating.Value)
            .Write(counterBytes)

        End With

        Return bytes.ToArray

    End Function

End Class


''' <summary>
''' Kept as raw bytes in the undecoded-frame base; only the type and ID are supplied.
''' </summary>
Public Class ID3v23PositionSychronizationFrame
    Inherits ID3v23UnableToDecodeYetFrame

    Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23PositionSychronization
    Const FrameID As String = "POSS"
    Const FrameName As String = "Position Sync"
    Const FrameDescription As String = "Position synchronisation frame"

    Friend Sub New(ByVal FrameData As Byte())

        MyBase.New(FrameType, FrameID, FrameData)

    End Sub
End Class


''' <summary>
''' Holds an owner identifier and opaque data. The layout is an ISO-8859-1 identifier, one null
''' byte, and then the data up to the end of the frame.
''' </summary>
Public Class ID3v23PrivateFrame
    Inherits ID3v2Frame

    Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23Private
    Const FrameID As String = "PRIV"
    Const FrameName As String = "Private"
    Const FrameDescription As String = "Private binary data"
    Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

    Private mstrOwnerIdentifier As String
    Private mbytPrivateData() As Byte


    Friend Sub New(ByVal FrameData As Byte())

        MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion)

        Try

            ' The first null anywhere in the frame ends the identifier, so the data after it may
            ' contain nulls. Example: "ab" 00 01 02 gives the identifier "ab" and the data 01 02.
            Dim indexOfFirstNull As Integer = Array.IndexOf(FrameData, c_byteNull)

            mstrOwnerIdentifier = New String(getISO88591Encoding().GetChars(FrameData, 0, indexOfFirstNull))

            mbytPrivateData = SubArray(FrameData, indexOfFirstNull + 1)

        Catch ex As Exception

            ' Every failure records a single invalid-data exception, and fields not yet assigned
            ' stay Nothing.
            Exceptions.Add(New ID3v2InvalidFrameDataException(Me))

        End Try

    End Sub

    Public Sub New()

        MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion)

    End Sub

    Public Sub New(ByVal ownerIdentifier As String, ByVal privateData As Byte())

        MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion)

        mstrOwnerIdentifier = ownerIdentifier
        ' Arrays are reference types, so the frame holds the caller's own array, and later changes
        ' to that array change the frame's data.
        mbytPrivateData = privateData

    End Sub

    Public Property OwnerIdentifier() As String

        Get
            Return mstrOwnerIdentifier
        End Get

        Set(ByVal value As String)
            mstrOwnerIdentifier = value
        End Set
    End Property

    Public Property PrivateData() As Byte()

        Get
            Return mbytPrivateData
        End Get

        Set(ByVal value As Byte())
            mbytPrivateData = value
        End Set
    End Property

    ''' <summary>
    ''' Mirrors the parser: the identifier bytes, one null, then the data. Parsing the result again
    ''' returns the same identifier as long as the identifier has no null in it.
    ''' </summary>
    Friend Overrides Function GetFrameBytes() As Byte()

        Dim bytes As New MemoryStream
        With New BinaryWriter(bytes)

            Dim identifierBytes As Byte() = getISO88591Encoding().GetBytes(mstrOwnerIdentifier)

            .Write(identifierBytes)
            .Write(c_byteNull)
            .Write(mbytPrivateData)

        End With

        Return bytes.ToArray
    End Function

    Public Overrides ReadOnly Property IsSet() As Boolean
        Get
            ' AndAlso stops before reading Length when the data is Nothing. An empty or missing
            ' identifier, or zero data bytes, leaves the frame unset.
            Return (mstrOwnerIdentifier <> String.Empty AndAlso mbytPrivateData IsNot Nothing AndAlso mbytPrivateData.Length > 0)
        End Get
    End Property

    Public Overrides Function ToString() As String

        ' Stays Nothing when there is no data, so String.Format shows the length as blank instead
        ' of 0.
        Dim length As Nullable(Of Integer) = Nothing

        If Not mbytPrivateData Is Nothing Then

            length = mbytPrivateData.Length

        End If

        Return String.Format("Owner Identifier: {0}; Length of Private Data: {1}", mstrOwnerIdentifier.AsDisplayString(), length)

    End Function

End Class


Public Class ID3v23PublisherFrame
    Inherits ID3v2PublisherFrame

    Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23Publisher
    Const FrameID As String = "TPUB"
    Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

    Friend Sub New(ByVal FrameData As Byte())

        MyBase.New(FrameType, FrameID, TagVersion, FrameData)

    End Sub

    Public Sub New(ByVal textEncodingType As TextEncodingTypes)

        MyBase.New(FrameType, FrameID, TagVersion, textEncodingType)

    End Sub

    Public Sub New(ByVal publisher As String)

        MyBase.New(FrameType, FrameID, TagVersion, publisher)

    End Sub
End Class


Public Class ID3v23PublisherWebAddressFrame
    Inherits ID3v2PublisherWebAddressFrame

    Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23PublisherWebAddress
    Const FrameID As String = "WPUB"
    Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

    Friend Sub New(ByVal FrameData As Byte())

        MyBase.New(FrameType, FrameID, TagVersion, FrameData)

    End Sub

    Public Sub New()

        MyBase.New(FrameType, FrameID, TagVersion)

    End Sub

    Public Sub New(ByVal webAddress As String)

        MyBase.New(FrameType, FrameID, TagVersion, webAddress)

    End Sub
End Class


Public Class ID3v23RecommendedBufferSizeFrame
    Inherits ID3v23UnableToDecodeYetFrame

    Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23RecommendedBufferSize
    Const FrameID As String = "RBUF"
    Const FrameName As String = "Buffer Size"
    Const FrameDescription As String = "Recommended buffer size"
    Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

    Friend Sub New(ByVal FrameData As Byte())

        MyBase.New(FrameType, FrameID, FrameData)

    End Sub
End Class

Public Class ID3v23RecordingDatesFrame
    Inherits ID3v2RecordingDatesFrame

    Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23RecordingDates
    Const FrameID As String = "TRDA"
    Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

    Friend Sub New(ByVal FrameData As Byte())

        MyBase.New(FrameType, FrameID, TagVersion, FrameData)

    End Sub

    Public Sub New()

        ' The parameterless constructor fixes ISO-8859-1 as the text encoding.
        MyBase.New(FrameType, FrameID, TagVersion, TextEncodingTypes.ISO88591)

    End Sub

    Public Sub New(ByVal recordingDates As String)

        MyBase.New(FrameType, FrameID, TagVersion, recordingDates)

    End Sub

End Class


Public Class ID3v23RecordingDayMonthFrame
    Inherits ID3v2RecordingDayMonthFrame


    Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23RecordingDayMonth
    Const FrameID As String = "TDAT"
    Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

    Friend Sub New(ByVal FrameData As Byte())

        MyBase.New(FrameType, FrameID, TagVersion, FrameData)

    End Sub

    Public Sub New()

        MyBase.New(FrameType, FrameID, TagVersion)

    End Sub

    ''' <summary>
    ''' Month comes before day in the arguments, and each is passed to the base as a Byte.
    ''' </summary>
    Public Sub New(ByVal month As Byte, ByVal day As Byte)

        MyBase.New(FrameType, FrameID, TagVersion, month, day)

    End Sub
End Class
