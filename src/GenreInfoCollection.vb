''' <summary>
''' The fixed list of ID3v1 genre names. A genre's number is its index in the list, so "Rock" is
''' number 17. The Shared members let the tags look genres up without making a collection.
''' </summary>
Public Class GenreInfoCollection
    Inherits CollectionBase

    ''' <summary>
    ''' A genre number outside the list, used for "no genre".
    ''' </summary>
    Public Const UnknownID3v1GenreNum As Byte = 255

    Private Shared ReadOnly GenreNames As String() = { _
        "Blues", "Classic Rock", "Country", "Dance", "Disco", "Funk", "Grunge", "Hip-Hop", _
        "Jazz", "Metal", "New Age", "Oldies", "Other", "Pop", "R&B", "Rap", "Reggae", "Rock", _
        "Techno", "Industrial", "Alternative", "Ska", "Death Metal", "Pranks", "Soundtrack", _
        "Euro-Techno", "Ambient", "Trip-Hop", "Vocal", "Jazz+Funk", "Fusion", "Trance", _
        "Classical", "Instrumental", "Acid", "House", "Game", "Sound Clip", "Gospel", "Noise", _
        "AlternRock", "Bass", "Soul", "Punk", "Space", "Meditative", "Instrumental Pop", _
        "Instrumental Rock", "Ethnic", "Gothic", "Darkwave", "Techno-Industrial", "Electronic", _
        "Pop-Folk", "Eurodance", "Dream", "Southern Rock", "Comedy", "Cult", "Gangsta", "Top 40", _
        "Christian Rap", "Pop/Funk", "Jungle", "Native American", "Cabaret", "New Wave", _
        "Psychadelic", "Rave", "Showtunes", "Trailer", "Lo-Fi", "Tribal", "Acid Punk", _
        "Acid Jazz", "Polka", "Retro", "Musical", "Rock & Roll", "Hard Rock", "Folk", _
        "Folk-Rock", "National Folk", "Swing", "Fast Fusion", "Bebob", "Latin", "Revival", _
        "Celtic", "Bluegrass", "Avantgarde", "Gothic Rock", "Progressive Rock", _
        "Psychedelic Rock", "Symphonic Rock", "Slow Rock", "Big Band", "Chorus", _
        "Easy Listening", "Acoustic", "Humour", "Speech", "Chanson", "Opera", "Chamber Music", _
        "Sonata", "Symphony", "Booty Bass", "Primus", "Porn Groove", "Satire", "Slow Jam", _
        "Club", "Tango", "Samba", "Folklore", "Ballad", "Power Ballad", "Rhythmic Soul", _
        "Freestyle", "Duet", "Punk Rock", "Drum Solo", "A capella", "Euro-House", "Dance Hall", _
        "Goa", "Drum & Bass", "Club-House", "Hardcore", "Terror", "Indie", "BritPop", _
        "Negerpunk", "Polsk Punk", "Beat", "Christian Gangsta Rap", "Heavy Metal", _
        "Black Metal", "Crossover", "Contemporary Christian", "Christian Rock", "Merengue", _
        "Salsa", "Thrash Metal", "Anime", "JPop", "Synthpop"}

    Friend Sub New()
        MyBase.New()

        For Each genreName As String In GenreNames
            Me.List.Add(genreName)
        Next
    End Sub

    ''' <summary>
    ''' The index is the genre number.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As String
        Get
            Return CType(MyBase.List.Item(index), String)
        End Get
    End Property

    ''' <summary>
    ''' A listed genre, or UnknownID3v1GenreNum for no genre.
    ''' </summary>
    Public Shared Function IsValidGenre(ByVal genreNum As Byte) As Boolean
        Return genreNum < GenreNames.Length OrElse genreNum = UnknownID3v1GenreNum
    End Function

    ''' <summary>
    ''' Gives an empty string for a number outside the list.
    ''' </summary>
    Public Shared Function GetGenreName(ByVal genreNum As Byte) As String
        If genreNum < GenreNames.Length Then
            Return GenreNames(genreNum)
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' The genre number of the name, or -1 when the name is not in the list.
    ''' </summary>
    Public Shared Function IndexOfName(ByVal genreName As String) As Integer
        Return Array.IndexOf(GenreNames, genreName)
    End Function

End Class
