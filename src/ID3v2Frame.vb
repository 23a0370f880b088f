' Defines the base of every ID3v2 frame, a shared base for frames that hold one encoded text, and
' a set of ID3v2.3 frame classes. ID3v2Frame records a frame's type, four-character ID, display
' name, description and tag version when it is built, and works out the version-independent
' category once from the type. Every frame also gets its own flags object and its own list of
' decoding problems. ID3v2TextEncodingFrame reads a leading encoding byte followed by the text and
' writes the same layout back. Most ID3v2.3 classes only pass their fixed type, ID and version to
' a shared base, while the encrypted or compressed frame keeps its raw bytes unchanged.
Imports System
Imports System.IO
Imports System.Text

#Region "ID3v2Frame"

''' <summary>
''' Root of all frame classes. Subclasses must supply ToString, IsSet and GetFrameBytes; everything
''' else is fixed when the frame is built and cannot be changed afterwards, apart from the flags and
''' the exception list.
''' </summary>
Public MustInherit Class ID3v2Frame

    Inherits MetaData

#Region "Constructor"

    ''' <summary>
    ''' Protected, so it can only be called through a subclass constructor, and each shown subclass
    ''' passes its own constants. The name and description are stored exactly as given and never
    ''' checked against the frame ID.
    ''' </summary>
    Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal frameName As String, ByVal frameDescription As String, ByVal tagVersion As ID3v2TagVersions)
        MyBase.New()


        m_FrameType = frameType


        ' The category is worked out once here and stored, so CommonFrameType always matches the
        ' type given at construction. A type that matches no Case leaves the Select without a
        ' Return, and the function then gives the default value of CommonID3v2FrameTypes.
        m_CommonFrameType = ID3v2Frame.GetCommonID3v2FrameType(frameType)


        m_FrameID = frameID


        m_FrameName = frameName


        m_FrameDescription = frameDescription


        m_TagVersion = tagVersion


    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Each concrete frame decides its own text. The shown text frames build it from FrameName,
    ''' while the encrypted frame builds it from FrameType.
    ''' </summary>
    Public MustOverride Overrides Function ToString() As String


    ''' <summary>
    ''' Maps the v2.3 and v2.2 variants of a frame to one version-independent category, so
    ''' callers can compare frames across tag versions. Types listed together at the end have no
    ''' shared category and return NotApplicable.
    ''' </summary>
    Public Shared Function GetCommonID3v2FrameType(ByVal frameType As ID3v2FrameTypes) As CommonID3v2FrameTypes


        ' Each Case pairs the v2.3 and v2.2 members of the same frame kind. For example, both
        ' ID3v23Title and ID3v22Title (the "TT2" frame) give Title, so a caller can find a title
        ' without knowing the tag version. When a new frame type is added, it needs a Case here or
        ' it falls through to the default.
        Select Case frameType


            Case ID3v2FrameTypes.ID3v23Artist, ID3v2FrameTypes.ID3v22Artist


                Return CommonID3v2FrameTypes.Artist

            Case ID3v2FrameTypes.ID3v23Album, ID3v2FrameTypes.ID3v22Album


                Return CommonID3v2FrameTypes.Album

            Case ID3v2FrameTypes.ID3v23Year, ID3v2FrameTypes.ID3v22Year


                Return CommonID3v2FrameTypes.Year

            Case ID3v2FrameTypes.ID3v23Genre, ID3v2FrameTypes.ID3v22Genre


                Return CommonID3v2FrameTypes.Genre

            Case ID3v2FrameTypes.ID3v23AudioEncryption, ID3v2FrameTypes.ID3v22AudioEncryption


                Return CommonID3v2FrameTypes.AudioEncryption

            Case ID3v2FrameTypes.ID3v23Picture, ID3v2FrameTypes.ID3v22Picture


                Return CommonID3v2FrameTypes.Picture

            Case ID3v2FrameTypes.ID3v23Comments, ID3v2FrameTypes.ID3v22Comments


                Return CommonID3v2FrameTypes.Comments

            Case ID3v2FrameTypes.ID3v23Equalization, ID3v2FrameTypes.ID3v22Equalization


                Return CommonID3v2FrameTypes.Equalization

            Case ID3v2FrameTypes.ID3v23EventTimingCodes, ID3v2FrameTypes.ID3v22EventTimingCodes


                Return CommonID3v2FrameTypes.EventTimingCodes

            Case ID3v2FrameTypes.ID3v23GeneralEncapsulatedObject, ID3v2FrameTypes.ID3v22GeneralEncapsulatedObject


                Return CommonID3v2FrameTypes.GeneralEncapsulatedObject

            Case ID3v2FrameTypes.ID3v23InvolvedPeopleList, ID3v2FrameTypes.ID3v22InvolvedPeopleList


                Return CommonID3v2FrameTypes.InvolvedPeopleList

            Case ID3v2FrameTypes.ID3v23LinkedInformation, ID3v2FrameTypes.ID3v22LinkedInformation


                Return CommonID3v2FrameTypes.LinkedInformation

            Case ID3v2FrameTypes.ID3v23CompactDiscIdentifier, ID3v2FrameTypes.ID3v22CompactDiscIdentifier


                Return CommonID3v2FrameTypes.CompactDiscIdentifier

            Case ID3v2FrameTypes.ID3v23MPEGLocationLookupTable, ID3v2FrameTypes.ID3v22MPEGLocationLookupTable


                Return CommonID3v2FrameTypes.MPEGLocationLookupTable

            Case ID3v2FrameTypes.ID3v23PlayCounter, ID3v2FrameTypes.ID3v22PlayCounter


                Return CommonID3v2FrameTypes.PlayCounter

            Case ID3v2FrameTypes.ID3v23Popularimeter, ID3v2FrameTypes.ID3v22Popularimeter


                Return CommonID3v2FrameTypes.Popularimeter

            Case ID3v2FrameTypes.ID3v23RecommendedBufferSize, ID3v2FrameTypes.ID3v22RecommendedBufferSize


                Return CommonID3v2FrameTypes.RecommendedBufferSize

            Case ID3v2FrameTypes.ID3v23RelativeVolumeAdjustment, ID3v2FrameTypes.ID3v22RelativeVolumeAdjustment


                Return CommonID3v2FrameTypes.RelativeVolumeAdjustment

            Case ID3v2FrameTypes.ID3v23Reverb, ID3v2FrameTypes.ID3v22Reverb


                Return CommonID3v2FrameTypes.Reverb

            Case ID3v2FrameTypes.ID3v23SynchronizedLyrics, ID3v2FrameTypes.ID3v22SynchronizedLyrics


                Return CommonID3v2FrameTypes.SynchronizedLyrics

            Case ID3v2FrameTypes.ID3v23SynchronizedTempoCodes, ID3v2FrameTypes.ID3v22SynchronizedTempoCodes


                Return CommonID3v2FrameTypes.SynchronizedTempoCodes

            Case ID3v2FrameTypes.ID3v23BeatsPerMinute, ID3v2FrameTypes.ID3v22BeatsPerMinute


                Return CommonID3v2FrameTypes.BeatsPerMinute

            Case ID3v2FrameTypes.ID3v23Composers, ID3v2FrameTypes.ID3v22Composers


                Return CommonID3v2FrameTypes.Composers

            Case ID3v2FrameTypes.ID3v23CopyrightMessage, ID3v2FrameTypes.ID3v22CopyrightMessage


                Return CommonID3v2FrameTypes.CopyrightMessage

            Case ID3v2FrameTypes.ID3v23RecordingDayMonth, ID3v2FrameTypes.ID3v22RecordingDayMonth


                Return CommonID3v2FrameTypes.RecordingDayMonth

            Case ID3v2FrameTypes.ID3v23PlayListDelayMilliseconds, ID3v2FrameTypes.ID3v22PlayListDelayMilliseconds


                Return CommonID3v2FrameTypes.PlayListDelayMilliseconds

            Case ID3v2FrameTypes.ID3v23EncodedBy, ID3v2FrameTypes.ID3v22EncodedBy


                Return CommonID3v2FrameTypes.EncodedBy

            Case ID3v2FrameTypes.ID3v23Lyricist, ID3v2FrameTypes.ID3v22Lyricist


                Return CommonID3v2FrameTypes.Lyricist

            Case ID3v2FrameTypes.ID3v23FileType, ID3v2FrameTypes.ID3v22FileType


                Return CommonID3v2FrameTypes.FileType

            Case ID3v2FrameTypes.ID3v23DurationHoursMinutes, ID3v2FrameTypes.ID3v22DurationHoursMinutes


                Return CommonID3v2FrameTypes.DurationHoursMinutes

            Case ID3v2FrameTypes.ID3v23ContentGroupDescription, ID3v2FrameTypes.ID3v22ContentGroupDescription


                Return CommonID3v2FrameTypes.ContentGroupDescription

            Case ID3v2FrameTypes.ID3v23Title, ID3v2FrameTypes.ID3v22Title


                Return CommonID3v2FrameTypes.Title

            Case ID3v2FrameTypes.ID3v23Subtitle, ID3v2FrameTypes.ID3v22Subtitle


                Return CommonID3v2FrameTypes.Subtitle

            Case ID3v2FrameTypes.ID3v23InitialKey, ID3v2FrameTypes.ID3v22InitialKey


                Return CommonID3v2FrameTypes.InitialKey

            Case ID3v2FrameTypes.ID3v23Languages, ID3v2FrameTypes.ID3v22Languages


                Return CommonID3v2FrameTypes.Languages

            Case ID3v2FrameTypes.ID3v23DurationMilliseconds, ID3v2FrameTypes.ID3v22DurationMilliseconds


                Return CommonID3v2FrameTypes.DurationMilliseconds

            Case ID3v2FrameTypes.ID3v23MediaType, ID3v2FrameTypes.ID3v22MediaType


                Return CommonID3v2FrameTypes.MediaType

            Case ID3v2FrameTypes.ID3v23OriginalAlbum, ID3v2FrameTypes.ID3v22OriginalAlbum


                Return CommonID3v2FrameTypes.OriginalAlbum

            Case ID3v2FrameTypes.ID3v23OriginalFileName, ID3v2FrameTypes.ID3v22OriginalFileName


                Return CommonID3v2FrameTypes.OriginalFileName

            Case ID3v2FrameTypes.ID3v23OriginalLyricist, ID3v2FrameTypes.ID3v22OriginalLyricist


                Return CommonID3v2FrameTypes.OriginalLyricist

            Case ID3v2FrameTypes.ID3v23OriginalArtist, ID3v2FrameTypes.ID3v22OriginalArtist


                Return CommonID3v2FrameTypes.OriginalArtist

            Case ID3v2FrameTypes.ID3v23OriginalYear, ID3v2FrameTypes.ID3v22OriginalYear


                Return CommonID3v2FrameTypes.OriginalYear

            Case ID3v2FrameTypes.ID3v23Band, ID3v2FrameTypes.ID3v22Band


                Return CommonID3v2FrameTypes.Band

            Case ID3v2FrameTypes.ID3v23Conductor, ID3v2FrameTypes.ID3v22Conductor


                Return CommonID3v2FrameTypes.Conductor

            Case ID3v2FrameTypes.ID3v23InterpretedBy, ID3v2FrameTypes.ID3v22InterpretedBy


                Return CommonID3v2FrameTypes.InterpretedBy

            Case ID3v2FrameTypes.ID3v23PartOfSet, ID3v2FrameTypes.ID3v22PartOfSet


                Return CommonID3v2FrameTypes.PartOfSet

            Case ID3v2FrameTypes.ID3v23Publisher, ID3v2FrameTypes.ID3v22Publisher


                Return CommonID3v2FrameTypes.Publisher

            Case ID3v2FrameTypes.ID3v23TrackNum, ID3v2FrameTypes.ID3v22TrackNum


                Return CommonID3v2FrameTypes.TrackNum

            Case ID3v2FrameTypes.ID3v23RecordingDates, ID3v2FrameTypes.ID3v22RecordingDates


                Return CommonID3v2FrameTypes.RecordingDates

            Case ID3v2FrameTypes.ID3v23SizeBytes, ID3v2FrameTypes.ID3v22SizeBytes


                Return CommonID3v2FrameTypes.SizeBytes

            Case ID3v2FrameTypes.ID3v23InternationalStandardRecordingCode, ID3v2FrameTypes.ID3v22InternationalStandardRecordingCode


                Return CommonID3v2FrameTypes.InternationalStandardRecordingCode

            Case ID3v2FrameTypes.ID3v23EncoderSettings, ID3v2FrameTypes.ID3v22EncoderSettings


                Return CommonID3v2FrameTypes.EncoderSettings

            Case ID3v2FrameTypes.ID3v23UserDefinedText, ID3v2FrameTypes.ID3v22UserDefinedText


                Return CommonID3v2FrameTypes.UserDefinedText

            Case ID3v2FrameTypes.ID3v23UniqueFileID, ID3v2FrameTypes.ID3v22UniqueFileID


                Return CommonID3v2FrameTypes.UniqueFileID

            Case ID3v2FrameTypes.ID3v23UnsyncedLyrics, ID3v2FrameTypes.ID3v22UnsyncedLyrics


                Return CommonID3v2FrameTypes.UnsyncedLyrics

            Case ID3v2FrameTypes.ID3v23CommercialInformationWebAddress, ID3v2FrameTypes.ID3v22CommercialInformationWebAddress


                Return CommonID3v2FrameTypes.CommercialInformationWebAddress

            Case ID3v2FrameTypes.ID3v23CopyrightInformationWebAddress, ID3v2FrameTypes.ID3v22CopyrightInformationWebAddress


                Return CommonID3v2FrameTypes.CopyrightInformationWebAddress

            Case ID3v2FrameTypes.ID3v23OfficialAudioFileWebAddress, ID3v2FrameTypes.ID3v22OfficialAudioFileWebAddress


                Return CommonID3v2FrameTypes.OfficialAudioFileWebAddress

            Case ID3v2FrameTypes.ID3v23OfficialArtistWebAddress, ID3v2FrameTypes.ID3v22OfficialArtistWebAddress


                Return CommonID3v2FrameTypes.OfficialArtistWebAddress

            Case ID3v2FrameTypes.ID3v23OfficialAudioSourceWebAddress, ID3v2FrameTypes.ID3v22OfficialAudioSourceWebAddress


                Return CommonID3v2FrameTypes.OfficialAudioSourceWebAddress

            Case ID3v2FrameTypes.ID3v23PublisherWebAddress, ID3v2FrameTypes.ID3v22PublisherWebAddress


                Return CommonID3v2FrameTypes.PublisherWebAddress

            ' These types are grouped because they have no paired category. Most of them exist
            ' only in v2.3; the NonStandard and UserDefinedWebAddress pairs are listed here as
            ' well, even though both versions are present, so they still map to NotApplicable
            ' rather than to a shared category.
            Case ID3v2FrameTypes.ID3v22EncryptedMeta, _
                ID3v2FrameTypes.ID3v23NonStandard, _
                ID3v2FrameTypes.ID3v22NonStandard, _
                ID3v2FrameTypes.ID3v23UserDefinedWebAddress, _
                ID3v2FrameTypes.ID3v22UserDefinedWebAddress, _
                ID3v2FrameTypes.ID3v23OfficialInternetRadioStationWebAddress, _
                ID3v2FrameTypes.ID3v23TermsOfUse, _
                ID3v2FrameTypes.ID3v23PaymentWebAddress, _
                ID3v2FrameTypes.ID3v23InternetRadioStationName, _
                ID3v2FrameTypes.ID3v23InternetRadioStationOwner, _
                ID3v2FrameTypes.ID3v23FileOwner, _
                ID3v2FrameTypes.ID3v23Ownership, _
                ID3v2FrameTypes.ID3v23Private, _
                ID3v2FrameTypes.ID3v23Commercial, _
                ID3v2FrameTypes.ID3v23GroupIdentificationRegistration, _
                ID3v2FrameTypes.ID3v23PositionSychronization, _
                ID3v2FrameTypes.ID3v23EncryptionMethodRegistration
                Return CommonID3v2FrameTypes.NotApplicable

        End Select


    End Function

#End Region

#Region "Properties"

    ''' <summary>
    ''' Each subclass defines what counts as holding data. The encrypted frame, for example, reports
    ''' True as soon as it has at least one byte.
    ''' </summary>
    Public MustOverride ReadOnly Property IsSet() As Boolean


    ''' <summary>
    ''' Returns the ID passed to the base constructor. No later assignment in a subclass changes
    ''' what this property returns.
    ''' </summary>
    Public ReadOnly Property FrameID() As String
        Get
            Return m_FrameID
        End Get

    End Property

    Public ReadOnly Property FrameType() As ID3v2FrameTypes
        Get
            Return m_FrameType
        End Get

    End Property

    ''' <summary>
    ''' Cached at construction from FrameType, so reading it does not run the Select again.
    ''' </summary>
    Public ReadOnly Property CommonFrameType() As CommonID3v2FrameTypes
        Get
            Return m_CommonFrameType
        End Get

    End Property

    Public ReadOnly Property FrameName() As String
        Get
            Return m_FrameName
        End Get

    End Property

    Public ReadOnly Property FrameDescription() As String
        Get
            Return m_FrameDescription
        End Get

    End Property

    Public ReadOnly Property Version() As ID3v2TagVersions
        Get
            Return m_TagVersion
        End Get

    End Property

    ''' <summary>
    ''' Decoding problems are collected here instead of being thrown. The constructor of
    ''' ID3v2TextEncodingFrame adds to this list and carries on, so a frame can exist with partly
    ''' read data. The setter is Friend, so only library code can replace the whole list.
    ''' </summary>
    Public Property Exceptions() As ID3TagExceptionCollection
        Get
            Return m_Exceptions
        End Get
        Friend Set(ByVal value As ID3TagExceptionCollection)
            m_Exceptions = value
        End Set
    End Property

    ''' <summary>
    ''' The setter is public, so any caller can swap in other flags. The getter hands back the
    ''' stored object itself, not a copy.
    ''' </summary>
    Public Property FrameFlags() As ID3v23FrameFlags
        Get
            Return m_FrameFlags
        End Get
        Set(ByVal value As ID3v23FrameFlags)
            m_FrameFlags = value
        End Set
    End Property

#End Region

#Region "Fields"

    Private m_FrameType As ID3v2FrameTypes


    Private m_CommonFrameType As CommonID3v2FrameTypes


    Private m_FrameID As String


    Private m_FrameName As String


    Private m_FrameDescription As String


    ''' <summary>
    ''' Each frame starts with its own flags object that has no bits set. A frame built from code
    ''' rather than read from a file therefore carries neither the compressed bit nor the encrypted
    ''' bit.
    ''' </summary>
    Private m_FrameFlags As ID3v23FrameFlags = New ID3v23FrameFlags


    ''' <summary>
    ''' Field initializers run as part of this class's constructor, which completes before any
    ''' subclass constructor body runs. The list therefore already exists when a decoding
    ''' constructor calls Exceptions.Add.
    ''' </summary>
    Private m_Exceptions As ID3TagExceptionCollection = New ID3TagExceptionCollection


    Private m_TagVersion As ID3v2TagVersions


#End Region

#Region "FrameIOMethodsIFF"

    ''' <summary>
    ''' Returns the frame's content bytes. In the shown overrides, this means the encoding byte plus
    ''' the text, or the stored raw bytes; no frame ID or size is included.
    ''' </summary>
    Friend MustOverride Function GetFrameBytes() As Byte()


#End Region

End Class

#End Region
#Region "ID3v2.3Frames"

''' <summary>
''' Version 2.3 "TCOM" frame. Each constructor passes the fixed type, ID and version to the
''' composers base, together with either the bytes read, an encoding, a single composer or a
''' ComposerCollection.
''' </summary>
Public Class ID3v23ComposersFrame

    Inherits ID3v2ComposersFrame

#Region "Constructors"

    ''' <summary>
    ''' Friend, so only the library can build this frame from bytes it has read. The same applies to
    ''' every bytes constructor in this file.
    ''' </summary>
    Friend Sub New(ByVal bytes As Byte())
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, bytes)
    End Sub

    ''' <summary>
    ''' With no arguments, the frame uses ISO88591 as its text encoding.
    ''' </summary>
    Public Sub New()
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, TextEncodingTypes.ISO88591)
    End Sub

    Public Sub New(ByVal textEncodingType As TextEncodingTypes)
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, textEncodingType)
    End Sub

    Public Sub New(ByVal composer As String)
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, composer)
    End Sub

    Public Sub New(ByVal composers As ComposerCollection)
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, composers)
    End Sub

#End Region

#Region "Fields"

    Private Const m_FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23Composers


    Private Const m_FrameID As String = "TCOM"


    Private Const m_TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23


#End Region
End Class


''' <summary>
''' Version 2.3 "TPE3" frame. There is no parameterless constructor, so a caller must give either an
''' encoding or the conductor text.
''' </summary>
Public Class ID3v23ConductorFrame

    Inherits ID3v2ConductorFrame

#Region "Constructors"

    Friend Sub New(ByVal bytes As Byte())
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, bytes)
    End Sub

    Public Sub New(ByVal textEncodingType As TextEncodingTypes)
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, textEncodingType)
    End Sub

    Public Sub New(ByVal conductor As String)
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, conductor)
    End Sub

#End Region

#Region "Fields"

    Private Const m_FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23Conductor


    Private Const m_FrameID As String = "TPE3"


    Private Const m_TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23


#End Region
End Class

''' <summary>
''' Version 2.3 "TIT1" frame, built the same way as the other single-text v2.3 frames in this file.
''' </summary>
Public Class ID3v23ContentGroupDescriptionFrame

    Inherits ID3v2ContentGroupDescriptionFrame

#Region "Constructors"

    Friend Sub New(ByVal bytes As Byte())
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, bytes)
    End Sub

    Public Sub New(ByVal textEncodingType As TextEncodingTypes)
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, textEncodingType)
    End Sub

    Public Sub New(ByVal contentGroupDescription As String)
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, contentGroupDescription)
    End Sub

#End Region

#Region "Fields"

    Private Const m_FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23ContentGroupDescription


    Private Const m_FrameID As String = "TIT1"


    Private Const m_TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23


#End Region
End Class

''' <summary>
''' Version 2.3 "WCOP" frame. No constructor takes a text encoding, and the parameterless one sets
''' no address.
''' </summary>
Public Class ID3v23CopyrightInformationWebAddressFrame

    Inherits ID3v2CopyrightInformationWebAddressFrame

#Region "Constructors"

    Friend Sub New(ByVal bytes As Byte())
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, bytes)
    End Sub

    Public Sub New()
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion)
    End Sub

    Public Sub New(ByVal webAddress As String)
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, webAddress)
    End Sub

#End Region

#Region "Fields"

    Private Const m_FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23CopyrightInformationWebAddress


    Private Const m_FrameID As String = "WCOP"


    Private Const m_TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23


#End Region
End Class

''' <summary>
''' Version 2.3 "TCOP" frame. The base class receives either the bytes read, an encoding or the
''' message text.
''' </summary>
Public Class ID3v23CopyrightMessageFrame

    Inherits ID3v2CopyrightMessageFrame

#Region "Constructors"

    Friend Sub New(ByVal bytes As Byte())
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, bytes)
    End Sub

    Public Sub New(ByVal textEncodingType As TextEncodingTypes)
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, textEncodingType)
    End Sub

    Public Sub New(ByVal copyrightMessage As String)
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, copyrightMessage)
    End Sub

#End Region

#Region "Fields"

    Private Const m_FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23CopyrightMessage


    Private Const m_FrameID As String = "TCOP"


    Private Const m_TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23


#End Region
End Class

''' <summary>
''' Version 2.3 "TIME" frame. Its value is given as a TimeSpan, not as text.
''' </summary>
Public Class ID3v23DurationHoursMinutesFrame

    Inherits ID3v2DurationHoursMinutesFrame

#Region "Constructors"

    Friend Sub New(ByVal bytes As Byte())
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, bytes)
    End Sub

    Public Sub New(ByVal textEncodingType As TextEncodingTypes)
        ' The base is called without the encoding, and the encoding is then assigned through
        ' TextEncodingType. The assignment has to come after MyBase.New, because no statement can
        ' come before the base constructor call.
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion)
        Me.TextEncodingType = textEncodingType
    End Sub

    Public Sub New(ByVal duration As TimeSpan)
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, duration)
    End Sub

#End Region

#Region "Fields"

    Private Const m_FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23DurationHoursMinutes


    Private Const m_FrameID As String = "TIME"


    Private Const m_TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23


#End Region
End Class

''' <summary>
''' Version 2.3 "TLEN" frame. The length is given as a Long number of milliseconds; the
''' parameterless constructor leaves the value to the base class.
''' </summary>
Public Class ID3v23DurationMillisecondsFrame

    Inherits ID3v2DurationMillisecondsFrame

#Region "Constructors"

    Friend Sub New(ByVal bytes As Byte())
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, bytes)
    End Sub

    Public Sub New()
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion)
    End Sub

    Public Sub New(ByVal durationMilliseconds As Long)
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, durationMilliseconds)
    End Sub

#End Region

#Region "Fields"

    Private Const m_FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23DurationMilliseconds


    Private Const m_FrameID As String = "TLEN"


    Private Const m_TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23


#End Region
End Class

''' <summary>
''' Version 2.3 "TENC" frame, built the same way as the other single-text v2.3 frames.
''' </summary>
Public Class ID3v23EncodedByFrame

    Inherits ID3v2EncodedByFrame

#Region "Constructors"

    Friend Sub New(ByVal bytes As Byte())
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, bytes)
    End Sub

    Public Sub New(ByVal textEncodingType As TextEncodingTypes)
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, textEncodingType)
    End Sub

    Public Sub New(ByVal encodedBy As String)
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, encodedBy)
    End Sub

#End Region

#Region "Fields"

    Private Const m_FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23EncodedBy


    Private Const m_FrameID As String = "TENC"


    Private Const m_TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23


#End Region
End Class


''' <summary>
''' Version 2.3 "TSSE" frame. The base class receives either the bytes read, an encoding or the
''' settings text.
''' </summary>
Public Class ID3v23EncoderSettingsFrame

    Inherits ID3v2EncoderSettingsFrame

#Region "Constructors"

    Friend Sub New(ByVal bytes As Byte())
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, bytes)
    End Sub

    Public Sub New(ByVal textEncodingType As TextEncodingTypes)
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, textEncodingType)
    End Sub

    Public Sub New(ByVal encoderSettings As String)
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, encoderSettings)
    End Sub

#End Region

#Region "Fields"

    Private Const m_FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23EncoderSettings


    Private Const m_FrameID As String = "TSSE"


    Private Const m_TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23


#End Region
End Class

''' <summary>
''' Keeps a frame's content exactly as read, without decoding it. Unlike the other classes here, the
''' caller supplies the frame type and ID, so one class can hold any frame kind. Name, description
''' and version are fixed.
''' </summary>
Public Class ID3v23EncryptedCompressedFrame

    Inherits ID3v2Frame

#Region "Constructors"

    Friend Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal bytes As Byte())
        MyBase.New(frameType, frameID, m_FrameName, m_FrameDescription, m_TagVersion)
        Me.m_FrameID = frameID     'Have to set this here because Me.FrameID is read only
        ' Arrays are reference types, so this keeps the caller's own array. FrameBytes and
        ' GetFrameBytes return that same array, and any change made through either one shows up in
        ' the other.
        Me.m_bytes = bytes
    End Sub

#End Region

#Region "Methods"

    Public Overrides Function ToString() As String
        ' Uses the FrameType member where the text says "Description", and gives the byte count as
        ' the size. A 20-byte body, for example, gives "Size: 20".
        Return String.Format("Frame Description: {0}; Size: {1}", MyBase.FrameType, Me.m_bytes.Length)
    End Function

    Friend Overrides Function GetFrameBytes() As Byte()
        Return Me.m_bytes
    End Function

#End Region

#Region "Properties"

    Public Overrides ReadOnly Property IsSet() As Boolean
        Get
            ' A frame read with zero content bytes reports that it is not set.
            Return Me.m_bytes.Length > 0
        End Get
    End Property

    Public ReadOnly Property FrameBytes() As Byte()
        Get
            Return Me.m_bytes
        End Get
    End Property

#End Region

#Region "Fields"

    Private m_FrameID As String


    Private Const m_FrameName As String = "Encrypted/Compressed"


    Private Const m_FrameDescription As String = "Encrypted and/or compressed"


    Private Const m_TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23


    Private m_bytes As Byte()


#End Region

End Class

''' <summary>
''' Version 2.3 "ENCR" frame, kept undecoded. Only the type, the ID and the bytes reach the base.
''' </summary>
Public Class ID3v23EncryptionMethodRegistrationFrame

    Inherits ID3v23UnableToDecodeYetFrame

#Region "Constructors"

    Friend Sub New(ByVal bytes As Byte())
        MyBase.New(m_FrameType, m_FrameID, bytes)
    End Sub

#End Region

#Region "Fields"

    Private Const m_FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23EncryptionMethodRegistration


    Private Const m_FrameID As String = "ENCR"


    Private Const m_FrameName As String = "Encryption Method"


    Private Const m_FrameDescription As String = "Encryption method registration"


#End Region

End Class

''' <summary>
''' Version 2.3 "EQUA" frame, kept undecoded. Only the library can create one, from bytes.
''' </summary>
Public Class ID3v23EqualizationFrame

    Inherits ID3v23UnableToDecodeYetFrame

#Region "Constructors"

    Friend Sub New(ByVal bytes As Byte())
        MyBase.New(m_FrameType, m_FrameID, bytes)
    End Sub

#End Region

#Region "Fields"

    Private Const m_FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23Equalization


    Private Const m_FrameID As String = "EQUA"


    Private Const m_FrameName As String = "Equalization"


    Private Const m_FrameDescription As String = "Equalization"


#End Region

End Class


''' <summary>
''' Version 2.3 "ETCO" frame, kept undecoded. Only the library can create one, from bytes.
''' </summary>
Public Class ID3v23EventTimingCodesFrame

    Inherits ID3v23UnableToDecodeYetFrame
#Region "Constructors"
    Friend Sub New(ByVal bytes As Byte())
        MyBase.New(m_FrameType, m_FrameID, bytes)
    End Sub

#End Region

#Region "Fields"

    Private Const m_FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23EventTimingCodes


    Private Const m_FrameID As String = "ETCO"


    Private Const m_FrameName As String = "Event Timing"


    Private Const m_FrameDescription As String = "Event timing codes"


#End Region

End Class

''' <summary>
''' Version 2.3 "TOWN" frame. It derives directly from ID3v2TextEncodingFrame and so passes its own
''' name and description, which the other v2.3 text frames leave to their intermediate bases.
''' </summary>
Public Class ID3v23FileOwnerFrame
    Inherits ID3v2TextEncodingFrame
#Region "Constructors"
    Friend Sub New(ByVal bytes As Byte())
        MyBase.New(m_FrameType, m_FrameID, m_FrameName, m_FrameDescription, m_TagVersion, bytes)
    End Sub

    Public Sub New(ByVal textEncodingType As TextEncodingTypes)
        MyBase.New(m_FrameType, m_FrameID, m_FrameName, m_FrameDescription, m_TagVersion, textEncodingType)
    End Sub

    Public Sub New(ByVal fileOwner As String)
        ' The text is set after the base constructor runs, and the encoding defaults to ISO88591.
        MyBase.New(m_FrameType, m_FrameID, m_FrameName, m_FrameDescription, m_TagVersion, TextEncodingTypes.ISO88591)
        Me.Text = fileOwner
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Another name for Text, so reading or writing FileOwner reads or writes the same value.
    ''' </summary>
    Public Property FileOwner() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            Me.Text = Value
        End Set
    End Property

#End Region

#Region "Fields"

    Private Const m_FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23FileOwner


    Private Const m_FrameID As String = "TOWN"


    Private Const m_FrameName As String = "File Owner"


    Private Const m_FrameDescription As String = "File owner/licensee"


    Private Const m_TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23


#End Region

End Class


''' <summary>
''' Base for frames whose content is one encoding byte followed by text. It adds the encoding to the
''' Text inherited from ID3v2TextFrame and does the reading and writing of that two-part layout.
''' </summary>
Public MustInherit Class ID3v2TextEncodingFrame

    Inherits ID3v2TextFrame

#Region "Constructors"

    ''' <summary>
    ''' Leaves the encoding at the enum's default value until a caller sets TextEncodingType.
    ''' </summary>
    Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal frameName As String, ByVal frameDescription As String, ByVal tagVersion As ID3v2TagVersions)
        MyBase.New(frameType, frameID, frameName, frameDescription, tagVersion)
    End Sub

    Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal frameName As String, ByVal frameDescription As String, ByVal tagVersion As ID3v2TagVersions, ByVal textEncodingType As TextEncodingTypes)
        MyBase.New(frameType, frameID, frameName, frameDescription, tagVersion)
        Me.m_TextEncoding = textEncodingType


    End Sub

    ''' <summary>
    ''' Builds the frame from its content bytes. Byte 0 holds the encoding and bytes 1 onward hold
    ''' the text. Decoding problems are added to Exceptions rather than thrown, so construction
    ''' completes for the handled failure cases.
    ''' </summary>
    Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal frameName As String, ByVal frameDescription As String, ByVal tagVersion As ID3v2TagVersions, ByVal frameBytes As Byte())
        MyBase.New(frameType, frameID, frameName, frameDescription, tagVersion)
        Dim teType As TextEncodingTypes
        ' At least one text byte is needed after the encoding byte. A body of {encoding} alone,
        ' one byte long, or an empty body gives empty text and an ID3v2EmptyFrameDataException,
        ' and in that case the encoding is not read.
        If frameBytes.Length > 1 Then


            ' Get Text Encoding type
            teType = CType(frameBytes(0), TextEncodingTypes)
            ' CType from Byte to an enum does not check that the value names a defined member. The
            ' byte read is stored as it is, and it stays even if decoding later falls back to
            ' ISO88591, so writing the frame back repeats the original byte.
            Me.TextEncodingType = teType
            ' Get Text 
            Dim frameText As String


            Try


                ' Decodes everything from offset 1 to the end of the array with the encoding just
                ' read.
                frameText = BytesToString(Me, frameBytes, 1, teType)


            Catch iube As ID3v2InvalidUnicodeByteOrderException


                ' A bad Unicode byte order leaves the text empty, while the error is recorded and
                ' construction continues.
                Exceptions.Add(iube)
                frameText = String.Empty


            Catch nse As ID3v2UnsupportedUnicodeByteOrderException


                ' A byte order that is not supported is handled the same way: the text is empty
                ' and the exception is recorded.
                Exceptions.Add(nse)
                frameText = String.Empty

            Catch ise As ID3v2InvalidTextEncodingException
                Exceptions.Add(ise)
                ' For an unknown encoding, the same bytes are decoded again as ISO88591, so some
                ' text is still kept instead of none.
                frameText = BytesToString(Me, frameBytes, 1, TextEncodingTypes.ISO88591)

            End Try
            ' Trim nulls from end, if any
            Me.Text = frameText.TrimEnd(Chr(0))

        Else
            ' This case is reached when the body has one byte or fewer.
            Me.Text = String.Empty
            Exceptions.Add(New ID3v2EmptyFrameDataException(Me))
        End If
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Set from the read byte or by a constructor, and used by GetFrameBytes as the first byte
    ''' written.
    ''' </summary>
    Public Property TextEncodingType() As TextEncodingTypes
        Get
            Return Me.m_TextEncoding
        End Get
        Set(ByVal value As TextEncodingTypes)
            Me.m_TextEncoding = value
        End Set
    End Property

#End Region

#Region "Fields"

    Private m_TextEncoding As TextEncodingTypes


#End Region

#Region "Methods"

    Public Overrides Function ToString() As String
        ' Joins the frame name, the text passed through AsDisplayString, and the name of the
        ' encoding member.
        Return String.Format("{0}: {1}; Text Encoding: {2}", FrameName, Me.Text.AsDisplayString(), Me.m_TextEncoding.ToString())
    End Function


#End Region

#Region "FrameIOMethods"

    ''' <summary>
    ''' Writes the layout the bytes constructor reads: one encoding byte, then the text with no
    ''' terminator. Because reading trims trailing nulls and writing adds no terminator, a null at
    ''' the end of the text that was read is not written back.
    ''' </summary>
    Friend Overrides Function GetFrameBytes() As Byte()


        Dim ms As MemoryStream = New MemoryStream()
        Dim bw As BinaryWriter = New BinaryWriter(ms)
        ' The text bytes are produced before anything is written, so the stream holds no
        ' partial frame if StringToBytesNoTerminator throws.
        Dim textBytes As Byte() = StringToBytesNoTerminator(Me, Me.Text, Me.TextEncodingType)


        With bw
            ' CByte turns the enum value into one byte. A value read from a file always fits, but
            ' a value above 255 set through TextEncodingType raises an OverflowException here.
            .Write(CByte(TextEncodingType))
            ' BinaryWriter.Write with a Byte array writes the bytes as they are, with no length
            ' prefix, so the text runs to the end of the frame.
            .Write(textBytes)
        End With


        ' ToArray copies every byte written so far, whatever the stream's current position.
        Return ms.ToArray()

    End Function


#End Region

End Class

''' <summary>
''' Version 2.3 "TFLT" frame. The base class receives either the bytes read, an encoding or the file
''' type text.
''' </summary>
Public Class ID3v23FileTypeFrame

    Inherits ID3v2FileTypeFrame
#Region "Constructors"
    Friend Sub New(ByVal bytes As Byte())
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, bytes)
    End Sub

    Public Sub New(ByVal textEncodingType As TextEncodingTypes)
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, textEncodingType)
    End Sub

    Public Sub New(ByVal fileType As String)
        MyBase.New(m_FrameType, m_FrameID, m_TagVersion, fileType)
    End Sub
#End Region

#Region "Fields"

    Private Const m_FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23FileType


    Private Const m_FrameID As String = "TFLT"


    Private Const m_TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23


#End Region

End Class


#End Region
