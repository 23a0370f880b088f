#Region " Base Exceptions"

''' <summary>
''' Base of every exception this library raises.
''' </summary>
Public MustInherit Class UltraID3Exception
	Inherits Exception

	Protected Sub New(ByVal message As String)
		MyBase.New(message)
	End Sub

	Protected Sub New(ByVal message As String, ByVal innerException As Exception)
		MyBase.New(message, innerException)
	End Sub

End Class

''' <summary>
''' A problem found in the metadata of a file: a tag, a frame or the MPEG information. The level
''' tells an error from a warning.
''' </summary>
Public MustInherit Class ID3MetaDataException
	Inherits UltraID3Exception

	''' <summary>
	''' Set once by the constructor and only read back through ExceptionLevel, so a caller can tell
	''' a Warning from an Error without testing the concrete exception type.
	''' </summary>
	Private _exceptionLevel As ID3ExceptionLevels

	''' <summary>
	''' Of the three arguments, the message goes to the base Exception and the level is stored in
	''' _exceptionLevel.
	''' </summary>
	Protected Sub New(ByVal parent As MetaData, ByVal message As String, ByVal id3ExceptionLevel As ID3ExceptionLevels)
		MyBase.New(message)
		_exceptionLevel = id3ExceptionLevel
	End Sub

	''' <summary>
	''' Used when the problem belongs to a whole kind of metadata rather than to one object;
	''' ID3v2TagException reaches it with MetaDataTypes.ID3v2Tag for failures found before any frame
	''' object exists.
	''' </summary>
	Protected Sub New(ByVal message As String, ByVal metaDataType As MetaDataTypes, ByVal id3ExceptionLevel As ID3ExceptionLevels)
		MyBase.New(message)
		_exceptionLevel = id3ExceptionLevel
	End Sub

	''' <summary>
	''' In the code shown, ID3InvalidGenreException and the relation exceptions carry Warning, while
	''' every ID3FieldValueFormatException carries Error, because its only constructor hard-codes
	''' that level.
	''' </summary>
	Public ReadOnly Property ExceptionLevel() As ID3ExceptionLevels
		Get
			Return _exceptionLevel
		End Get
	End Property

End Class

' A problem in an ID3v1 or ID3v2 tag, or in one of its frames
Public MustInherit Class ID3TagException
	Inherits ID3MetaDataException

	''' <summary>
	''' Passes its arguments straight through; the level chosen by the subclass is kept unchanged.
	''' </summary>
	Protected Sub New(ByVal parent As MetaData, ByVal message As String, ByVal id3ExceptionLevel As ID3ExceptionLevels)
		MyBase.New(parent, message, id3ExceptionLevel)
	End Sub

	''' <summary>
	''' Reached only through ID3v2TagException's parentless overload.
	''' </summary>
	Protected Sub New(ByVal message As String, ByVal metaDataType As MetaDataTypes, ByVal id3ExceptionLevel As ID3ExceptionLevels)
		MyBase.New(message, metaDataType, id3ExceptionLevel)
	End Sub

End Class

' A problem with the value of one field of an ID3v1 tag or an ID3v2 frame
Public MustInherit Class ID3FieldException
	Inherits ID3TagException

	''' <summary>
	''' This is the only constructor, so every field-level exception must be given the tag or frame
	''' that owns the field.
	''' </summary>
	Protected Sub New(ByVal parent As MetaData, ByVal message As String, ByVal id3ExceptionLevel As ID3ExceptionLevels)
		MyBase.New(parent, message, id3ExceptionLevel)
	End Sub

End Class

' A field value that is not in the format the field takes
Public MustInherit Class ID3FieldValueFormatException
	Inherits ID3FieldException

	''' <summary>
	''' Builds the whole message from three strings and fixes the level at Error. For example,
	''' ("Year", "19x5", YearFormat) gives "The Year value ('19x5') is not in a valid format.  The
	''' valid format is: Either a blank value or a four digit integer".
	''' </summary>
	Protected Sub New(ByVal parent As MetaData, ByVal fieldName As String, ByVal fieldValue As String, ByVal validFormat As String)
		MyBase.New(parent, _
		 String.Format("The {0} value ('{1}') is not in a valid format.  The valid format is: {2}", fieldName, fieldValue, validFormat), _
		 ID3ExceptionLevels.Error)
	End Sub

End Class

''' <summary>
''' Derives straight from UltraID3Exception rather than ID3MetaDataException, so it has no
''' ExceptionLevel and no owning tag or frame.
''' </summary>
Public Class ID3ZeroLengthFileException
	Inherits UltraID3Exception

	''' <summary>
	''' Protected Friend, so only code in this assembly or a subclass can raise it, and its fixed
	''' message cannot be changed.
	''' </summary>
	Protected Friend Sub New()
		MyBase.New("The file is empty (zero bytes long).")
	End Sub

End Class

''' <summary>
''' Like the zero-length case, this is a file-level condition with a fixed message and no metadata
''' level.
''' </summary>
Public Class ID3ReadOnlyFileException
	Inherits UltraID3Exception

	Protected Friend Sub New()
		MyBase.New("The file is read-only, so its tags cannot be written.")
	End Sub

End Class

#End Region

#Region " Field Value Format exceptions"

' ID3v1 Year Format Exception
' ID3v2 Recording Year Format Exception
Public Class ID3YearFormatException
	Inherits ID3FieldValueFormatException

	''' <summary>
	''' Shared by all four constructors, so the ID3v1 and ID3v2 year messages state the same rule.
	''' </summary>
	Const YearFormat As String = "Either a blank value or a four digit integer"

	''' <summary>
	''' The text overload reports the raw entry when the typed text cannot be accepted as a year.
	''' </summary>
	Friend Sub New(ByVal parent As ID3v2YearFrame, ByVal yearText As String)
		MyBase.New(parent, "Year", yearText, YearFormat)
	End Sub

	''' <summary>
	''' The numeric overload reports a parsed year that breaks the rule; a Nullable with no value
	''' prints as empty quotes ('') in the message.
	''' </summary>
	Friend Sub New(ByVal parent As ID3v2YearFrame, ByVal year As System.Nullable(Of Int16))
		MyBase.New(parent, "Year", year.ToString, YearFormat)
	End Sub

	''' <summary>
	''' The same pair of overloads exists for the ID3v1 tag, which owns its year directly rather
	''' than through a frame.
	''' </summary>
	Friend Sub New(ByVal parent As ID3v1Tag, ByVal yearText As String)
		MyBase.New(parent, "Year", yearText, YearFormat)
	End Sub

	''' <summary>
	''' Numeric counterpart for ID3v1. For example, a year of 123 gives "The Year value ('123') is
	''' not in a valid format".
	''' </summary>
	Friend Sub New(ByVal parent As ID3v1Tag, ByVal year As System.Nullable(Of Int16))
		MyBase.New(parent, "Year", year.ToString, YearFormat)
	End Sub

End Class


' ID3v2 PlaylistDelay Format Exception
Public Class ID3v2PlaylistDelayMillisecondsFormatException
	Inherits ID3FieldValueFormatException

	''' <summary>
	''' Shared by both overloads, so a text entry and a parsed number are held to the same rule.
	''' </summary>
	Const PlaylistDelayFormat As String = "A positive whole number"

	''' <summary>
	''' Used when the entered text is not a whole number at all.
	''' </summary>
	Protected Friend Sub New( _
	 ByVal parent As ID3v2PlaylistDelayMillisecondsFrame, ByVal playlistDelayMillisecondsText As String)

		MyBase.New(parent, "Playlist Delay (Milliseconds)", playlistDelayMillisecondsText, PlaylistDelayFormat)
	End Sub

	''' <summary>
	''' Used when a number was parsed but is out of range. For example, -5 gives "The Playlist Delay
	''' (Milliseconds) value ('-5') is not in a valid format".
	''' </summary>
	Protected Friend Sub New( _
	 ByVal parent As ID3v2PlaylistDelayMillisecondsFrame, ByVal playlistDelayMilliseconds As Long)

		MyBase.New(parent, "Playlist Delay (Milliseconds)", playlistDelayMilliseconds.ToString, PlaylistDelayFormat)
	End Sub

End Class


''' <summary>
''' Only an Integer overload exists here, so the position has already been parsed before this is
''' raised.
''' </summary>
Public Class ID3v2SynchronizedLyricPositionFormatException
	Inherits ID3FieldValueFormatException

	Const PositionFormat As String = "A positive whole number"

	''' <summary>
	''' Reports a position that is not a positive whole number, under the field name "Position".
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v23SynchronizedLyricsFrame, ByVal position As Integer)
		MyBase.New(parent, "Position", position.ToString, PositionFormat)

	End Sub

End Class


' ID3v2 Track Number Format Exception
Public Class ID3v2TrackNumFormatException
	Inherits ID3FieldValueFormatException

	''' <summary>
	''' The upper bound 32,767 equals Int16.MaxValue, the Short type that
	''' ID3v2TrackNumTrackCountRelationException takes for track numbers.
	''' </summary>
	Const TrackNumFormat As String = "Either blank or a number between 1 and 32,767"

	Protected Friend Sub New(ByVal parent As ID3v2TrackNumFrame, ByVal trackNumText As String)
		MyBase.New(parent, "Track Number", trackNumText, TrackNumFormat)

	End Sub

End Class


' ID3v2 Track Count Format Exception
Public Class ID3v2TrackCountFormatException
	Inherits ID3FieldValueFormatException

	''' <summary>
	''' Unlike the track number, a blank value is not listed as valid for the count.
	''' </summary>
	Const TrackCountFormat As String = "A whole number between 1 and 32,767."

	''' <summary>
	''' The parent is an ID3v2TrackNumFrame because track number and track count are fields of that
	''' one frame, which is also how the relation exception below is built.
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v2TrackNumFrame, ByVal trackNumText As String)
		MyBase.New(parent, "Track Count", trackNumText, TrackCountFormat)

	End Sub

End Class

Public Class ID3v2SizeBytesFormatException
	Inherits ID3FieldValueFormatException

	''' <summary>
	''' Shared by both overloads; only whole numbers are described as valid sizes.
	''' </summary>
	Const SizeBytesFormat As String = "Whole number"

	''' <summary>
	''' Text overload, for an entry that cannot be read as a number.
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v2SizeBytesFrame, ByVal sizeBytesText As String)
		MyBase.New(parent, "Size (Bytes)", sizeBytesText, SizeBytesFormat)
	End Sub

	''' <summary>
	''' Numeric overload, for a parsed size that breaks the rule; the Long is formatted with
	''' ToString into the quoted value.
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v2SizeBytesFrame, ByVal sizeBytes As Long)
		MyBase.New(parent, "Size (Bytes)", sizeBytes.ToString, SizeBytesFormat)
	End Sub

End Class

' ID3v1 Track Number Format Exception
Public Class ID3v1TrackNumFormatException
	Inherits ID3FieldValueFormatException

	''' <summary>
	''' The range 1 to 255 fits in a single byte, which is the room ID3v1.1 gives the track number
	''' at the end of the comment field.
	''' </summary>
	Const TrackNumFormat As String = "Either blank or a number between 1 and 255"

	''' <summary>
	''' Text overload, for an entry that cannot be read as a number.
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v1Tag, ByVal trackNumText As String)
		MyBase.New(parent, "Track Number", trackNumText, TrackNumFormat)
	End Sub

	''' <summary>
	''' Takes a Short so a value outside the byte range, such as 300, can still be passed in and
	''' shown.
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v1Tag, ByVal trackNum As Short)
		MyBase.New(parent, "Track Number", trackNum.ToString, TrackNumFormat)
	End Sub

End Class

Public Class ID3v2InvalidImageFormatCodeException
	Inherits ID3FieldValueFormatException

	''' <summary>
	''' The parent must be an ID3v2.2 picture frame, and the format rule is passed inline rather
	''' than through a constant.
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v22PictureFrame, ByVal imageFormatCode As String)
		MyBase.New(parent, "Image Format", imageFormatCode, "Either blank or three characters, such as 'PNG' or 'JPG'")
	End Sub

End Class

Public Class ID3v2InvalidLanguageCodeException
	Inherits ID3FieldValueFormatException

	''' <summary>
	''' Accepts any ID3v2Frame because the language code is checked for more than one frame type.
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v2Frame, ByVal languageCode As String)
		MyBase.New(parent, "Language", languageCode, "Either blank or a three letter language code")
	End Sub

End Class

Public Class ID3v2BeatsPerMinuteFormatException
	Inherits ID3FieldValueFormatException

	''' <summary>
	''' Shared by both overloads, so text and numeric failures are held to the same rule.
	''' </summary>
	Const BeatsPerMinuteFormat As String = "A positive whole number"

	''' <summary>
	''' Text overload, for an entry that cannot be read as a number.
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v2BeatsPerMinuteFrame, ByVal beatsPerMinuteText As String)
		MyBase.New(parent, "Beats Per Minute", beatsPerMinuteText, BeatsPerMinuteFormat)
	End Sub

	''' <summary>
	''' Numeric overload, for a parsed BPM value that breaks the rule.
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v2BeatsPerMinuteFrame, ByVal beatsPerMinute As Long)
		MyBase.New(parent, "Beats Per Minute", beatsPerMinute.ToString, BeatsPerMinuteFormat)
	End Sub

End Class

Public Class ID3v2DurationMillisecondsFormatException
	Inherits ID3FieldValueFormatException

	''' <summary>
	''' Shared by both overloads, so text and numeric failures are held to the same rule.
	''' </summary>
	Const DurationFormat As String = "A positive whole number"

	''' <summary>
	''' Text overload, for an entry that cannot be read as a number.
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v2DurationMillisecondsFrame, ByVal durationText As String)
		MyBase.New(parent, "Duration (Milliseconds)", durationText, DurationFormat)
	End Sub

	''' <summary>
	''' Numeric overload; for example, -1 gives "The Duration (Milliseconds) value ('-1') is not in
	''' a valid format".
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v2DurationMillisecondsFrame, ByVal durationMilliseconds As Long)
		MyBase.New(parent, "Duration (Milliseconds)", durationMilliseconds.ToString, DurationFormat)
	End Sub

End Class

Public Class ID3v2OriginalYearFormatException
	Inherits ID3FieldValueFormatException

	''' <summary>
	''' Forwards to the text overload through Me.New, so both overloads share one message-building
	''' path; a Nullable with no value arrives there as empty text.
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v2OriginalYearFrame, ByVal originalYear As System.Nullable(Of Int16))
		Me.New(parent, originalYear.ToString)
	End Sub

	Protected Friend Sub New(ByVal parent As ID3v2OriginalYearFrame, ByVal originalYearText As String)
		MyBase.New(parent, "Original Year", originalYearText, "Either a blank value or a four digit integer")
	End Sub

End Class

Public Class ID3v2PartNumFormatException
	Inherits ID3FieldValueFormatException

	''' <summary>
	''' Same blank-or-1-to-255 rule as the ID3v1 track number, but applied to the part-of-set frame.
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v2PartOfSetFrame, ByVal partNumText As String)
		MyBase.New(parent, "Part Number", partNumText, "Either blank or a number between 1 and 255")
	End Sub

End Class

Public Class ID3v2PartCountFormatException
	Inherits ID3FieldValueFormatException

	Protected Friend Sub New(ByVal parent As ID3v2PartOfSetFrame, ByVal partCountText As String)
		' The count, unlike the part number, has no blank option in its stated format.
		MyBase.New(parent, "Part Count", partCountText, "A number between 1 and 255")
	End Sub

End Class

#End Region

#Region " Field Value Invalid Exceptions"

   ''' <summary>
   ''' Base for fields stored as an integer that must match a member of an enumeration; its message
   ''' names the enumeration instead of a text format.
   ''' </summary>
   Public MustInherit Class ID3v2FieldValueInvalidException
       Inherits ID3FieldException

       ''' <summary>
       ''' Takes the raw integer and the enumeration's name as text, so any enumeration can be
       ''' reported; the level is fixed at Error.
       ''' </summary>
       Protected Sub New(ByVal parent As ID3v2Frame, ByVal fieldName As String, ByVal fieldValue As Integer, ByVal enumName As String)
           MyBase.New(parent, ID3ExceptionMessage(fieldName, fieldValue, enumName), ID3ExceptionLevels.Error)
       End Sub

       ''' <summary>
       ''' Shared because it is called inside the MyBase.New argument list, where Visual Basic
       ''' allows no instance members.
       ''' </summary>
       Private Shared Function ID3ExceptionMessage(ByVal fieldName As String, ByVal fieldValue As Integer, ByVal enumName As String) As String

           ' For example, ("Synchronized Lyrics TimeStamp Unit", 7,
           ' "SynchronizedLyricsPositionUnits") gives "The Synchronized Lyrics TimeStamp Unit
           ' value ('7') is not a valid 'SynchronizedLyricsPositionUnits' enumeration value."
           Return String.Format("The {0} value ('{1}') is not a valid '{2}' enumeration value.", fieldName, fieldValue, enumName)
       End Function

   End Class

   Public Class ID3v2SynchronizedLyricsTimeStampUnitException
       Inherits ID3v2FieldValueInvalidException

       Protected Friend Sub New(ByVal parent As ID3v23SynchronizedLyricsFrame, ByVal value As Integer)
           ' GetType(...).Name takes the enumeration's name from the type itself, so the message
           ' follows the type if it is renamed.
           MyBase.New(parent, "Synchronized Lyrics TimeStamp Unit", value, GetType(SynchronizedLyricsPositionUnits).Name)
       End Sub

   End Class

#End Region


#Region " Field Value Too Long Exceptions"

''' <summary>
''' Base for length limits; the overloads differ by owner (ID3v2 frame or ID3v1 tag), by whether the
''' value is quoted, and by whether the limit holds only under a condition.
''' </summary>
Public MustInherit Class ID3FieldValueTooLongException
	Inherits ID3FieldException

	''' <summary>
	''' The ID3v2 frame overload quotes the value and adds an "s" to the unit, so callers pass the
	''' singular unit, for example "character".
	''' </summary>
	Protected Sub New(ByVal parent As ID3v2Frame, ByVal fieldName As String, ByVal fieldValue As String, ByVal maxLength As Integer, ByVal unitOfMeasure As String)
		MyBase.New( _
		 parent, String.Format("The {0} value ('{1}') is too long.  All {0} values must be no greater than {2} {3}s.", _
		 fieldName, fieldValue, maxLength, unitOfMeasure), ID3ExceptionLevels.Error)
	End Sub

	''' <summary>
	''' The ID3v1 tag overload builds the same message text as the frame overload.
	''' </summary>
	Protected Sub New(ByVal parent As ID3v1Tag, ByVal fieldName As String, ByVal fieldValue As String, ByVal maxLength As Integer, ByVal unitOfMeasure As String)
		MyBase.New( _
		 parent, String.Format("The {0} value ('{1}') is too long.  All {0} values must be no greater than {2} {3}s.", _
		 fieldName, fieldValue, maxLength, unitOfMeasure), ID3ExceptionLevels.Error)
	End Sub

       ''' <summary>
       ''' Leaves the value out of the message, which suits byte fields such as the unique file ID
       ''' that may not print as text.
       ''' </summary>
       Protected Sub New(ByVal parent As ID3v2Frame, ByVal fieldName As String, ByVal maxLength As Integer, ByVal unitOfMeasure As String)
		MyBase.New(parent, String.Format("The {0} value is too long.  All {0} values must be no greater than {1} {2}s.", _
		 fieldName, maxLength, unitOfMeasure), ID3ExceptionLevels.Error)
	End Sub


	''' <summary>
	''' Adds a condition after "when", for a limit that depends on another field; the unit is
	''' written exactly as passed, with no plural added.
	''' </summary>
	Protected Sub New(ByVal parent As ID3v1Tag, ByVal fieldName As String, ByVal fieldValue As String, ByVal maxLength As Integer, ByVal unitOfMeasure As String, ByVal whereCondition As String)
		MyBase.New( _
		 parent, String.Format("The {0} value ('{1}') is too long.  All {0} values must be no greater than {2} {3} when {4}.", _
		 fieldName, fieldValue, maxLength, unitOfMeasure, whereCondition), ID3ExceptionLevels.Error)
	End Sub

End Class


' ID3v1 Title Too Long Exception
   Public Class ID3v1TitleTooLongException
       Inherits ID3FieldValueTooLongException

       ''' <summary>
       ''' For example, a 35-character title gives "The Title value ('…') is too long.  All Title
       ''' values must be no greater than 30 characters."
       ''' </summary>
       Protected Friend Sub New(ByVal parent As ID3v1Tag, ByVal yearValue As String)
           MyBase.New(parent, "Title", yearValue, 30, "character")

       End Sub

   End Class


' ID3v1 Artist Too Long Exception
   Public Class ID3v1ArtistTooLongException
       Inherits ID3FieldValueTooLongException

       Protected Friend Sub New(ByVal parent As ID3v1Tag, ByVal artist As String)
           ' Same 30-character ID3v1 limit as the title, under the field name "Artist".
           MyBase.New(parent, "Artist", artist, 30, "character")

       End Sub

   End Class


' ID3v1 Album Too Long Exception
   Public Class ID3v1AlbumTooLongException
       Inherits ID3FieldValueTooLongException


	Protected Friend Sub New(ByVal parent As ID3v1Tag, ByVal album As String)
		' Same 30-character ID3v1 limit as the title, under the field name "Album".
		MyBase.New(parent, "Album", album, 30, "character")

	End Sub

   End Class


' ID3v1 Comments Too Long Exception
   Public Class ID3v1CommentsTooLong28Exception
       Inherits ID3FieldValueTooLongException

	''' <summary>
	''' The 28-character limit applies when a track number is set, since ID3v1.1 takes the last two
	''' comment bytes for the track number.
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v1Tag, ByVal comments As String)
		MyBase.New(parent, "Comments", comments, 28, "character", "the ID3v1 Track Number is set")

	End Sub

End Class

Public Class ID3v1CommentsTooLong30Exception
	Inherits ID3FieldValueTooLongException

	''' <summary>
	''' The full 30-character limit applies only when no track number is set; the two classes let a
	''' caller tell which rule was broken.
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v1Tag, ByVal comments As String)
		MyBase.New(parent, "Comments", comments, 30, "character", "the ID3v1 Track Number is not set")

	End Sub

End Class


' Unique File ID Too Long Exception
Public Class ID3v2UniqueFileIDTooLongException
	Inherits ID3FieldValueTooLongException

	Protected Friend Sub New(ByVal parent As ID3v2UniqueFileIDFrame)
		' The unit is "byte" and no value is quoted, giving "All Unique File ID values must be no
		' greater than 64 bytes."
		MyBase.New(parent, "Unique File ID", 64, "byte")

	End Sub

End Class

#End Region


#Region " Invalid Field Value Exceptions"

   ' ID3v1 & ID3v2 Genre Invalid Exception
   Public Class ID3InvalidGenreException
       Inherits ID3FieldException

       ''' <summary>
       ''' Kept as a string so that both the byte overloads and the text overload can fill it.
       ''' </summary>
       Private _genreNum As String

       Protected Friend Sub New(ByVal parent As ID3v1Tag, ByVal genreNum As Byte)
           ' Warning level: an unknown genre number is reported, whereas an ID3v1 genre name
           ' outside the standard list (ID3v1InvalidGenreStringException) is an Error.
           MyBase.New(parent, ID3ExceptionMessage(genreNum.ToString), ID3ExceptionLevels.Warning)

           _genreNum = genreNum.ToString
       End Sub

       Protected Friend Sub New(ByVal parent As ID3v2GenreFrame, ByVal genreNum As Byte)
           ' Same as the ID3v1 overload, but owned by an ID3v2 genre frame.
           MyBase.New(parent, ID3ExceptionMessage(genreNum.ToString), ID3ExceptionLevels.Warning)

           _genreNum = genreNum.ToString
       End Sub

       Protected Friend Sub New(ByVal parent As ID3v2GenreFrame, ByVal genreNum As String)
           ' The text overload stores the genre exactly as given, so GenreNum may hold text that
           ' is not a number.
           MyBase.New(parent, ID3ExceptionMessage(genreNum), ID3ExceptionLevels.Warning)

           _genreNum = genreNum
       End Sub


       ''' <summary>
       ''' Shared for the same reason as the other message builders: it runs inside the MyBase.New
       ''' call.
       ''' </summary>
       Private Shared Function ID3ExceptionMessage(ByVal genreNum As String) As String

           Return String.Format("Invalid Genre number: {0}.", genreNum)
       End Function

       ''' <summary>
       ''' Gives callers the offending genre value without having to parse Message.
       ''' </summary>
       Public ReadOnly Property GenreNum() As String
           Get
               Return _genreNum
           End Get
       End Property

   End Class

   Public Class ID3v1InvalidGenreStringException
       Inherits ID3FieldException

       Protected Friend Sub New(ByVal parent As ID3v1Tag, ByVal genreName As String)
           ' Error level, because an ID3v1 genre can only be set to one of the standard genres, so
           ' the value cannot be stored.
           MyBase.New(parent, _
            String.Format("The ID3v1 Genre cannot be set to '{0}' as it is not a standard Genre.", genreName), _
            ID3ExceptionLevels.Error)

       End Sub

   End Class

   Public Class ID3v1TrackNumberConflictWithCommentsException
       Inherits ID3FieldException

       ''' <summary>
       ''' The reverse of ID3v1CommentsTooLong28Exception: it is raised when a track number is set
       ''' while the comments are already longer. For example, a length of 29 is reported as "The
       ''' current Comments are 29 characters long."
       ''' </summary>
       Protected Friend Sub New(ByVal parent As ID3v1Tag, ByVal commentsLength As Integer)
           MyBase.New(parent, _
            String.Format("The Track Number cannot be set when the Comments are greater than twenty eight characters.  The current Comments are {0} characters long.", commentsLength), _
            ID3ExceptionLevels.Error)

       End Sub

   End Class

#End Region

#Region " Frame Exceptions"

   Public Class ID3v2UnableToDecodeFrameYetException
       Inherits ID3v2FrameException

       ''' <summary>
       ''' Warning level, whereas ID3v2CreateFrameActionNotSupportedException is an Error.
       ''' </summary>
       Protected Friend Sub New(ByVal parent As ID3v2Frame)
           MyBase.New(parent, _
            "UltraID3Lib cannot encode or decode this type of Frame...yet.", ID3ExceptionLevels.Warning)

       End Sub

   End Class


   ''' <summary>
   ''' Base for frame exceptions: one path is tied to a frame object, the other has only a message,
   ''' for frames that were never built.
   ''' </summary>
   Public MustInherit Class ID3v2FrameException
       Inherits ID3v2TagException

       Protected Sub New(ByVal parent As ID3v2Frame, ByVal message As String, ByVal id3ExceptionLevel As ID3ExceptionLevels)
           MyBase.New(parent, message, id3ExceptionLevel)
       End Sub

       ''' <summary>
       ''' Through ID3v2TagException, this overload ends up tagged with MetaDataTypes.ID3v2Tag.
       ''' </summary>
       Protected Sub New(ByVal message As String, ByVal id3ExceptionLevel As ID3ExceptionLevels)
           MyBase.New(message, id3ExceptionLevel)
       End Sub
   End Class

#Region " ID3v2 Specific Frame Exceptions "

   Public Class ID3v2CreateFrameActionNotSupportedException
       Inherits ID3v2FrameException

       ''' <summary>
       ''' String.Format prints the ID3v2FrameTypes value by its member name; an undefined value
       ''' prints as its number.
       ''' </summary>
       Protected Friend Sub New(ByVal frameType As ID3v2FrameTypes)
           MyBase.New( _
               String.Format("UltraID3Lib does not support creation of the '{0}' Frame...yet.", frameType), _
               ID3ExceptionLevels.Error)

       End Sub

   End Class

#Region " Frame Data Exceptions "


   Public Class ID3v2EmptyFrameDataException
	Inherits ID3v2FrameException

	''' <summary>
	''' Copied from the parent at construction, so FrameType can be read without the frame object.
	''' </summary>
	Private _frameType As ID3v2FrameTypes

	''' <summary>
	''' Warning level: the frame was found, but none of its fields hold meaningful data.
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v2Frame)
		MyBase.New(parent, _
		 String.Format("The {0} Frame does not contain any significant data fields.", parent.FrameType), ID3ExceptionLevels.Warning)

		' Set after the base call, because parent.FrameType is also read to build the message.
		_frameType = parent.FrameType
	End Sub

	Public ReadOnly Property FrameType() As ID3v2FrameTypes
		Get
			Return _frameType
		End Get
	End Property
End Class


Public Class ID3v2InvalidFrameDataException
	Inherits ID3v2FrameException

	''' <summary>
	''' Stored at construction for the same reason as in the empty-data exception.
	''' </summary>
	Private _frameType As ID3v2FrameTypes

	''' <summary>
	''' Error level, unlike the empty-data case, because the frame's content cannot be read at all.
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v2Frame)
		MyBase.New(parent, String.Format("The {0} Frame cannot be read as it is in a non-standard format.", parent.FrameType), ID3ExceptionLevels.Error)

		_frameType = parent.FrameType
	End Sub

	Public ReadOnly Property FrameType() As ID3v2FrameTypes
		Get
			Return _frameType
		End Get
	End Property

End Class

Public Class ID3v2InvalidFieldDataLengthException
	Inherits ID3FieldException

	''' <summary>
	''' Public, unlike most constructors here, and takes only a play counter frame. For example,
	''' ("Counter", 3, 4) says the data is 3 bytes long but should be 4.
	''' </summary>
	Public Sub New(ByVal parent As ID3v23PlayCounterFrame, ByVal fieldName As String, ByVal actualFieldLength As Integer, ByVal standardFieldLength As Integer)
		MyBase.New(parent, _
		 String.Format("The data for the {0} field is {1} bytes long, but it should be {2} bytes.  The field value cannot be determined.", _
		  fieldName, actualFieldLength, standardFieldLength), ID3ExceptionLevels.Error)
	End Sub

End Class

#End Region

#Region " Frame Property Relation Exceptions "
Public Class ID3v2PartNumPartCountRelationException
	Inherits ID3FieldException

	''' <summary>
	''' Warning level: a part number above the part count, such as 3 of 2, is reported but not
	''' fatal.
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v2PartOfSetFrame, ByVal partNum As Byte, ByVal partCount As Byte)
		MyBase.New(parent, String.Format("The Part Number ({0}) is greater than the Part Count ({1}).  The Part Number must be less than or equal to the Part Count", partNum, partCount), ID3ExceptionLevels.Warning)

	End Sub

	''' <summary>
	''' A count without a number is also only a Warning; this overload takes the count alone because
	''' the number is blank.
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v2PartOfSetFrame, ByVal partCount As Byte)
		MyBase.New(parent, String.Format("The Part Count ({0}) can't be set when the Part Number is blank.", partCount), ID3ExceptionLevels.Warning)

	End Sub

End Class

Public Class ID3v2TrackNumTrackCountRelationException
	Inherits ID3FieldException

	''' <summary>
	''' Same rule as the part-of-set pair, but uses Short values for the track number and count, for
	''' example "(12) is greater than the Track Count (10)".
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v2TrackNumFrame, ByVal trackNum As Short, ByVal trackCount As Short)
		MyBase.New(parent, String.Format("The Track Number ({0}) is greater than the Track Count ({1}).  The Track Number must be less than or equal to the Track Count.", trackNum, trackCount), ID3ExceptionLevels.Warning)

	End Sub

	''' <summary>
	''' Overload for a track count set while the track number is blank.
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v2TrackNumFrame, ByVal trackCount As Short)
		MyBase.New(parent, String.Format("The Track Count ({0}) can't be set when the Track Number is blank.", trackCount), ID3ExceptionLevels.Warning)

	End Sub

   End Class

#End Region

#End Region

#Region " Picture Frame Exceptions "

   Public Class ID3v2UnrecognizedPictureFormatException
       Inherits ID3FieldException

       ''' <summary>
       ''' Error level, whereas missing picture data (below) is only a Warning.
       ''' </summary>
       Protected Friend Sub New(ByVal parent As ID3v2PictureFrame)
           MyBase.New(parent, "The picture format is not recognized", ID3ExceptionLevels.Error)
       End Sub

   End Class

Public Class ID3v2MissingPictureException
	Inherits ID3FieldException

	Protected Friend Sub New(ByVal parent As ID3v2PictureFrame)
		' Warning level, so an empty picture is reported without being treated as an error.
		MyBase.New(parent, "The picture data is empty", ID3ExceptionLevels.Warning)
       End Sub

   End Class


#End Region

#Region " Involved People List Exceptions "

   Public Class ID3v2InvolvedPersonInvolvementTypeMissingException
       Inherits ID3FieldException

       Protected Friend Sub New(ByVal parent As ID3v23InvolvedPeopleListFrame)
           ' Both involved-people checks are Warnings, so a blank involvement type is reported
           ' without being treated as an error.
           MyBase.New(parent, "The 'Involvement Type' cannot be blank.", ID3ExceptionLevels.Warning)

       End Sub

   End Class

   Public Class ID3v2InvolvedPersonNameMissingException
       Inherits ID3FieldException

       Protected Friend Sub New(ByVal parent As ID3v23InvolvedPeopleListFrame)
           ' Same Warning level for a blank person name.
           MyBase.New(parent, "The 'Person Name' cannot be blank.", ID3ExceptionLevels.Warning)

       End Sub

   End Class

#End Region

#Region " Composers Exceptions "

   Public Class ID3v2ComposerAlreadyExistsException
       Inherits ID3FieldException

       Protected Friend Sub New(ByVal parent As ID3v2ComposersFrame, ByVal composerName As String)
		' Error level: a duplicate composer name is refused, not just reported.
		MyBase.New(parent, String.Format("The Composer Name '{0}' already exists in the collection.", composerName), ID3ExceptionLevels.Error)

       End Sub

   End Class

#End Region

   Public Class ID3v2FrameEncryptedException
       Inherits ID3v2FrameException

       ''' <summary>
       ''' Parentless: the frame is identified only by its type, because no frame object could be
       ''' decoded.
       ''' </summary>
       Protected Friend Sub New(ByVal frameType As ID3v2FrameTypes)
           MyBase.New( _
            String.Format("The '{0}' Frame is encrypted and cannot be decoded.", frameType), _
             ID3ExceptionLevels.Error)
       End Sub

   End Class


   Public Class ID3v2FrameCompressedException
       Inherits ID3v2FrameException

       ''' <summary>
       ''' Same parentless form as the encrypted case, for compressed frames.
       ''' </summary>
       Protected Friend Sub New(ByVal frameType As ID3v2FrameTypes)
            MyBase.New( _
             String.Format("The '{0}' Frame is compressed and cannot be decoded.", frameType), _
              ID3ExceptionLevels.Error)
        End Sub

   End Class


Public Class ID3v2InvalidFrameLengthException
	Inherits ID3v2FrameException

	''' <summary>
	''' Frames are read in sequence, and a frame's length tells where the next one starts, so once
	''' this length is wrong no later frame can be located; hence the "No subsequent frames" text.
	''' </summary>
	Protected Friend Sub New(ByVal frameLength As Integer, ByVal frameType As ID3v2FrameTypes)
		MyBase.New( _
		 String.Format("The '{0}' Frame's length ({1} bytes) is too large.  No subsequent frames can be read.", frameType, frameLength), _
		  ID3ExceptionLevels.Error)
	End Sub

End Class


Public Class ID3v2InvalidFrameHeaderException
	Inherits ID3v2FrameException

	Private _frameID As String

	''' <summary>
	''' Parentless: a header that cannot be read yields no frame object, so only the raw frame ID
	''' text is available.
	''' </summary>
	Protected Friend Sub New(ByVal frameID As String)
		MyBase.New( _
		 String.Format("The frame header for Frame ID '{0}' is invalid.  This frame nor any subsequent frames can be read.", frameID), _
		  ID3ExceptionLevels.Error)

		_frameID = frameID
	End Sub

End Class


Public Class ID3v2NonStandardFrameException
	Inherits ID3v2FrameException

	Private _frameID As String

	''' <summary>
	''' Warning level: an unrecognized frame ID is reported, and the frame is held as an
	''' ID3v2NonStandardFrame.
	''' </summary>
	Protected Friend Sub New(ByVal parent As ID3v2NonStandardFrame, ByVal frameID As String)
		MyBase.New(parent, _
		String.Format("Unrecognized Frame ID: '{0}'.", frameID), ID3ExceptionLevels.Warning)

		_frameID = frameID

	End Sub

End Class


Public Class ID3v2UnsupportedRelativeVolumeAdjustmentFormatException
	Inherits ID3v2InvalidFrameDataException

	Protected Friend Sub New(ByVal parent As ID3v23RelativeVolumeAdjustmentFrame)
		MyBase.New(parent)

	End Sub

End Class

#Region " Text Encoding Exceptions "

Public Class ID3v2UnsupportedUnicodeByteOrderException
	Inherits ID3FieldException

	Protected Friend Sub New(ByVal parent As ID3v2Frame)
		' String.Format with no arguments returns the text unchanged.
		MyBase.New(parent, _
			String.Format("The specified Unicode byte order is not supported by UltraID3Lib...yet."), _
			ID3ExceptionLevels.Error)

	End Sub

End Class


Public Class ID3v2InvalidUnicodeByteOrderException
	Inherits ID3FieldException

	Protected Friend Sub New(ByVal parent As ID3v2Frame)
		' Warning level, and per the message decoding goes on with the default byte order mark
		' instead of stopping.
		MyBase.New(parent, _
			"The Byte Order Marker was missing from the Unicode text.  The default BOM will be used.", _
			ID3ExceptionLevels.Warning)

	End Sub

End Class


Public Class ID3v2InvalidTextEncodingException
	Inherits ID3FieldException

	Protected Friend Sub New(ByVal parent As ID3v2Frame, ByVal textEncodingType As TextEncodingTypes)
		' An undefined TextEncodingTypes value prints as its number, which suits the "method
		' number {0}" wording.
		MyBase.New(parent, _
			String.Format("The text encoding method number {0} is not valid.  The text field values may not be accurate.", textEncodingType), _
			ID3ExceptionLevels.Warning)

	End Sub

End Class

#End Region

#End Region

#Region " Tag Exceptions "

   Public MustInherit Class ID3v2TagException
       Inherits ID3TagException

       ''' <summary>
       ''' Frame-level overload: the message and level pass up unchanged.
       ''' </summary>
       Protected Sub New(ByVal parent As ID3v2Frame, ByVal message As String, ByVal id3ExceptionLevel As ID3ExceptionLevels)
           MyBase.New(parent, message, id3ExceptionLevel)
       End Sub

       ''' <summary>
       ''' Supplies MetaDataTypes.ID3v2Tag itself, so tag-level subclasses such as the version and
       ''' flag exceptions need only a message and a level.
       ''' </summary>
       Protected Sub New(ByVal message As String, ByVal id3ExceptionLevel As ID3ExceptionLevels)
           MyBase.New(message, MetaDataTypes.ID3v2Tag, id3ExceptionLevel)
       End Sub

   End Class

Public Class ID3v2VersionException
	Inherits ID3v2TagException

	''' <summary>
	''' Together with _minorRevision, filled from the version bytes passed to the constructor.
	''' </summary>
	Dim _majorVersion As Byte
	Dim _minorRevision As Byte

	Protected Friend Sub New(ByVal version As Byte, ByVal revision As Byte)
		' For example, version 5 and revision 0 give "…cannot encode or decode ID3v2.5.0 version
		' Tags…yet."
		MyBase.New( _
		 String.Format("UltraID3Lib cannot encode or decode ID3v2.{0}.{1} version Tags...yet.", version, revision), _
		  ID3ExceptionLevels.Error)

		_majorVersion = version
		_minorRevision = revision
	End Sub

	''' <summary>
	''' Returns the major version byte, widened to Int16.
	''' </summary>
	Public ReadOnly Property Version() As Int16
		Get
			Return _majorVersion
		End Get
	End Property

End Class


Public Class ID3v2PaddingSizeBytesRelationException
	Inherits UltraID3Exception

	''' <summary>
	''' Public and based directly on UltraID3Exception, with no level or owner, because it concerns
	''' padding limits rather than file metadata. For example, (2048, 1024) reports that 2048 must
	''' not exceed 1024.
	''' </summary>
	Public Sub New(ByVal minPaddingSizeBytes As Integer, ByVal maxPaddingSizeBytes As Integer)
		MyBase.New( _
		 String.Format("The Minimum Padding Size ({0}) must be less than or equal to the Maximum Padding Size ({1}).", _
		  minPaddingSizeBytes, maxPaddingSizeBytes))
	End Sub

End Class

#Region " ID3v2 Tag Flag Exceptions "

Public Class ID3v22CompressionException
	Inherits ID3v2TagException

	''' <summary>
	''' Error level: per the message, a compression flag cannot be valid in an ID3v2.2 tag, so the
	''' tag is not read.
	''' </summary>
	Protected Friend Sub New()
		MyBase.New("This tag is flagged as compressed, but compression is not supported in ID3v2.2.  The tag cannot be read.", _
			ID3ExceptionLevels.Error)

	End Sub

End Class


Public Class ID3v2UnsynchronizationException
	Inherits ID3v2TagException

	Protected Friend Sub New()
		' Warning level: per the message, the tag is still read and writing will resynchronize it.
		MyBase.New("The Tag was unsynchronized.  (Writing will resynchronize the tag.)", _
			ID3ExceptionLevels.Warning)

	End Sub

End Class


Public Class ID3v23ExtendedHeaderException
	Inherits ID3v2TagException

	Protected Friend Sub New()
		' Error level, because a corrupt extended header stops the whole ID3v2 tag from being
		' read.
		MyBase.New( _
		 "The Extended Header (or at least the bytes that were supposed to be the Extended Header) is corrupt.  The ID3v2 tag cannot be read.", _
		  ID3ExceptionLevels.Error)

	End Sub

End Class
#End Region

#End Region

#Region " MultiException Exceptions "
''' <summary>
''' Wraps a group of exceptions raised together as one, so a caller can look through Exceptions
''' instead of failing on the first one.
''' </summary>
Public Class MultiExceptionException
	Inherits UltraID3Exception
	Const defaultMessage As String = "One or more exceptions have occured"

	Private _errorCollection As ID3ExceptionCollection

	''' <summary>
	''' Starts with an empty collection, so Count works right away.
	''' </summary>
	Public Sub New()
		MyBase.New(defaultMessage)

		_errorCollection = New ID3ExceptionCollection
	End Sub

	''' <summary>
	''' After this constructor, the field refers to the collection passed in.
	''' </summary>
	Public Sub New(ByVal exceptions As ID3ExceptionCollection)
		MyBase.New(defaultMessage)

		_errorCollection = New ID3ExceptionCollection
		_errorCollection = exceptions
	End Sub

	''' <summary>
	''' The setter replaces the whole collection that Message and ToString count.
	''' </summary>
	Public Property Exceptions() As ID3ExceptionCollection
		Get
			Return _errorCollection
		End Get
		Set(ByVal Value As ID3ExceptionCollection)
			_errorCollection = Value
		End Set
	End Property

	Public Overrides Function ToString() As String
		' For example, three collected exceptions give "There are 3 exceptions."
		Return String.Format("There are {0} exceptions.", _errorCollection.Count)
	End Function

	''' <summary>
	''' Overridden so Message reports the current count, not defaultMessage; it changes as the
	''' collection grows.
	''' </summary>
	Public Overrides ReadOnly Property Message() As String
		Get
			Return String.Format("There are {0} exceptions.", _errorCollection.Count)
		End Get
	End Property

End Class
#End Region

#Region " Xml Exceptions "

   Public Class InvalidEnumerationException
       Inherits UltraID3Exception

       ''' <summary>
       ''' Takes Object so any enumeration can be reported: GetType().Name gives the type, ToString
       ''' the member name, and CInt the underlying number, so both the name and the number appear.
       ''' </summary>
       Public Sub New(ByVal enumeration As Object)
           MyBase.New(String.Format("The {0} value of '{1}' ({2}) is not valid for this operation.", _
               enumeration.GetType().Name, enumeration.ToString, CInt(enumeration)))
       End Sub
   End Class

   Public Class InconsistantVersionException
       Inherits UltraID3Exception

       Public Sub New(ByVal frameversion As ID3v2TagVersions, ByVal frameCollectionversion As ID3v2TagVersions)
           ' Both versions are formatted by their enumeration member names, for example when a
           ' frame of one tag version is added to a collection of another.
           MyBase.New(String.Format("You can't add an '{0}' tag to a '{1}' FrameCollection.", frameversion, frameCollectionversion))
       End Sub

   End Class

#End Region

#Region " MPEGInfo, MPEGTrackInfo & VBRInfo Exceptions "

Public Class MPEGInvalidHeaderFormatException
	Inherits MPEGInfoException

	''' <summary>
	''' audioFrameIndex is the byte offset of the bad audio frame, so the message points at its
	''' position in the file.
	''' </summary>
	Protected Friend Sub New(ByVal parent As MPEGFrameInfo, ByVal audioFrameIndex As Long)
		MyBase.New(parent, _
		 String.Format("The MPEG header of the audio frame starting at byte {0} is in an invalid format.", audioFrameIndex))
	End Sub

End Class

Public Class MPEGInvalidHeaderZeroDurationException
	Inherits MPEGInfoException

	Protected Friend Sub New(ByVal parent As MPEGFrameInfo)
		' A header that gives a duration of zero is reported as its own class, apart from other
		' header format errors.
		MyBase.New(parent, "The data read as the MPEG header indicates a duration of zero.")

	End Sub

End Class

Public Class MPEGTrackInfoException
	Inherits UltraID3Exception

	Private _audioFramePosition As Long
	Private _audioFrameCount As Long
	Private _partialAverageBitRate As System.Nullable(Of Int16)

	''' <summary>
	''' Chains the failing MPEGInfoException as InnerException and repeats its Message, while
	''' recording how far the scan got.
	''' </summary>
	Public Sub New(ByVal audioFramePosition As Long, ByVal audioFrameCount As Long, ByVal totalBitRate As Long, ByVal innerException As MPEGInfoException)
		MyBase.New( _
		 String.Format("An exception occurred during the GetMPEGTrackInfo method: {0}", innerException.Message), innerException)
		_audioFramePosition = audioFramePosition
		_audioFrameCount = audioFrameCount

		' The average is computed only when both the frame count and the total are positive, which
		' also avoids dividing by zero; otherwise it stays Nothing.
		If (audioFrameCount > 0) AndAlso (totalBitRate > 0) Then
			' Integer division drops the remainder; for example, a total of 1285 over 10 frames
			' gives 128.
			_partialAverageBitRate = totalBitRate \ audioFrameCount
		Else
			_partialAverageBitRate = Nothing
		End If
	End Sub

       ''' <summary>
       ''' The position at which the track scan stopped.
       ''' </summary>
       Public ReadOnly Property AudioFramePosition() As Long
           Get
               Return _audioFramePosition
           End Get
       End Property

	''' <summary>
	''' The number of audio frames counted before the failure.
	''' </summary>
	Public ReadOnly Property AudioFrameCount() As Long
		Get
			Return _audioFrameCount
		End Get
	End Property

	''' <summary>
	''' Nothing when no average could be computed; see the constructor.
	''' </summary>
	Public ReadOnly Property PartialAverageBitRate() As System.Nullable(Of Int16)
		Get
			Return _partialAverageBitRate
		End Get
	End Property

	Public Overrides Function ToString() As String
		' A PartialAverageBitRate of Nothing formats as empty text here.
		Return String.Format("Audio Frame Position: {0}; Audio Frame Count: {1}; Partial Average BitRate: {2}", AudioFramePosition, AudioFrameCount, PartialAverageBitRate)
	End Function

   End Class

   Public Class VBRInfoFieldDoesNotExistException
       Inherits ID3MetaDataException

       ''' <summary>
       ''' Error level; the missing field is named by its VBRInfoFields value.
       ''' </summary>
       Protected Friend Sub New(ByVal parent As VBRInfo, ByVal vbrInfoField As VBRInfoFields)
           MyBase.New(parent, String.Format("The VBR field {0} does not exist", vbrInfoField), ID3ExceptionLevels.Error)
       End Sub

   End Class

   Public Class MPEGInfoException
       Inherits ID3MetaDataException

       ''' <summary>
       ''' Fixes the level at Error for every MPEG information exception, so subclasses supply only
       ''' the message.
       ''' </summary>
       Protected Friend Sub New(ByVal parent As MPEGFrameInfo, ByVal message As String)
           MyBase.New(parent, message, ID3ExceptionLevels.Error)
       End Sub

   End Class

   Public Class MPEGInfoNotFoundException
       Inherits MPEGInfoException

       Protected Friend Sub New(ByVal parent As MPEGFrameInfo)
           ' Raised when the whole file was read without finding an MPEG header.
           MyBase.New(parent, "The end of the file was reached before the MPEG header could be found.")

       End Sub

   End Class

#End Region

#Region " ID3UnexpectedException "
Public Class ID3UnexpectedException
	Inherits UltraID3Exception

	''' <summary>
	''' Wraps a failure from any named operation: the operation name and the inner exception's
	''' message are folded into this exception's message text.
	''' </summary>
	Public Sub New(ByVal operationName As String, ByVal innerException As Exception)
		MyBase.New( _
		 String.Format("An unexpected exception occurred the UltraID3Lib '{0}' operation: {1}.", operationName, innerException.Message))
	End Sub
End Class

#End Region
