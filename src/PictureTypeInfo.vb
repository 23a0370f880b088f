''' <summary>
''' Pairs a PictureTypes value with a readable name. PictureTypeInfoCollection fills itself with
''' twenty-one such pairs when it is created, so callers can list the names or look them up by
''' position.
''' </summary>
Public Class PictureTypeInfo
    Private d_PictureType As PictureTypes
    Private d_PictureTypeName As String

    Friend Sub New(ByVal pictureType As PictureTypes, ByVal pictureTypeName As String)
        d_PictureType = pictureType
        d_PictureTypeName = pictureTypeName
    End Sub

    Public ReadOnly Property PictureType() As PictureTypes
        Get
            Return d_PictureType
        End Get
    End Property

    Public ReadOnly Property PictureTypeName() As String
        Get
            Return d_PictureTypeName
        End Get
    End Property
End Class

''' <summary>
''' Item takes a list position, not a PictureTypes value, so finding the entry for a given type
''' means searching the list.
''' </summary>
Public Class PictureTypeInfoCollection
    Inherits System.Collections.CollectionBase

    ''' <summary>
    ''' Being Friend, this constructor can be called only from this assembly's code. It fills the
    ''' list once, in the order shown, which is the order Item indexes.
    ''' </summary>
    Friend Sub New()
        MyBase.New()

        With Me.List
            .Add(New PictureTypeInfo(PictureTypes.BrightColouredFish, "A bright coloured fish"))
            .Add(New PictureTypeInfo(PictureTypes.Artist, "Artist/performer"))
            .Add(New PictureTypeInfo(PictureTypes.BandLogo, "Band/artist logotype"))
            .Add(New PictureTypeInfo(PictureTypes.Band, "Band/Orchestra"))
            .Add(New PictureTypeInfo(PictureTypes.Composer, "Composer"))
            .Add(New PictureTypeInfo(PictureTypes.Conductor, "Conductor"))
            .Add(New PictureTypeInfo(PictureTypes.CoverFront, "Cover (front)"))
            .Add(New PictureTypeInfo(PictureTypes.CoverBack, "Cover (back)"))
            .Add(New PictureTypeInfo(PictureTypes.DuringRecording, "During recording"))
            .Add(New PictureTypeInfo(PictureTypes.DuringPerformance, "During performance"))
            .Add(New PictureTypeInfo(PictureTypes.FileIcon, "File Icon (32x32 pixel PNG only)"))
            .Add(New PictureTypeInfo(PictureTypes.OtherFileIcon, "File Icon (Other)"))
            .Add(New PictureTypeInfo(PictureTypes.Illustration, "Illustration"))
            .Add(New PictureTypeInfo(PictureTypes.LeadArtist, "Lead artist/lead performer/soloist"))
            .Add(New PictureTypeInfo(PictureTypes.Leaflet, "Leaflet page"))
            .Add(New PictureTypeInfo(PictureTypes.Lyricist, "Lyricist/text writer"))
            .Add(New PictureTypeInfo(PictureTypes.Media, "Media (e.g. lable side of CD)"))
            .Add(New PictureTypeInfo(PictureTypes.VideoScreenCapture, "Movie/video screen capture"))
            .Add(New PictureTypeInfo(PictureTypes.Other, "Other"))
            .Add(New PictureTypeInfo(PictureTypes.PublisherLogo, "Publisher/Studio logotype"))
            .Add(New PictureTypeInfo(PictureTypes.RecordingLocation, "Recording Location"))
        End With
    End Sub

    ''' <summary>
    ''' An index outside 0 to Count - 1 throws from the underlying list.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As PictureTypeInfo
        Get
            Return CType(MyBase.List.Item(index), PictureTypeInfo)
        End Get
    End Property
End Class
