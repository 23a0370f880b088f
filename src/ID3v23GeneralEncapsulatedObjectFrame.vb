Option Strict On

Imports System.Text
Imports System.IO

''' <summary>
''' The frame allows the attachment of files or other binary data to the tag.
'''<para>There may be more than one "GEOB" frame in each tag, but only one with 
''' the same content descriptor.</para>
'''	<para>Syntax of GEOB</para>
'''	<remarks>
'''<code>
'''	Frame id   "GEOB"
'''	Size       	$xx xx xx xx
'''	Encoding		$xx - 0x00 ISO-8859-1, 0x01 Unicode
'''	MIME type  	$xx xx xx xx xx xx xx xx xx xx xx xx xx - mimeType null terminated
'''	Filename   	$xx xx xx xx xx xx (unicode or iso-8859-1 depends on encoding) double 0x00 if unicode is used, null terminated
'''	Description	$xx xx xx xx xx xx (unicode or iso-8859-1 depends on encoding) double 0x00 if unicode is used, null terminated
'''	Encapsulated object	binary data
'''</code>
'''</remarks>
'''	<para>
'''MIME type must always be encoded with ISO-8859-1. The filename and the description can be encoded with ISO-8859-1 or 
'''unicode depending on the encoding type byte. ISO-8859-1 characters are always followed by a null character (0x00) while 
'''unicode characters are followed by two null characters. (0x00 0x00)
'''</para>
Public Class ID3v23GeneralEncapsulatedObjectFrame
	Inherits ID3v2TextEncodingDescFrame

	''' <summary>
	''' Fixed identity for this frame: GEOB for ID3 version 2.3. Every constructor passes these
	''' values unchanged.
	''' </summary>
	Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.[ID3v23GeneralEncapsulatedObject]
	Const FrameID As String = "GEOB"
	Const FrameName As String = "General Object"
	Const FrameDescription As String = "General encapsulated object"
	Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

	Private _fileName As String = String.Empty
	''' <summary>
	''' Starts as an empty array rather than Nothing, so ToString can read Length on a new
	''' frame.
	''' </summary>
	Private _encapsulatedObject As Byte() = New [Byte](-1) {}
	Private _mimeType As String = String.Empty

	''' <summary>Initializes a new instance of the ID3v23GeneralEncapsulatedObjectFrame class</summary>
	Public Sub New()
		MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion)
	End Sub

	''' <summary>Initializes a new instance of the ID3v23GeneralEncapsulatedObjectFrame class with the specified MIME type, file name, 
	''' description, and encapsulated object.</summary>
	''' <param name="mimeType">MIME (Multipurpose Internet Mail Extensions) type of object being stored in <paramref name="encapsulatedObject"></paramref></param>
	''' <param name="fileName">The original filename of the object</param>
	''' <param name="description">A description of the object</param>
	''' <param name="encapsulatedObject">The object to be saved as bytes</param>
	Public Sub New(mimeType As String, fileName As String, description As String, encapsulatedObject As Byte())
		MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion)
		' The MIME type is stored as given. File name and description go through their
		' properties, and Description trims null characters from both ends.
		_mimeType = mimeType
		Me.FileName = fileName
		Me.Description = description
		Me._encapsulatedObject = encapsulatedObject
	End Sub

	''' <summary>
	''' Reads the fields in order: encoding byte, MIME type, file name, description, then the
	''' object up to the end of the frame.
	''' </summary>
	Friend Sub New(theFrameBytes As [Byte]())
		MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion)

		' This read is outside the Try, so an empty array raises to the caller instead of
		' being logged in Exceptions.
		Dim encodingType As TextEncodingTypes = CType(theFrameBytes(0), TextEncodingTypes)

		TextEncodingType = encodingType

		Try
			' The MIME type is ISO-8859-1 and ends at the first zero byte after index 1, whatever
			' the encoding. Example: 00 'image/png' 00 gives index 10, so nine bytes are decoded
			' and the file name starts at 11.
			Dim endOfMimeTypeIndex As Integer = Array.IndexOf(theFrameBytes, c_byteNull, 1)

			_mimeType = BytesToString(Me, theFrameBytes, 1, endOfMimeTypeIndex - 1, TextEncodingTypes.ISO88591)

			Dim startOfFileNameIndex As Integer = endOfMimeTypeIndex + 1
			Dim endOfFileNameIndex As Integer = FindTextTerminatorIndex(theFrameBytes, startOfFileNameIndex, encodingType)

			_fileName = BytesToString(Me, theFrameBytes, startOfFileNameIndex, endOfFileNameIndex - startOfFileNameIndex, encodingType)

			' The terminator is one zero byte for ISO-8859-1 and two for Unicode. The same
			' width is skipped after both the file name and the description.
			Dim terminatorSize As Integer = GetTextTerminatorSize(encodingType)

			Dim startOfDescriptionIndex As Integer = endOfFileNameIndex + terminatorSize
			Dim endOfDescriptionIndex As Integer = FindTextTerminatorIndex(theFrameBytes, startOfDescriptionIndex, encodingType)

			Description = BytesToString(Me, theFrameBytes, startOfDescriptionIndex, endOfDescriptionIndex - startOfDescriptionIndex, encodingType)

			Dim startOfEncapsulatedObjectIndex As Integer = endOfDescriptionIndex + terminatorSize

			' Everything after the description terminator is the object, which may be empty.
			_encapsulatedObject = SubArray(theFrameBytes, startOfEncapsulatedObjectIndex)
		Catch exc As ID3TagException
			Exceptions.Add(exc)
		Catch
			Exceptions.Add(New ID3v2InvalidFrameDataException(Me))
		End Try
	End Sub

	''' <summary>The MIME (Multipurpose Internet Mail Extensions) type of object being stored in the EncapsulatedObject property</summary>
	Public Property MIMEType() As String
		Get
			Return _mimeType
		End Get
		Set
			_mimeType = value
		End Set
	End Property

	''' <summary>The original file name of the encapsulated object.</summary>
	Public Property FileName() As String
		Get
			Return _fileName
		End Get
		Set
			_fileName = value
		End Set
	End Property

	''' <summary>Contains the encapsulated object as a array of bytes</summary>
	Public Property EncapsulatedObject() As Byte()
		Get
			Return _encapsulatedObject
		End Get
		Set
			_encapsulatedObject = value
		End Set
	End Property

	Public Overrides ReadOnly Property IsSet() As Boolean
		Get
			' An empty array still counts as set. Only assigning Nothing clears it.
			Return Me._encapsulatedObject IsNot Nothing
		End Get
	End Property

	Public Overrides Function ToString() As String
		Return [String].Format("Object Size: {0:#,##0}; Object File Name: {1}; Description: {2}; MIME Type: {3}; Text Encoding: {4}", _
				EncapsulatedObject.Length, FileName.AsDisplayString(), Description.AsDisplayString(), MIMEType.AsDisplayString(), TextEncodingType)
	End Function

	Friend Overrides Function GetFrameBytes() As Byte()
		Dim myStream As New MemoryStream()
		Dim writer As New System.IO.BinaryWriter(myStream)

		Dim mimeTypeBytes As [Byte]() = Encoding.GetEncoding("ISO-8859-1").GetBytes(MIMEType)
		Dim filenameBytes As [Byte]() = StringToBytes(Me, FileName, TextEncodingType)
		Dim objectDescriptionBytes As [Byte]() = StringToBytes(Me, Description, TextEncodingType)

		With writer
			' Fields are written in the order the byte constructor reads them.
			.Write(CByte(TextEncodingType))
			.Write(mimeTypeBytes)
			.Write(c_byteNull)
			.Write(filenameBytes)
			.Write(objectDescriptionBytes)
			.Write(EncapsulatedObject)
		End With
		Return myStream.ToArray()
	End Function

End Class
