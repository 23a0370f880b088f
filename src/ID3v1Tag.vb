Imports System.Text

#Region "ID3v1Tag class"

#Region "Declarations"

''' <summary>
''' The fixed 128-byte tag at the end of a file. Problems found while reading are collected in
''' Exceptions instead of thrown, so a damaged tag still loads. The property setters do throw.
''' </summary>
Public Class ID3v1Tag
	Inherits MetaData
	Implements ITag


#Region "Constants"

	''' <summary>
	''' Layout: "TAG" 3 + title 30 + artist 30 + album 30 + year 4 + comment 30 + genre 1 = 128
	''' bytes.
	''' </summary>
	Private Const mcbytID3v1TagSize As Integer = 128

	''' <summary>
	''' Length of the "LYRICS200" marker that ends a Lyrics3v2 block placed just before this
	''' tag.
	''' </summary>
	Private Const mcbytID3Lyrics3v2TagIDSize As Byte = 9

	Private Const mcbytFileAttrib As Byte = 0

#End Region

#Region "Member Variables"

	' User favorites
	Private mstrArtist As String = String.Empty
	Private mstrTitle As String = String.Empty
	Private mstrAlbum As String = String.Empty
	Private mintYear As Short?
	Private mstrComments As String = String.Empty
	''' <summary>
	''' The unknown genre number also means "no genre", and HasChanged treats it as unset.
	''' </summary>
	Private mbytGenre As Byte = GenreInfoCollection.UnknownID3v1GenreNum
	Private mbytTrackNum As Byte?

	Private mblnTagExistsInFile As Boolean
	Private mblnHasLyrics3v2Tag As Boolean

	Private mintLyrics3v2TagSize As Integer

	Private mExceptions As New ID3TagExceptionCollection

	Private mstrFilename As String

	Private mTextEncoding As Encoding = getISO88591Encoding()

#End Region

#Region "Constructor"

	Friend Sub New(ByVal binReader As System.IO.BinaryReader, ByVal Filename As String)

		mstrFilename = Filename

		Dim lngLength As Long = binReader.BaseStream.Length

		' A shorter file cannot hold a tag. When a tag is present, it is always the last 128
		' bytes.
		If (lngLength >= mcbytID3v1TagSize) Then

			binReader.BaseStream.Position = lngLength - mcbytID3v1TagSize

			Dim strTagID As String = New String(binReader.ReadChars(3))

			If (strTagID = "TAG") Then
				mblnTagExistsInFile = True
			Else
				' No tag
				Return
			End If

			Dim strTemp As String

			' Next 30 bytes should be the article title
			strTemp = New String(binReader.ReadChars(30))

			' Null-terminated, so remove null and any characters after null
			mstrTitle = StripNullAndTrailingChars(strTemp)

			' Next 30 bytes should be the artist name
			strTemp = New String(binReader.ReadChars(30))

			' Null-terminated, so remove null and any characters after null
			mstrArtist = StripNullAndTrailingChars(strTemp)

			' Next 30 bytes should be the album name
			strTemp = New String(binReader.ReadChars(30))

			' Null-terminated, so remove null and any characters after null
			mstrAlbum = StripNullAndTrailingChars(strTemp)

			' Next 4 bytes should be the year, in a four-digit string
			strTemp = New String(binReader.ReadChars(4))
			' This is non-standard, but some programs add \0s to the end
			strTemp = StripNullAndTrailingChars(strTemp.Trim)

			Try
				' If parsing fails, mintYear stays Nothing and the raw text is kept in the
				' recorded exception.
				mintYear = ToNullableShort(strTemp)
			Catch expFormat As FormatException
				mExceptions.Add(New ID3YearFormatException(Me, strTemp))
			Catch expOverflow As OverflowException
				mExceptions.Add(New ID3YearFormatException(Me, strTemp))
			End Try

			Try
				' The value goes through the property, so a year that fails IsValidYear is
				' recorded as an exception too.
				Year = mintYear
			Catch expException As ID3YearFormatException
				mExceptions.Add(expException)
			End Try

			Dim strComment As String = New String(binReader.ReadChars(30))

			' v1.1 of ID3 stores track num at end of comment
			If (strComment.Substring(28, 1) <> ControlChars.NullChar) Then
				mstrComments = StripNullAndTrailingChars(strComment)
			Else
				' Comments must be set before TrackNum, because the TrackNum setter rejects
				' comments longer than 28 characters.
				mstrComments = StripNullAndTrailingChars(strComment.Substring(0, 28))

				' A track byte of 0 reads back as no track number.
				TrackNum = mTextEncoding.GetBytes(strComment.Substring(29))(0)
			End If

			' Genre byte is last byte in the header
			Dim byteCurrGenre As Byte = binReader.ReadByte()

			' Store genre byte
			mbytGenre = byteCurrGenre

			' The unlisted byte is still stored, so writing the tag keeps it unchanged.
			If (Not GenreInfoCollection.IsValidGenre(byteCurrGenre)) Then
				mExceptions.Add(New ID3InvalidGenreException(Me, byteCurrGenre))
			End If

			' A file with no room for the size and marker before the tag holds no LYRICS3v2 tag
			If (lngLength < mcbytID3v1TagSize + mcbytID3Lyrics3v2TagIDSize + 6) Then Return

			' Seek back 9 bytes plus LYRICS3v2 tag ID size to see if there is an LYRICS3v2 tag
			binReader.BaseStream.Position = (lngLength - mcbytID3v1TagSize - mcbytID3Lyrics3v2TagIDSize)

			Dim strLyrics3v2TagID As New String(binReader.ReadChars(mcbytID3Lyrics3v2TagIDSize))

			' When the marker is found, the 6 characters before it hold the Lyrics3v2 size as
			' decimal digits.
			If (strLyrics3v2TagID = "LYRICS200") Then

				' See if there is an LYRICS3v2 tag - 6 bytes before LYRICS3v2 ID
				binReader.BaseStream.Position = (lngLength - mcbytID3v1TagSize - mcbytID3Lyrics3v2TagIDSize - 6)

				' Get six chars = Lyrics3v2 TagSize
				Dim strLyrics3v2Size As New String(binReader.ReadChars(6))

				' Store the LYRICS3v2 tag size; a size that is not a number leaves the block uncounted
				mblnHasLyrics3v2Tag = Integer.TryParse(strLyrics3v2Size, mintLyrics3v2TagSize)

			End If
		Else
			' File is too small to have an ID3 tag
			mblnTagExistsInFile = False
		End If
	End Sub

	Friend Function GetTagSize() As Integer

		If (mblnTagExistsInFile) Then

			Dim intSize As Integer = mcbytID3v1TagSize

			' If tag was found, check for Lyrics3 tag
			If (mblnHasLyrics3v2Tag) Then
				' Adds the 6-character size field and the 9-character marker. A Lyrics3v2 size
				' of 1000 gives 128 + 1000 + 15 = 1143.
				intSize += (mintLyrics3v2TagSize + 15)
			End If

			Return intSize
		Else
			Return 0
		End If
	End Function

#End Region

#Region "Properties"

	Public ReadOnly Property Lyrics3v2WasFound() As Boolean
		Get
			Return mblnHasLyrics3v2Tag
		End Get
	End Property

	Public Property Album() As String Implements ITag.Album
		Get
			Return mstrAlbum
		End Get
		Set(ByVal Value As String)

			' Limit trimmed string length to 30, per ID3 v1.x Spec
			If (Trim(Value).Length > 30) Then
				Throw New ID3v1AlbumTooLongException(Me, Value)
			End If

			mstrAlbum = Trim(Value)
		End Set
	End Property

	Public Property Artist() As String Implements ITag.Artist
		Get
			Return mstrArtist
		End Get
		Set(ByVal Value As String)
			' Limit trimmed string length to 30, per ID3 v1.x Spec
			If (Trim(Value).Length > 30) Then
				Throw New ID3v1ArtistTooLongException(Me, Value)
			End If

			mstrArtist = Trim(Value)
		End Set
	End Property

	Public Property Genre() As Byte
		Get
			Return mbytGenre
		End Get
		Set(ByVal Value As Byte)
			' Set field
			mbytGenre = Value
		End Set
	End Property

	Public Property Title() As String Implements ITag.Title
		Get
			Return mstrTitle
		End Get
		Set(ByVal Value As String)
			' Limit trimmed string length to 30, per ID3 v1.x Spec
			If (Trim(Value).Length > 30) Then
				Throw New ID3v1TitleTooLongException(Me, Value)
			End If

			mstrTitle = Trim(Value)
		End Set
	End Property

	Public Property TrackNum() As Byte?
		Get
			Return mbytTrackNum
		End Get
		Set(ByVal Value As Byte?)

			' Should user set the Track Num, shorten the Comments field by two chars (the "\0" char + one char for the TrackNum)
			' Otherwise, I think the resulting saved tag will not conform to the ID3v1.1 spec (?)
			If (mstrComments.Length <= 28) Then
				' A value of 0 or Nothing clears the track number.
				If (Value.HasValue) Then
					' Ok to set a track number of 0 to "clear out" the TrackNum
					If (Value.Value > 0) Then
						mbytTrackNum = Value
					Else
						mbytTrackNum = Nothing
					End If
				Else
					mbytTrackNum = Nothing
				End If
			Else
				' Need to remove 2 characters from the end of the Comments field to store the track number
				Throw New ID3v1TrackNumberConflictWithCommentsException(Me, mstrComments.Length)
			End If

		End Set
	End Property

	Public Property Comments() As String Implements ITag.Comments
		Get
			Return mstrComments
		End Get
		Set(ByVal Value As String)
			' Trim the string
			Value = Value.Trim

			' Limit string length to 30, per ID3 v1.x Spec
			If (Value.Length > 30) Then
				Throw New ID3v1CommentsTooLong30Exception(Me, Value)
			End If

			' With a track number set, only 28 characters remain: 28 of comment, then a null,
			' then the track byte.
			If (mbytTrackNum.HasValue AndAlso (Value.Length > 28)) Then
				' Need to remove 2 characters from the end of the Comments field to store the track number
				Throw New ID3v1CommentsTooLong28Exception(Me, Value)
			End If

			' Set field
			mstrComments = Value
		End Set
	End Property

	Public Property Year() As Short? Implements ITag.Year
		Get
			Return mintYear
		End Get
		Set(ByVal Value As Short?)
			If Value.IsValidYear Then
				mintYear = Value
			Else
				Throw New ID3YearFormatException(Me, Value)
			End If
		End Set
	End Property

#End Region

#Region "Public Methods"

	Public Sub Clear() Implements ITag.Clear
		mstrAlbum = String.Empty
		mstrArtist = String.Empty
		mstrComments = String.Empty
		mbytGenre = GenreInfoCollection.UnknownID3v1GenreNum
		mstrTitle = String.Empty
		mbytTrackNum = Nothing
		mintYear = Nothing
	End Sub

#End Region

#Region "Internal Methods"

	Public ReadOnly Property ExistsInFile() As Boolean
		Get
			Return mblnTagExistsInFile
		End Get
	End Property

#End Region

#Region "Private Methods"

	''' <summary>
	''' A tag with all default values counts as empty, so Write removes it from the file instead
	''' of writing it.
	''' </summary>
	Private Function HasChanged() As Boolean
		' Just check against default values

		If (mstrArtist <> String.Empty) Then
			Return True
		End If

		If (mstrTitle <> String.Empty) Then
			Return True
		End If

		If (mstrAlbum <> String.Empty) Then
			Return True
		End If

		If (mbytTrackNum.HasValue) Then
			Return True
		End If

		If (mintYear.HasValue) Then
			Return True
		End If

		If (mstrComments <> String.Empty) Then
			Return True
		End If

		If (mbytGenre <> GenreInfoCollection.UnknownID3v1GenreNum) Then
			Return True
		End If

		Return False

	End Function

	Friend Sub Write()

		If HasChanged() Then

			Dim fs As New System.IO.FileStream(mstrFilename, IO.FileMode.Open, System.IO.FileAccess.ReadWrite)

			Dim writer As New System.IO.BinaryWriter(fs, getISO88591Encoding())

			' Find out if ID3v1 tag already exists
			Dim lngID3v1StartLocation As Long

			' Seek 128 bytes to tag start location
			If mblnTagExistsInFile Then
				' An existing tag is overwritten in place. Otherwise 128 new bytes are
				' appended at the end of the file.
				lngID3v1StartLocation = writer.BaseStream.Length - mcbytID3v1TagSize
			Else
				' Otherwise, seek to end of file
				lngID3v1StartLocation = writer.BaseStream.Length
			End If

			writer.BaseStream.Position = lngID3v1StartLocation

			' Set the first three bytes to TAG
			Dim bytesTagID As Byte() = {Asc("T"c), Asc("A"c), Asc("G"c)}
			writer.Write(bytesTagID)

			' Next 30 bytes should be the article title
			writer.Write(getISO88591Encoding().GetBytes(mstrTitle.PadRight(30, ControlChars.NullChar)))

			' Next 30 bytes should be the artist
			writer.Write(getISO88591Encoding().GetBytes(mstrArtist.PadRight(30, ControlChars.NullChar)))

			' Next 30 bytes should be the album name
			writer.Write(getISO88591Encoding().GetBytes(mstrAlbum.PadRight(30, ControlChars.NullChar)))

			' Next 4 bytes should be the year, in a four-digit string
			writer.Write(getISO88591Encoding().GetBytes(mintYear.ToString.PadRight(4, ControlChars.NullChar)))

			' 30 bytes contain the comments
			' Denote as v1.1 tag by setting the end of the comment to "\0"
			If (mbytTrackNum.HasValue) Then
				' 28 characters, a null and the track byte keep the block at 30 bytes. The
				' reader expects the null at index 28.
				writer.Write(getISO88591Encoding().GetBytes(mstrComments.PadRight(28, ControlChars.NullChar)))
				writer.Write(ControlChars.NullChar)
				writer.Write(mbytTrackNum.Value)
			Else
				writer.Write(getISO88591Encoding().GetBytes(mstrComments.PadRight(30, ControlChars.NullChar)))
			End If

			' Last byte is the genre
			writer.Write(mbytGenre)

			writer.Close()
			fs.Close()

			' Set after writing so that later calls overwrite the tag instead of appending a
			' second one.
			mblnTagExistsInFile = True

		ElseIf (mblnTagExistsInFile) Then
			' Else, remove tag from file since tag is "empty"

			Dim fs As New System.IO.FileStream(mstrFilename, IO.FileMode.Open, System.IO.FileAccess.ReadWrite)

			' Cuts off only the last 128 bytes. A Lyrics3v2 block before the tag stays in the
			' file.
			fs.SetLength(fs.Length - mcbytID3v1TagSize)

			fs.Close()

			mblnTagExistsInFile = False

		End If

	End Sub

	Private Sub Write_Interface() Implements ITag.Write
		Write()
	End Sub

	''' <summary>
	''' Keeps the text before the first null, so "Abc", a null, then "xy" becomes "Abc". Text
	''' without a null is returned whole.
	''' </summary>
	Private Shared Function StripNullAndTrailingChars(ByVal strString As String) As String
		' Find offset of the first null char
		Dim intPosNullChar As Integer = strString.IndexOf(ControlChars.NullChar)

		If (intPosNullChar > -1) Then
			' If one or more nulls was found, return the part of the string 
			' that comes before the first null char.
			Return strString.Substring(0, intPosNullChar)
		Else

			' Return original string if a null wasn't found
			Return strString

		End If

	End Function

#End Region

#Region "Public Properties"

	' Returns the genre name for the current genre number
	Public ReadOnly Property GenreName() As String
		Get
			Return GenreInfoCollection.GetGenreName(mbytGenre)
		End Get
	End Property

	Public ReadOnly Property Exceptions() As ID3TagExceptionCollection
		Get
			Return mExceptions
		End Get
	End Property

#End Region

#Region "Public Methods"

	Public Sub SetGenre(ByVal genreName As String)

		' An empty name resets the genre to unknown instead of raising an error.
		If (genreName = String.Empty) Then
			' If Empty string passed in, clear the genre
			mbytGenre = GenreInfoCollection.UnknownID3v1GenreNum
		Else
			' See if genre name if found in the list of genres, any with a "Genre Conflict"
			Dim intGenreIndex As Integer = GenreInfoCollection.IndexOfName(genreName)

			If (intGenreIndex > -1) Then
				' The genre number is the name's index in the genre list.
				mbytGenre = CByte(intGenreIndex)
			Else
				Throw New ID3v1InvalidGenreStringException(Me, genreName)
			End If
		End If

	End Sub

	Public Sub SetYear(ByVal yearText As String)

		Dim yearValue As Short?
		Try
			' Parse errors are turned into ID3YearFormatException, so callers catch a single
			' exception type.
			yearValue = ToNullableShort(yearText)
		Catch expFormat As FormatException
			Throw New ID3YearFormatException(Me, yearText)
		Catch expOverflow As OverflowException
			Throw New ID3YearFormatException(Me, yearText)
		End Try

		' Set the value here so proper tests are performed
		Me.Year = yearValue

	End Sub

	Public Sub SetTrackNum(ByVal trackNumText As String)
		Dim trackNumValue As Byte?

		Try
			' Parse errors are turned into ID3v1TrackNumFormatException, so callers catch a
			' single exception type.
			trackNumValue = trackNumText.ParseByte
		Catch expFormat As FormatException
			Throw New ID3v1TrackNumFormatException(Me, trackNumText)
		Catch expOverflow As OverflowException
			Throw New ID3v1TrackNumFormatException(Me, trackNumText)
		End Try

		' Set the value here so proper tests are performed
		Me.TrackNum = trackNumValue

	End Sub


#End Region

End Class

#End Region

#End Region
