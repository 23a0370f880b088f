Option Strict On
Option Explicit On
Option Compare Binary

Imports System.IO

''' <summary>
''' Represents an ID3v2 tag attached to an MP3 file.
''' </summary>
Public Class ID3v2Tag
    Inherits MetaData
    Implements ITag

#Region " ___ Private Constants ___ "

    Private Const SizeIndicatorBytes As Integer = 10 ' num size bytes in header portion of tag
    Private Const SizeBytesIndicatorOffset As Integer = 6 ' num bytes into tag header
    Private Const ExtHeaderSizeBytes As Integer = 10 ' num bytes occupied by the extended tag header

#End Region

#Region " ___ Private Variables ___ "

    Private m_tagend_offset As Long ' offset to end of tag
    Private m_exceptions As ID3TagExceptionCollection = New ID3TagExceptionCollection ' exceptions for tag
    Private m_flags As Byte ' foundation flags - unsync, ext hdr present, etc.
    Private m_file_path As String ' full path to file containing tag
    Private m_unsyncenabled As Boolean ' is unsynchronization present in the file?
    Private m_ext_hdr_present As Boolean = False ' is extended header present in the file?

    ' standard - exposed at Metadata level
    Private m_artist As String = String.Empty
    Private m_title As String = String.Empty
    Private m_album As String = String.Empty
    Private m_year As Short?
    Private m_comment As String = String.Empty
    Private m_tracknum As Short?
    Private m_trackcount As Short?

    ' other
    Private m_exists_in_file As Boolean

    Private m_frames As ID3FrameCollection ' holds a collection of the frames read by the reader
    Private m_min_padding_size As Integer = 128
    Private m_max_padding_size As Integer = 1024
    Private m_version As ID3v2TagVersions

#End Region

#Region " ___ Constructor ___ "
    '''---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Instantiates the ID3v2Tag object for an mp3 file.
    ''' </summary>
    ''' <param name="reader">BinaryReader object for reading the file.</param>
    ''' <param name="filePath">Name (full path) of mp3 file containing the tag.</param>
    ''' <param name="tagEnd">End of tag location.</param>
    '''---------------------------------------------------------------------------------------
    Friend Sub New(ByVal reader As BinaryReader, ByVal filePath As String, ByRef tagEnd As Long)

        ' create the frame collection
        m_frames = New ID3FrameCollection(Me)

        ' set path of file that holds the tag
        m_file_path = filePath

        ' attempt to read the data in the tag header
        Try

            ' check to see if this is an id3v2 tag
            If New String(reader.ReadChars(3)) = "ID3" Then ' id3v2 tag (or btr created)

                ' ok, attempt to read the version (safe to cast, filtered to 0-255)
                ' note:  No BitConverter.ToByte() while reading tags - why?  
                ' Because you end up using BitConverter.GetBytes() when writing out tags, 
                ' and that returns a byte array of length 1 when a byte is passed.  Ack!
                Dim majorVersion As Byte = reader.ReadByte
                Dim revision As Byte = reader.ReadByte

                ' store value of tag flags
                m_flags = reader.ReadByte

                ' set the tag version
                m_version = CType(majorVersion, ID3v2TagVersions)

                ' read tag based on version
                Select Case m_version
                    Case ID3v2TagVersions.ID3v22
                        readID3v22Tag(reader, tagEnd)
                    Case ID3v2TagVersions.ID3v23
                        readID3v23Tag(reader, tagEnd)
                    Case Else
                        Throw New ID3v2VersionException(majorVersion, revision)
                End Select

            Else ' no id3v2 tag

                ' set version to default
                ' NOTE:  this will be used to create a tag, if needed
                '        during a tag write later!
                m_version = ID3v2TagVersions.ID3v23 ' current version

            End If

        Catch ex As ID3TagException
            m_exceptions.Add(ex)
        End Try

    End Sub
#End Region

#Region " ___ Private Methods ___ "

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Read in id3v2.2 tag.
    ''' </summary>
    ''' <param name="reader">BinaryReader to use for reading data.</param>
    ''' <param name="tagEnd">End of tag location.</param>
    '''---------------------------------------------------------------------------------------
    Friend Sub readID3v22Tag(ByVal reader As BinaryReader, ByRef tagEnd As Long)

        ' check for unsync flag
        If (m_flags And 128) = 128 Then ' unsync bit is set - turn it off

            ' turn off unsync tag flag
            ' 01111111
            m_flags = CByte(m_flags Xor 128)

            ' add an exception
            m_exceptions.Add(New ID3v2UnsynchronizationException)

            ' set flag to indicate unsync 
            m_unsyncenabled = True

        End If

        ' check for compression flag (if set, then throw exception)
        Dim bln_compressed As Boolean = ((m_flags And 64) = 64)
        If bln_compressed Then Throw New ID3v22CompressionException

        ' set this flag to indicate all tags made it to this point
        ' are actually in the file
        m_exists_in_file = True

        ' get size indicator
        Dim size_bytes As ID3v2SizeBytes
        size_bytes.Byte0 = reader.ReadByte
        size_bytes.Byte1 = reader.ReadByte
        size_bytes.Byte2 = reader.ReadByte
        size_bytes.Byte3 = reader.ReadByte

        ' set flag for no ext header
        m_ext_hdr_present = False

        ' decode size into bytes
        Dim int_size As Long = decodeID3v2Size(size_bytes)

        ' read the rest of the tag into memory
        Dim raw_bytes() As Byte = reader.ReadBytes(boundedReadCount(reader.BaseStream, int_size))

        ' remove unsync
        If m_unsyncenabled Then raw_bytes = removeUnsync(raw_bytes)

        ' create memorystream and binary reader for reading frame data
        Dim ms As MemoryStream = New MemoryStream(raw_bytes)
        Dim br As BinaryReader = New BinaryReader(ms, getISO88591Encoding())

        ' initialize holder strings
        Dim frame_id As String = String.Empty

        ' initialize counter for reading tag (tag_size + header 10 bytes)
        Dim bytesRead As Long = 0
        Do

            ' declare variables to hold tag values
            Dim frame_size As Integer

            ' get the frame id (safe to cast)
            Try
                ' read the frame id
                frame_id = New String(br.ReadChars(3))

                ' so, first, check to see if we're at the beginning of the padding portion
                ' of the file.  In other words, we want to make sure this frame has
                ' an identifier.  If so, then process it.  If not, move on
                If frame_id.Trim(Chr(0)) = String.Empty Then Exit Do

                ' get the frame length
                Dim size_byte_0 As Byte = br.ReadByte()
                Dim size_byte_1 As Byte = br.ReadByte()
                Dim size_byte_2 As Byte = br.ReadByte()

                ' decode the frame size
                frame_size = ThreeBytesToInteger(size_byte_0, size_byte_1, size_byte_2)

            Catch ex As Exception
                ' when the frame header is invalid, throw an exception
                ' note:  this happens on about 1 percent of mp3 files floating around
                Throw New ID3v2InvalidFrameHeaderException(frame_id)
            End Try

            ' process the frame if it has content
            If frame_size > 0 Then

                ' read the rest of the frame
                ' note:  frame size should NEVER be larger than (total tag size - amount we've already read)
                Dim raw_frame_bytes() As Byte
                Try
                    raw_frame_bytes = br.ReadBytes(boundedReadCount(ms, frame_size))
                Catch ex As OutOfMemoryException

                    ' set tag end location to end of tag (hdr itself is 10 bytes)
                    tagEnd = SizeIndicatorBytes + int_size - 1

                    ' throw exception
                    Throw New ID3v2InvalidFrameLengthException(frame_size, frameIDToFrameType22(frame_id))

                End Try

                ' convert the byte[] of the frame into a valid frame
                Dim frame As ID3v2Frame = decodeNextID3v2FrameBytes(raw_frame_bytes, frame_id)
                frame.FrameFlags = Nothing

                ' add frame to collection
                m_frames.Add(frame)

            End If

            ' increment counter to keep track of how many tags we've read
            ' note:  add in the size of the tag header also
            bytesRead += 6 + CLng(frame_size)

        Loop While bytesRead < int_size

        ' now, make sure we're actually at the end of the tag
        ' note:  skip over the padding bytes until the end of the tag is reached
        Dim nextByte As Byte
        Do
            ' read a byte
            nextByte = reader.ReadByte()

        Loop While nextByte = PaddingByte()

        ' set the end location of tag to the last byte before
        ' the first byte of the next frame
        tagEnd = reader.BaseStream.Position - 2

        ' set this so we end up with the starting location
        ' of the next byte after the tag
        m_tagend_offset = tagEnd + 1

    End Sub

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Reads the raw bytes a 2.3 tag into frame-type objects. 
    ''' </summary>
    ''' <param name="reader">BinaryReader to read id3v2 bytes from.</param>
    ''' <param name="tagEnd">End of tag location.</param>
    ''' <remarks>
    ''' An ID3v2Tag object contains zero or more (at larger sizes) ID3v2Frames.
    ''' A frame begins with a length indicator that is the size of the entire 
    ''' frame including the header (10 bytes).  
    ''' </remarks>
    '''---------------------------------------------------------------------------------------
    Friend Sub readID3v23Tag(ByVal reader As BinaryReader, ByRef tagEnd As Long)

        ' check for unsync flag
        If (m_flags And 128) = 128 Then ' unsync bit is set - turn it off

            ' turn off unsync tag flag
            ' 01111111
            m_flags = CByte(m_flags Xor 128)

            ' add an exception
            m_exceptions.Add(New ID3v2UnsynchronizationException)

            ' set flag to indicate unsync 
            m_unsyncenabled = True

        End If

        ' check for extended header presence
        m_ext_hdr_present = ((m_flags And 64) = 64)

        ' set this flag to indicate all tags made it to this point
        ' are actually in the file
        m_exists_in_file = True

        ' get size indicator
        Dim size_bytes As ID3v2SizeBytes
        size_bytes.Byte0 = reader.ReadByte
        size_bytes.Byte1 = reader.ReadByte
        size_bytes.Byte2 = reader.ReadByte
        size_bytes.Byte3 = reader.ReadByte

        ' decode size into bytes
        Dim int_size As Long

        ' are we in the presence of an extended header?
        If m_ext_hdr_present Then

            ' reset flag to no ext hdr in case an exception is thrown or we return early
            m_flags = CByte(m_flags - 64)

            ' attempt to read
            Try

                ' read the size of the extended header (is 4 bytes always?)
                Dim extheader_size_arr() As Byte = reader.ReadBytes(4)

                ' convert the extended header size to an int
                Dim extheader_size As Integer = ConvertFromBigEndian32(extheader_size_arr)

                ' the extended header has to fit inside the tag
                If extheader_size < 0 OrElse extheader_size > decodeID3v2Size(size_bytes) - 4 Then
                    Throw New ID3v23ExtendedHeaderException
                End If

                ' read the number of bytes total
                ' note (just for kicks) - the size of the tag excludes the size bytes of the
                '                         tag header, not bytes in the ext header, and (in v2.3 anyway)
                '                         the ext header will always be 10 bytes.
                Dim raw_ext_header_bytes() As Byte = reader.ReadBytes(boundedReadCount(reader.BaseStream, extheader_size))

                ' now, get the size of the tag frames (without the header size and the ext header size)
                int_size = decodeID3v2Size(size_bytes) - 4 - extheader_size

            Catch ex As OutOfMemoryException
                Throw New ID3v23ExtendedHeaderException
            End Try

        Else ' no ext header - just get frames size

            ' decode size into bytes
            int_size = decodeID3v2Size(size_bytes)

        End If

        ' read the rest of the tag into memory
        Dim raw_bytes() As Byte = reader.ReadBytes(boundedReadCount(reader.BaseStream, int_size))

        ' remove unsync
        If m_unsyncenabled Then raw_bytes = removeUnsync(raw_bytes)

        ' create memorystream and binary reader for reading frame data
        Dim ms As MemoryStream = New MemoryStream(raw_bytes)
        Dim br As BinaryReader = New BinaryReader(ms, getISO88591Encoding())

        ' initialize holder strings
        Dim frame_id As String = String.Empty

        ' initialize counter for reading tag (tag_size + header 10 bytes)
        Dim bytesRead As Long = 0
        Do

            ' declare variables to hold tag values
            Dim frame_size As Integer
            Dim frame_flag_byte_1 As Byte
            Dim frame_flag_byte_2 As Byte

            ' get the frame id
            Try
                ' read the frame id
                frame_id = New String(br.ReadChars(4))

                ' so, first, check to see if we're at the beginning of the padding portion
                ' of the file.  In other words, we want to make sure this frame has
                ' an identifier.  If so, then process it.  If not, move on
                If frame_id.Trim(Chr(0)) = String.Empty Then Exit Do

                ' get the frame length
                Dim frame_size_arr() As Byte = br.ReadBytes(4)

                ' decode the frame size
                frame_size = ConvertFromBigEndian32(frame_size_arr)

                ' read two-byte frame flag
                frame_flag_byte_1 = br.ReadByte()
                frame_flag_byte_2 = br.ReadByte()

            Catch ex As Exception

                ' when the frame header is invalid, throw an exception
                ' note:  this happens on about 1 percent of mp3 files floating around
                Throw New ID3v2InvalidFrameHeaderException(frame_id)

            End Try

            ' check it out for fun
            If frame_size > 0 Then

                ' create the flag object
                Dim flags As ID3v23FrameFlags = New ID3v23FrameFlags(frame_flag_byte_1, frame_flag_byte_2)

                ' read the rest of the frame
                ' note:  frame size should NEVER be larger than (total tag size - amount we've already read)
                Dim raw_frame_bytes() As Byte
                Try
                    raw_frame_bytes = br.ReadBytes(boundedReadCount(ms, frame_size))
                Catch ex As OutOfMemoryException

                    ' set tag end location to end of tag (hdr itself is 10 bytes)
                    tagEnd = SizeIndicatorBytes + int_size - 1

                    ' throw exception
                    Throw New ID3v2InvalidFrameLengthException(frame_size, frameIDToFrameType23(frame_id))

                End Try

                ' convert frame_id to the proper frame type
                Dim frame As ID3v2Frame = decodeNextID3v2FrameBytes(raw_frame_bytes, frame_id, flags)

                ' attach flag object to frame
                frame.FrameFlags = flags

                ' add frame to the collection
                m_frames.Add(frame)

            End If

            ' increment counter to keep track of how many tags we've read
            ' note:  add in the size of the tag header also
            bytesRead += 10 + CLng(frame_size)

        Loop While bytesRead < int_size

        ' now, we want to read the padding, so just skip over all
        ' the bytes until the end of the tag is reached
        Dim nextByte As Byte
        Do

            ' read a byte
            nextByte = reader.ReadByte()

        Loop While nextByte = PaddingByte()

        ' load the end location of tag to the last byte before
        ' the first byte of the next frame
        tagEnd = reader.BaseStream.Position - 2

        ' set this so we end up with the starting location
        ' of the next byte after the tag
        m_tagend_offset = tagEnd + 1

    End Sub

#End Region

#Region " ___ Properties ___ "

    Public ReadOnly Property Version() As ID3v2TagVersions

        Get

            ' send it back so who wants it can have it
            Return m_version

        End Get

    End Property

    ''' <summary>
    ''' Removes unsync from the passed bytes.
    ''' </summary>
    ''' <param name="bytes">Array of bytes with unsync present.</param>
    ''' <returns>An array of bytes with unsync removed.</returns>
    Private Function removeUnsync(ByVal bytes() As Byte) As Byte()

        ' start at index 0
        Dim start As Integer = 0

        ' convert the array into an arraylist so we can manipulate it more easily
        Dim byteList As New ArrayList(bytes)

        ' holder for index of unsync tag to remove
        Dim ffIndex As Integer

        ' remove the unsync
        Do

            ' remove the first instance of an 255 byte to the right of the start point
            ' and immediately followed by a zero byte
            ffIndex = getFirstFFFollowedByZero(byteList, start)

            ' look for at least one to remove
            If ffIndex > -1 Then

                ' remove the element to the right of the 255 found
                byteList.RemoveAt(ffIndex + 1)

                ' set the start index for the next loop: the byte after the 255 may be another 255
                start = ffIndex + 1

            End If

        Loop While ffIndex <> -1

        ' convert it to bytes and send it back
        Return CType(byteList.ToArray(GetType(Byte)), Byte())

    End Function

    ''' <summary>
    ''' Return the index of the first unsync 
    ''' to the right of the starting point
    ''' and immediately followed by a zero.
    ''' </summary>
    ''' <param name="bytes">Array of bytes to examine.</param>
    ''' <param name="start">Starting index to examine (left to right).</param>
    ''' <returns>Index of first unsync, -1 if not found.</returns>
    Private Function getFirstFFFollowedByZero(ByVal bytes As ArrayList, ByVal start As Integer) As Integer

        ' get to work
        If start < bytes.Count Then

            ' look for unsync to the right of the start point
            Dim idx As Integer = bytes.IndexOf(CByte(255), start)

            ' was it found?
            If idx > -1 Then ' yes

                ' is the next byte empty?
                If (idx + 1 < bytes.Count) AndAlso (CType(bytes(idx + 1), Byte) = 0) Then ' '00' found after ff
                    Return idx
                Else ' '00' not found after '255' found
                    Return getFirstFFFollowedByZero(bytes, idx + 1)
                End If

            Else ' not found at all from point to right of start

                Return -1

            End If

        Else ' point is index beyond end of array

            ' sure, whatever, dude...
            Return -1

        End If

    End Function


    Public Property Album() As String Implements ITag.Album
        Get

            Return m_album

        End Get
        Set(ByVal value As String)

            ' update global
            m_album = value

            ' update frames
            ' note:  what if a tag is read in without a known frametype?
            Dim myframetype As SingleInstanceID3v2FrameTypes
            Select Case Version
                Case ID3v2TagVersions.ID3v23
                    myframetype = SingleInstanceID3v2FrameTypes.ID3v23Album
                Case ID3v2TagVersions.ID3v22
                    myframetype = SingleInstanceID3v2FrameTypes.ID3v22Album
                Case Else
                    Throw New InvalidEnumerationException(Version)
            End Select

            ' set property
            ' note:  if it no exist, then create it and add it
            CType(m_frames.GetFrame(myframetype, True), ID3v2AlbumFrame).Album = value

        End Set

    End Property

    Public Property Artist() As String Implements ITag.Artist
        Get

            Return m_artist

        End Get
        Set(ByVal value As String)

            ' update global
            m_artist = value

            ' update frames
            ' note:  what if a tag is read in without a known frametype?
            Dim myframetype As SingleInstanceID3v2FrameTypes
            Select Case Version
                Case ID3v2TagVersions.ID3v23
                    myframetype = SingleInstanceID3v2FrameTypes.ID3v23Artist
                Case ID3v2TagVersions.ID3v22
                    myframetype = SingleInstanceID3v2FrameTypes.ID3v22Artist
                Case Else
                    Throw New InvalidEnumerationException(Version)
            End Select

            ' set property
            ' note:  if it no exist, then create it and add it
            CType(m_frames.GetFrame(myframetype, True), ID3v2ArtistFrame).Artist = value

        End Set

    End Property

    Public Property Title() As String Implements ITag.Title
        Get

            Return m_title

        End Get
        Set(ByVal value As String)

            ' update global
            m_title = value

            ' update frames
            ' note:  what if a tag is read in without a known frametype?
            Dim myframetype As SingleInstanceID3v2FrameTypes
            Select Case Version
                Case ID3v2TagVersions.ID3v23
                    myframetype = SingleInstanceID3v2FrameTypes.ID3v23Title
                Case ID3v2TagVersions.ID3v22
                    myframetype = SingleInstanceID3v2FrameTypes.ID3v22Title
                Case Else
                    Throw New InvalidEnumerationException(Version)
            End Select

            ' set property
            ' note:  if it no exist, then create it and add it
            CType(m_frames.GetFrame(myframetype, True), ID3v2TitleFrame).Title = value

        End Set
    End Property

    Public Property Comments() As String Implements ITag.Comments
        Get

            Return m_comment

        End Get
        Set(ByVal value As String)

            ' update global
            m_comment = value

            ' set property
            ' note:  if it no exist, then create it and add it
            m_frames.SetComments(String.Empty, value)

        End Set

    End Property

    Public Property TrackNum() As Short?
        Get

            Return m_tracknum

        End Get
        Set(ByVal value As Short?)

            ' update global
            m_tracknum = value

            ' update frames (overkill, but whatever)
            ' note:  what if a tag is read in without a known frametype?
            Dim myframetype As SingleInstanceID3v2FrameTypes
            Select Case Version
                Case ID3v2TagVersions.ID3v23
                    myframetype = SingleInstanceID3v2FrameTypes.ID3v23TrackNum
                Case ID3v2TagVersions.ID3v22
                    myframetype = SingleInstanceID3v2FrameTypes.ID3v22TrackNum
                Case Else
                    Throw New InvalidEnumerationException(Version)
            End Select

            ' set property
            ' note:  if it no exist, then create it and add it
            CType(m_frames.GetFrame(myframetype, True), ID3v2TrackNumFrame).TrackNum = value

        End Set
    End Property

    Public Sub SetTrackNum(ByVal value As String)

        ' update frames (overkill, but whatever)
        ' note:  what if a tag is read in without a known frametype?
        Dim myframetype As SingleInstanceID3v2FrameTypes
        Select Case Version
            Case ID3v2TagVersions.ID3v23
                myframetype = SingleInstanceID3v2FrameTypes.ID3v23TrackNum
            Case ID3v2TagVersions.ID3v22
                myframetype = SingleInstanceID3v2FrameTypes.ID3v22TrackNum
            Case Else
                Throw New InvalidEnumerationException(Version)
        End Select

        ' set property
        ' note:  if it no exist, then create it and add it
        Dim tracknumframe As ID3v2TrackNumFrame = CType(m_frames.GetFrame(myframetype, True), ID3v2TrackNumFrame)

        ' track the value
        Dim val As Short?

        ' attempt to get it
        Try
            val = ToNullableShort(value)
        Catch ex As FormatException
            Throw New ID3v2TrackNumFormatException(tracknumframe, value)
        Catch ex As OverflowException
            Throw New ID3v2TrackNumFormatException(tracknumframe, value)
        End Try

        ' update
        tracknumframe.TrackNum = val

        ' set metadata value
        m_tracknum = val

    End Sub

    Public Property TrackCount() As Short?
        Get

            Return m_trackcount

        End Get
        Set(ByVal value As Short?)

            ' update global
            m_trackcount = value

            ' update frames (overkill, but whatever)
            ' note:  what if a tag is read in without a known frametype?
            Dim myframetype As SingleInstanceID3v2FrameTypes
            Select Case Version
                Case ID3v2TagVersions.ID3v23
                    myframetype = SingleInstanceID3v2FrameTypes.ID3v23TrackNum
                Case ID3v2TagVersions.ID3v22
                    myframetype = SingleInstanceID3v2FrameTypes.ID3v22TrackNum
                Case Else
                    Throw New InvalidEnumerationException(Version)
            End Select

            ' set property
            ' note:  if it no exist, then create it and add it
            CType(m_frames.GetFrame(myframetype, True), ID3v2TrackNumFrame).TrackCount = value

        End Set

    End Property

    Public Sub SetTrackCount(ByVal value As String)

        ' update frames (overkill, but whatever)
        ' note:  what if a tag is read in without a known frametype?
        Dim myframetype As SingleInstanceID3v2FrameTypes
        Select Case Version
            Case ID3v2TagVersions.ID3v23
                myframetype = SingleInstanceID3v2FrameTypes.ID3v23TrackNum
            Case ID3v2TagVersions.ID3v22
                myframetype = SingleInstanceID3v2FrameTypes.ID3v22TrackNum
            Case Else
                Throw New InvalidEnumerationException(Version)
        End Select

        ' set property
        ' note:  if it no exist, then create it and add it
        Dim trackcountframe As ID3v2TrackNumFrame = CType(m_frames.GetFrame(myframetype, True), ID3v2TrackNumFrame)

        ' track the value
        Dim val As Short?

        ' attempt to get it
        Try
            val = ToNullableShort(value)
        Catch ex As FormatException
            Throw New ID3v2TrackCountFormatException(trackcountframe, value)
        Catch ex As OverflowException
            Throw New ID3v2TrackCountFormatException(trackcountframe, value)
        End Try

        ' update
        trackcountframe.TrackCount = val

        ' set metadata value
        m_trackcount = val

    End Sub

    Public Property Year() As Short? Implements ITag.Year
        Get

            Return m_year

        End Get
        Set(ByVal value As Short?)

            ' update global
            m_year = value

            ' update frames
            ' note:  what if a tag is read in without a known frametype?
            Dim myframetype As SingleInstanceID3v2FrameTypes
            Select Case Version
                Case ID3v2TagVersions.ID3v23
                    myframetype = SingleInstanceID3v2FrameTypes.ID3v23Year
                Case ID3v2TagVersions.ID3v22
                    myframetype = SingleInstanceID3v2FrameTypes.ID3v22Year
                Case Else
                    Throw New InvalidEnumerationException(Version)
            End Select

            ' set property
            ' note:  if it no exist, then create it and add it
            CType(m_frames.GetFrame(myframetype, True), ID3v2YearFrame).Year = value

        End Set
    End Property

    Public Sub SetYear(ByVal value As String)

        ' update frames
        ' note:  what if a tag is read in without a known frametype?
        Dim myframetype As SingleInstanceID3v2FrameTypes
        Select Case Version
            Case ID3v2TagVersions.ID3v23
                myframetype = SingleInstanceID3v2FrameTypes.ID3v23Year
            Case ID3v2TagVersions.ID3v22
                myframetype = SingleInstanceID3v2FrameTypes.ID3v22Year
            Case Else
                Throw New InvalidEnumerationException(Version)
        End Select

        ' set property
        ' note:  if it no exist, then create it and add it
        Dim yearframe As ID3v2YearFrame = CType(m_frames.GetFrame(myframetype, True), ID3v2YearFrame)

        ' track the value
        Dim val As Short?

        ' attempt to get it
        Try
            val = ToNullableShort(value)
        Catch ex As FormatException
            Throw New ID3YearFormatException(yearframe, value)
        Catch ex As OverflowException
            Throw New ID3YearFormatException(yearframe, value)
        End Try

        ' update
        yearframe.Year = val

        ' set metadata value
        m_year = val

    End Sub


    Public Property IsCover() As Boolean
        Get

            ' see if a frame exists
            Dim frame As ID3v2GenreFrame = getGenreFrame()

            ' return it
            Return (Not frame Is Nothing) AndAlso frame.IsCover

        End Get
        Set(ByVal value As Boolean)

            ' see if a frame exists
            Dim frame As ID3v2GenreFrame = getGenreFrame()

            ' update or create and add it
            If Not frame Is Nothing Then
                frame.IsCover = value
            Else
                Dim newframe As ID3v2GenreFrame = newGenreFrame()
                newframe.IsCover = value
                m_frames.Add(newframe)
            End If

        End Set
    End Property

    Public Property IsRemix() As Boolean
        Get

            ' see if a frame exists
            Dim frame As ID3v2GenreFrame = getGenreFrame()

            ' return it
            Return (Not frame Is Nothing) AndAlso frame.IsRemix

        End Get
        Set(ByVal value As Boolean)

            ' see if a frame exists
            Dim frame As ID3v2GenreFrame = getGenreFrame()

            ' update or create and add it
            If Not frame Is Nothing Then
                frame.IsRemix = value
            Else
                Dim newframe As ID3v2GenreFrame = newGenreFrame()
                newframe.IsRemix = value
                m_frames.Add(newframe)
            End If

        End Set
    End Property

    Public Property Genre() As String
        Get

            ' see if a frame exists
            Dim frame As ID3v2GenreFrame = getGenreFrame()

            ' return it
            If Not frame Is Nothing Then
                Return frame.Genre
            Else
                Return String.Empty
            End If

        End Get
        Set(ByVal value As String)

            ' see if a frame exists
            Dim frame As ID3v2GenreFrame = getGenreFrame()

            ' update or create and add it
            If Not frame Is Nothing Then
                frame.Genre = value
            Else ' genre frame does not exist
                If value <> String.Empty Then 'only add if not empty
                    Dim newframe As ID3v2GenreFrame = newGenreFrame()
                    newframe.Genre = value
                    m_frames.Add(newframe)
                End If
            End If

        End Set
    End Property

    Public ReadOnly Property ExistsInFile() As Boolean
        Get
            Return m_exists_in_file
        End Get
    End Property

#End Region

#Region " ___ Public Methods ___ "

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the correct object for the passed 2.3 frame type.
    ''' </summary>
    ''' <param name="frameBytes">Raw frame in byte array form.</param>
    ''' <param name="frameId">Four character frame id.</param>
    ''' <param name="flags">Flags of the frame.</param>
    ''' <returns>The object for the frame relevant to the passed 4 char id.</returns>
    '''---------------------------------------------------------------------------------------
    Private Function decodeNextID3v2FrameBytes(ByVal frameBytes() As Byte, ByVal frameId As String, ByVal flags As ID3v23FrameFlags) As ID3v2Frame

        ' check for encryption or compression
        If flags.Compressed OrElse flags.Encrypted Then

            Dim frame As ID3v2Frame = New ID3v23EncryptedCompressedFrame(frameIDToFrameType23(frameId), frameId, frameBytes)

            If flags.Compressed Then
                frame.Exceptions.Add(New ID3v2FrameCompressedException(frameIDToFrameType23(frameId)))
            End If

            If flags.Encrypted Then
                frame.Exceptions.Add(New ID3v2FrameEncryptedException(frameIDToFrameType23(frameId)))
            End If

            Return frame

        Else ' neither encrypted nor compressed

            Select Case frameId
                Case "TIT2"
                    Dim frame As ID3v23TitleFrame = New ID3v23TitleFrame(frameBytes)
                    m_title = frame.Title
                    Return frame
                Case "TPE1"
                    Dim frame As ID3v23ArtistFrame = New ID3v23ArtistFrame(frameBytes)
                    m_artist = frame.Artist
                    Return frame
                Case "TALB"
                    Dim frame As ID3v23AlbumFrame = New ID3v23AlbumFrame(frameBytes)
                    m_album = frame.Album
                    Return frame
                Case "TCON"
                    Return New ID3v23GenreFrame(frameBytes)
                Case "TYER"
                    Dim frame As ID3v23YearFrame = New ID3v23YearFrame(frameBytes)
                    m_year = frame.Year
                    Return frame
                Case "TRCK"
                    Dim frame As ID3v23TrackNumFrame = New ID3v23TrackNumFrame(frameBytes)
                    m_tracknum = frame.TrackNum
                    m_trackcount = frame.TrackCount
                    Return frame
                Case "COMM"
                    Dim frame As ID3v23CommentsFrame = New ID3v23CommentsFrame(frameBytes)
                    If frame.Description = String.Empty Then
                        m_comment = frame.Comments
                    End If
                    Return frame
                Case "APIC"
                    Return New ID3v23PictureFrame(frameBytes)
                Case "PRIV"
                    Return New ID3v23PrivateFrame(frameBytes)
                Case "USLT"
                    Return New ID3v23UnsynchedLyricsFrame(frameBytes)
                Case "TBPM"
                    Return New ID3v23BeatsPerMinuteFrame(frameBytes)
                Case "TCOM"
                    Return New ID3v23ComposersFrame(frameBytes)
                Case "TCOP"
                    Return New ID3v23CopyrightMessageFrame(frameBytes)
                Case "TDLY"
                    Return New ID3v23PlaylistDelayMillisecondsFrame(frameBytes)
                Case "TENC"
                    Return New ID3v23EncodedByFrame(frameBytes)
                Case "TEXT"
                    Return New ID3v23LyricistFrame(frameBytes)
                Case "TFLT"
                    Return New ID3v23FileTypeFrame(frameBytes)
                Case "TIME"
                    Return New ID3v23DurationHoursMinutesFrame(frameBytes)
                Case "TIT1"
                    Return New ID3v23ContentGroupDescriptionFrame(frameBytes)
                Case "TIT3"
                    Return New ID3v23SubtitleFrame(frameBytes)
                Case "TKEY"
                    Return New ID3v23InitialKeyFrame(frameBytes)
                Case "TLAN"
                    Return New ID3v23LanguagesFrame(frameBytes)
                Case "TLEN"
                    Return New ID3v23DurationMillisecondsFrame(frameBytes)
                Case "TMED"
                    Return New ID3v23MediaTypeFrame(frameBytes)
                Case "TOAL"
                    Return New ID3v23OriginalAlbumFrame(frameBytes)
                Case "TOFN"
                    Return New ID3v23OriginalFileNameFrame(frameBytes)
                Case "TOLY"
                    Return New ID3v23OriginalLyricistFrame(frameBytes)
                Case "TOPE"
                    Return New ID3v23OriginalArtistFrame(frameBytes)
                Case "TORY"
                    Return New ID3v23OriginalYearFrame(frameBytes)
                Case "TOWN"
                    Return New ID3v23FileOwnerFrame(frameBytes)
                Case "TPE2"
                    Return New ID3v23BandFrame(frameBytes)
                Case "TPE3"
                    Return New ID3v23ConductorFrame(frameBytes)
                Case "TPE4"
                    Return New ID3v23InterpretedByFrame(frameBytes)
                Case "TPOS"
                    Return New ID3v23PartOfSetFrame(frameBytes)
                Case "TPUB"
                    Return New ID3v23PublisherFrame(frameBytes)
                Case "TRDA"
                    Return New ID3v23RecordingDatesFrame(frameBytes)
                Case "TRSN"
                    Return New ID3v23InternetRadioStationNameFrame(frameBytes)
                Case "TRSO"
                    Return New ID3v23InternetRadioStationOwnerFrame(frameBytes)
                Case "TSIZ"
                    Return New ID3v23SizeBytesFrame(frameBytes)
                Case "TSRC"
                    Return New ID3v23InternationalStandardRecordingCodeFrame(frameBytes)
                Case "TSSE"
                    Return New ID3v23EncoderSettingsFrame(frameBytes)
                Case "TXXX"
                    Return New ID3v23UserDefinedTextFrame(frameBytes)
                Case "WCOM"
                    Return New ID3v23CommercialInformationWebAddressFrame(frameBytes)
                Case "WCOP"
                    Return New ID3v23CopyrightInformationWebAddressFrame(frameBytes)
                Case "WOAF"
                    Return New ID3v23OfficialAudioFileWebAddressFrame(frameBytes)
                Case "WOAR"
                    Return New ID3v23OfficialArtistWebAddressFrame(frameBytes)
                Case "WOAS"
                    Return New ID3v23OfficialAudioSourceWebAddressFrame(frameBytes)
                Case "WORS"
                    Return New ID3v23OfficialInternetRadioStationWebAddressFrame(frameBytes)
                Case "WPAY"
                    Return New ID3v23PaymentWebAddressFrame(frameBytes)
                Case "WPUB"
                    Return New ID3v23PublisherWebAddressFrame(frameBytes)
                Case "WXXX"
                    Return New ID3v23UserDefinedWebAddressFrame(frameBytes)
                Case "POPM"
                    Return New ID3v23PopularimeterFrame(frameBytes)
                Case "PCNT"
                    Return New ID3v23PlayCounterFrame(frameBytes)
                Case "GEOB"
                    Return New ID3v23GeneralEncapsulatedObjectFrame(frameBytes)
                Case "UFID"
                    Return New ID3v23UniqueFileIDFrame(frameBytes)
                Case "IPLS"
                    Return New ID3v23InvolvedPeopleListFrame(frameBytes)
                Case "USER"
                    Return New ID3v23TermsOfUseFrame(frameBytes)
                Case "MCDI"
                    Return New ID3v23CompactDiscIdentifierFrame(frameBytes)
                Case "TDAT"
                    Return New ID3v23RecordingDayMonthFrame(frameBytes)
                Case "AENC"
                    Return New ID3v23AudioEncryptionFrame(frameBytes)
                Case "COMR"
                    Return New ID3v23CommercialFrame(frameBytes)
                Case "ENCR"
                    Return New ID3v23EncryptionMethodRegistrationFrame(frameBytes)
                Case "EQUA"
                    Return New ID3v23EqualizationFrame(frameBytes)
                Case "ETCO"
                    Return New ID3v23EventTimingCodesFrame(frameBytes)
                Case "GRID"
                    Return New ID3v23GroupIdentificationRegistrationFrame(frameBytes)
                Case "LINK"
                    Return New ID3v23LinkedInformationFrame(frameBytes)
                Case "MLLT"
                    Return New ID3v23MPEGLocationLookupTableFrame(frameBytes)
                Case "OWNE"
                    Return New ID3v23OwnershipFrame(frameBytes)
                Case "POSS"
                    Return New ID3v23PositionSychronizationFrame(frameBytes)
                Case "RBUF"
                    Return New ID3v23RecommendedBufferSizeFrame(frameBytes)
                Case "RVAD"
                    Return New ID3v23RelativeVolumeAdjustmentFrame(frameBytes)
                Case "RVRB"
                    Return New ID3v23ReverbFrame(frameBytes)
                Case "SYLT"
                    Return New ID3v23SynchronizedLyricsFrame(frameBytes)
                Case "SYTC"
                    Return New ID3v23SynchronizedTempoCodesFrame(frameBytes)
                Case Else
                    Return New ID3v23NonStandardFrame(frameId, frameBytes)
            End Select

        End If

    End Function

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the correct object for the passed 2.2 frame type.
    ''' </summary>
    ''' <param name="frameBytes">Raw frame in byte array form.</param>
    ''' <param name="frameId">Three character frame id.</param>
    ''' <returns>The object for the frame relevant to the passed 3 char id.</returns>
    '''---------------------------------------------------------------------------------------
    Private Function decodeNextID3v2FrameBytes(ByVal frameBytes() As Byte, ByVal frameId As String) As ID3v2Frame

        Select Case frameId
            Case "TT2"
                Dim frame As ID3v22TitleFrame = New ID3v22TitleFrame(frameBytes)
                m_title = frame.Title
                Return frame
            Case "TP1"
                Dim frame As ID3v22ArtistFrame = New ID3v22ArtistFrame(frameBytes)
                m_artist = frame.Artist
                Return frame
            Case "TAL"
                Dim frame As ID3v22AlbumFrame = New ID3v22AlbumFrame(frameBytes)
                m_album = frame.Album
                Return frame
            Case "TRK"
                Dim frame As ID3v22TrackNumFrame = New ID3v22TrackNumFrame(frameBytes)
                m_tracknum = frame.TrackNum
                m_trackcount = frame.TrackCount
                Return frame
            Case "TYE"
                Dim frame As ID3v22YearFrame = New ID3v22YearFrame(frameBytes)
                m_year = frame.Year
                Return frame
            Case "TCO"
                Return New ID3v22GenreFrame(frameBytes)
            Case "COM"
                Dim frame As ID3v22CommentsFrame = New ID3v22CommentsFrame(frameBytes)
                If frame.Description = String.Empty Then
                    m_comment = frame.Comments
                End If
                Return frame
            Case "TCM"
                Return New ID3v22ComposersFrame(frameBytes)
            Case "TEN"
                Return New ID3v22EncodedByFrame(frameBytes)
            Case "ULT"
                Return New ID3v22UnsynchedLyricsFrame(frameBytes)
            Case "TPA"
                Return New ID3v22PartOfSetFrame(frameBytes)
            Case "CRM"
                Return New ID3v22EncryptedMetaFrame(frameBytes)
            Case "PIC"
                Return New ID3v22PictureFrame(frameBytes)
            Case "CRA"
                Return New ID3v22AudioEncryptionFrame(frameBytes)
            Case "TBP"
                Return New ID3v22BeatsPerMinuteFrame(frameBytes)
            Case "TCR"
                Return New ID3v22CopyrightMessageFrame(frameBytes)
            Case "TDY"
                Return New ID3v22PlaylistDelayMillisecondsFrame(frameBytes)
            Case "TXT"
                Return New ID3v22LyricistFrame(frameBytes)
            Case "TFT"
                Return New ID3v22FileTypeFrame(frameBytes)
            Case "TIM"
                Return New ID3v22DurationHoursMinutesFrame(frameBytes)
            Case "TT1"
                Return New ID3v22ContentGroupDescriptionFrame(frameBytes)
            Case "TT3"
                Return New ID3v22SubtitleFrame(frameBytes)
            Case "TKE"
                Return New ID3v22InitialKeyFrame(frameBytes)
            Case "TLA"
                Return New ID3v22LanguagesFrame(frameBytes)
            Case "TLE"
                Return New ID3v22DurationMillisecondsFrame(frameBytes)
            Case "TMT"
                Return New ID3v22MediaTypeFrame(frameBytes)
            Case "TOT"
                Return New ID3v22OriginalAlbumFrame(frameBytes)
            Case "TOF"
                Return New ID3v22OriginalFileNameFrame(frameBytes)
            Case "TOL"
                Return New ID3v22OriginalLyricistFrame(frameBytes)
            Case "TOA"
                Return New ID3v22OriginalArtistFrame(frameBytes)
            Case "TOR"
                Return New ID3v22OriginalYearFrame(frameBytes)
            Case "TP2"
                Return New ID3v22BandFrame(frameBytes)
            Case "TP3"
                Return New ID3v22ConductorFrame(frameBytes)
            Case "TP4"
                Return New ID3v22InterpretedByFrame(frameBytes)
            Case "TPB"
                Return New ID3v22PublisherFrame(frameBytes)
            Case "TRD"
                Return New ID3v22RecordingDatesFrame(frameBytes)
            Case "TSI"
                Return New ID3v22SizeBytesFrame(frameBytes)
            Case "TRC"
                Return New ID3v22InternationalStandardRecordingCodeFrame(frameBytes)
            Case "TSS"
                Return New ID3v22EncoderSettingsFrame(frameBytes)
            Case "TXX"
                Return New ID3v22UserDefinedTextFrame(frameBytes)
            Case "POP"
                Return New ID3v22PopularimeterFrame(frameBytes)
            Case "CNT"
                Return New ID3v22PlayCounterFrame(frameBytes)
            Case "GEO"
                Return New ID3v22GeneralEncapsulatedObjectFrame(frameBytes)
            Case "IPL"
                Return New ID3v22InvolvedPeopleListFrame(frameBytes)
            Case "MCI"
                Return New ID3v22CompactDiscIdentifierFrame(frameBytes)
            Case "TDA"
                Return New ID3v22RecordingDayMonthFrame(frameBytes)
            Case "EQU"
                Return New ID3v22EqualizationFrame(frameBytes)
            Case "ETC"
                Return New ID3v22EventTimingCodesFrame(frameBytes)
            Case "LNK"
                Return New ID3v22LinkedInformationFrame(frameBytes)
            Case "MLL"
                Return New ID3v22MPEGLocationLookupTableFrame(frameBytes)
            Case "BUF"
                Return New ID3v22RecommendedBufferSizeFrame(frameBytes)
            Case "RVA"
                Return New ID3v22RelativeVolumeAdjustmentFrame(frameBytes)
            Case "REV"
                Return New ID3v22ReverbFrame(frameBytes)
            Case "SLT"
                Return New ID3v22SynchronizedLyricsFrame(frameBytes)
            Case "STC"
                Return New ID3v22SynchronizedTempoCodesFrame(frameBytes)
            Case "UFI"
                Return New ID3v22UniqueFileIDFrame(frameBytes)
            Case "WXX"
                Return New ID3v22UserDefinedWebAddressFrame(frameBytes)
            Case "WPB"
                Return New ID3v22PublisherWebAddressFrame(frameBytes)
            Case "WAS"
                Return New ID3v22OfficialAudioSourceWebAddressFrame(frameBytes)
            Case "WAR"
                Return New ID3v22OfficialArtistWebAddressFrame(frameBytes)
            Case "WAF"
                Return New ID3v22OfficialAudioFileWebAddressFrame(frameBytes)
            Case "WCP"
                Return New ID3v22CopyrightInformationWebAddressFrame(frameBytes)
            Case "WCM"
                Return New ID3v22CommercialInformationWebAddressFrame(frameBytes)
            Case Else
                Return New ID3v22NonStandardFrame(frameId, frameBytes)
        End Select

    End Function

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Collection of all frames in the ID3v2Tag.
    ''' </summary>
    '''---------------------------------------------------------------------------------------
    Public ReadOnly Property Frames() As ID3FrameCollection

        Get

            Return m_frames

        End Get

    End Property

    Public Function GetFrameExceptions() As ID3TagExceptionCollection

        ' create collection to hold exceptions
        Dim response As ID3TagExceptionCollection = New ID3TagExceptionCollection

        ' loop through frames adding exceptions to collection
        Dim frame As ID3v2Frame
        For Each frame In m_frames
            response.AddRange(frame.Exceptions)
        Next

        ' send it back
        Return response

    End Function

    Public Function GetTagExceptions() As ID3TagExceptionCollection

        ' create collection to hold exceptions
        Dim response As ID3TagExceptionCollection = New ID3TagExceptionCollection

        ' loop through tag exceptions adding them to collection
        Dim ex As ID3TagException
        For Each ex In m_exceptions
            response.Add(ex)
        Next

        ' send it back
        Return response

    End Function

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Removes all frames from the ID3v2Tag.
    ''' </summary>
    '''---------------------------------------------------------------------------------------
    Public Sub Clear() Implements ITag.Clear

        ' reset base items
        m_album = String.Empty
        m_artist = String.Empty
        m_comment = String.Empty
        m_title = String.Empty
        m_tracknum = Nothing
        m_trackcount = Nothing
        m_year = Nothing

        ' remove all frames
        m_frames.Clear()

        ' also, remove all tag exceptions
        m_exceptions.Clear()

    End Sub


    '''---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Removes an id3v2 tag from the file.
    ''' </summary>
    '''---------------------------------------------------------------------------------------
    Private Sub removeTagFromFile()

        ' open the file for read and write
        Dim fs As FileStream = New FileStream(m_file_path, FileMode.Open, FileAccess.ReadWrite)
        Dim br As BinaryReader = New BinaryReader(fs, getISO88591Encoding())
        Dim bw As BinaryWriter = New BinaryWriter(fs, getISO88591Encoding())

        ' set position to end of existing tag
        fs.Position = m_tagend_offset

        ' get the number of file bytes after the tag
        Dim bytesAfterTag As Integer = CInt(fs.Length - m_tagend_offset)

        ' read the rest of the file bytes into memory
        Dim raw_file_bytes() As Byte = br.ReadBytes(bytesAfterTag)

        ' set length of file to length - tag length
        fs.SetLength(bytesAfterTag)

        ' move writing position to beginning of file
        fs.Position = 0

        ' write the remaining file bytes
        bw.Write(raw_file_bytes)

        ' close file writer and reader
        br.Close()
        bw.Close()

        ' close file streamer
        fs.Close()

        ' update values to reflect tag removed
        m_tagend_offset = 0
        m_exists_in_file = False

    End Sub

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Writes the frames of a 2.2 tag.
    ''' </summary>
    '''---------------------------------------------------------------------------------------
    Private Function writeTagFramesRaw22() As Byte()

        ' create memory stream and binary writer for writing to memory
        Dim ms As MemoryStream = New MemoryStream
        Dim bw As BinaryWriter = New BinaryWriter(ms)

        ' grab each frame that is set in the array list
        For Each frame As ID3v2Frame In m_frames

            ' make sure that the tag has been set
            If frame.IsSet Then

                ' get the bytes from the tag as it currently stands
                Dim rawtagbytes() As Byte = frame.GetFrameBytes()

                ' convert the frameid to bytes
                Dim frameidbytes() As Byte = getISO88591Encoding().GetBytes(frame.FrameID)

                ' write the frameid
                bw.Write(frameidbytes)

                ' get the size of the frame content
                Dim currtaglen As Integer = rawtagbytes.Length

                ' get bytes representing the current tag length
                Dim taglenbytes() As Byte = dwordToFourBytes(currtaglen)

                ' shim bytes into standard 3 byte length tag
                taglenbytes = dwordToFourBytes(taglenbytes, 3)

                ' write the frame length
                bw.Write(taglenbytes(1))
                bw.Write(taglenbytes(2))
                bw.Write(taglenbytes(3))

                ' write the frame data itself
                bw.Write(rawtagbytes)

            End If

        Next

        ' send back the tag bytes from memory
        Return ms.ToArray()

    End Function

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Writes the frames of a 2.3 tag.
    ''' </summary>
    '''---------------------------------------------------------------------------------------
    Private Function writeTagFramesRaw23() As Byte()

        ' create memory stream and binary writer for writing to memory
        Dim ms As MemoryStream = New MemoryStream
        Dim bw As BinaryWriter = New BinaryWriter(ms)

        ' grab each frame that is set in the array list
        For Each frame As ID3v2Frame In m_frames

            ' make sure that the tag has been set
            If frame.IsSet Then

                ' get the bytes from the tag as it currently stands
                Dim rawtagbytes() As Byte = frame.GetFrameBytes()

                ' convert the frameid to bytes
                Dim frameidbytes() As Byte = getISO88591Encoding().GetBytes(frame.FrameID)

                ' write the frameid
                bw.Write(frameidbytes)

                ' get the size of the frame content
                Dim currtaglen As Integer = rawtagbytes.Length

                ' get bytes representing the current tag length
                Dim taglenbytes() As Byte = dwordToFourBytes(currtaglen)

                ' shim bytes into standard 4 byte length tag
                taglenbytes = dwordToFourBytes(taglenbytes, 4)

                ' write the frame length
                bw.Write(taglenbytes)

                ' write the frame flags
                bw.Write(frame.FrameFlags.GetBytes())

                ' write the frame data itself
                bw.Write(rawtagbytes)

            End If

        Next

        ' send back the tag bytes from memory
        Return ms.ToArray()

    End Function

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Writes the tag head.
    ''' </summary>
    ''' <param name="tagLength">Length of the tag.</param>
    ''' <returns>The tag head, represented as a series of bytes.</returns>
    '''---------------------------------------------------------------------------------------
    Private Function writeTagHead(ByVal tagLength As Long) As Byte()

        ' create a memorystream and binary writer for writing to memory
        Dim ms As MemoryStream = New MemoryStream()
        Dim bw As BinaryWriter = New BinaryWriter(ms)

        ' get the tag identifier ("ID3") and write it
        Dim id_bytes() As Byte = New Byte() {73, 68, 51}
        bw.Write(id_bytes)

        ' write the version 
        bw.Write(CType(m_version, Byte))

        ' write the tag revision
        ' note:  always has a value of '0'
        bw.Write(CType(0, Byte))

        ' write flag byte
        bw.Write(m_flags)

        ' get the encoded size
        Dim size As ID3v2SizeBytes = encodeID3v2Size(tagLength)

        ' write size info
        bw.Write(size.Byte0)
        bw.Write(size.Byte1)
        bw.Write(size.Byte2)
        bw.Write(size.Byte3)

        ' send it back
        Return ms.ToArray()

    End Function

#End Region

#Region " ___ Public Properties ___ "


    '''---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Represents the minimum padding space.
    ''' </summary>
    ''' <remarks>
    ''' Range of 1 &lt;= value &lt;= MaxPaddingSizeBytes, default 128.
    ''' </remarks>
    '''---------------------------------------------------------------------------------------
    Public Property MinPaddingSizeBytes() As Integer

        Get

            ' return property value
            Return m_min_padding_size

        End Get

        Set(ByVal value As Integer)

            ' check that new value is valid based on max value
            If value > 0 And value <= m_max_padding_size Then

                ' value is good, so set min
                m_min_padding_size = value

            Else ' invalid value for min

                ' throw an exception
                Throw New ID3v2PaddingSizeBytesRelationException(value, m_max_padding_size)

            End If

        End Set

    End Property

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Represents the maximum padding space that will arise during write operations.
    ''' </summary>
    ''' <remarks>
    ''' Range is value &gt;= MinPaddingSizeBytes, default 1024.
    ''' </remarks>
    '''---------------------------------------------------------------------------------------
    Public Property MaxPaddingSizeBytes() As Integer

        Get

            ' return property value
            Return m_max_padding_size

        End Get

        Set(ByVal value As Integer)

            ' check that new value is valid based on min value
            If value >= m_min_padding_size Then

                ' value is good, so set max
                m_max_padding_size = value

            Else ' invalid value for max

                ' throw an exception
                Throw New ID3v2PaddingSizeBytesRelationException(m_min_padding_size, value)

            End If

        End Set

    End Property

#End Region

#Region " ___ Friend Methods ___ "

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Writes the tag.
    ''' </summary>
    '''---------------------------------------------------------------------------------------
    Friend Sub Write()

        ' get the raw tag bytes for the frames in the collection that are set 
        ' according to the version of the tag to write
        ' note:  always have an array of length >= zero bytes
        Dim tag_bytes() As Byte = Nothing

        Select Case Version
            Case ID3v2TagVersions.ID3v22
                tag_bytes = writeTagFramesRaw22()
            Case ID3v2TagVersions.ID3v23
                tag_bytes = writeTagFramesRaw23()
            Case Else
                Throw New InvalidEnumerationException(Version)
        End Select

        ' if the frame bytes is not zero, then stick 'em in the file
        ' otherwise, if it was read in from a file, then remove it
        If tag_bytes.Length > 0 Then
            writeRawTagToFile(tag_bytes)
        ElseIf m_exists_in_file Then
            removeTagFromFile()
        End If

    End Sub

    Private Sub ITag_Write() Implements ITag.Write
        Me.Write()
    End Sub

#End Region

#Region " ___ Private Methods ___ "

#Region " ___ Routines that remove / write raw data to file ___ "

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Writes the raw tag information to the file.
    ''' </summary>
    ''' <param name="tagBytes">Byte array of raw tag information.</param>
    '''---------------------------------------------------------------------------------------
    Private Sub writeRawTagToFile(ByVal tagBytes() As Byte)

        ' open the file for read and write
        Dim fs As FileStream = New FileStream(m_file_path, FileMode.Open, FileAccess.ReadWrite)
        Dim bw As BinaryWriter = New BinaryWriter(fs, getISO88591Encoding())

        ' get length of tag and padding, based on current start location of tag
        ' note:  10 is the length of the tag header
        Dim currpaddinglen As Long = Me.m_tagend_offset - (10 + tagBytes.Length)

        ' start to handle padding
        Dim paddingbytes As Integer
        Dim lengthbytes As Integer

        ' evaluate the relation of the current padding to the limits for padding
        Select Case currpaddinglen
            Case Is < m_min_padding_size

                ' so, you want to write the tag at the start of the file, 
                ' and put the image data after it
                paddingbytes = m_max_padding_size ' set padding to max length 
                lengthbytes = 10 + tagBytes.Length + paddingbytes ' remember the Private Const throughout for other cases...

                ' first of all, create a binary reader to read the image data
                Dim br As BinaryReader = New BinaryReader(fs, getISO88591Encoding())

                ' position for reading
                fs.Position = Me.m_tagend_offset

                ' read the image data
                Dim file_data() As Byte = br.ReadBytes(CInt(fs.Length - m_tagend_offset))

                ' set length
                fs.SetLength(lengthbytes + file_data.Length)

                ' position for writing
                fs.Position = lengthbytes

                ' write it
                bw.Write(file_data)

            Case m_min_padding_size To m_max_padding_size

                ' set the lengthbytes as the tag end position
                lengthbytes = CInt(m_tagend_offset)

                ' calculate the number of padding bytes
                ' note: takes into account the tag header (10 bytes)
                paddingbytes = lengthbytes - (10 + tagBytes.Length)

            Case Is > m_max_padding_size

                ' start with the maximum padding
                paddingbytes = m_max_padding_size

                ' move the image data right and shove the tag bytes and padding in before it
                lengthbytes = 10 + tagBytes.Length + paddingbytes ' remember the Private Const throughout for other cases...

                ' first of all, create a binary reader to read the image data
                Dim br As BinaryReader = New BinaryReader(fs, getISO88591Encoding())

                ' position for reading
                fs.Position = Me.m_tagend_offset

                ' read the image data
                Dim file_data() As Byte = br.ReadBytes(CInt(fs.Length - m_tagend_offset))

                ' set length
                fs.SetLength(lengthbytes + file_data.Length)

                ' position for writing
                fs.Position = lengthbytes

                ' write it
                bw.Write(file_data)

        End Select

        ' set the tag end variable
        Me.m_tagend_offset = lengthbytes

        ' create the tag header
        Dim tagheaderbytes() As Byte = writeTagHead(CLng(tagBytes.Length + paddingbytes))

        ' create a byte array to pad over information previously written into the file
        Dim padding_arr() As Byte = New Byte(paddingbytes - 1) {}

        ' set the point for writing
        fs.Position = 0

        ' start writing
        With bw

            ' write taghead
            .Write(tagheaderbytes)

            ' write tag bytes
            .Write(tagBytes)

            ' write padding bytes
            .Write(padding_arr)

            ' close bw
            .Close()

        End With

        ' close file
        fs.Close()

        ' update member variable
        Me.m_exists_in_file = True

    End Sub

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a 4-byte ID3v2 tag length indicator.
    ''' </summary>
    ''' <param name="size">Size of the tag.</param>
    ''' <returns>The 4 size bytes.</returns>
    '''---------------------------------------------------------------------------------------
    Private Function encodeID3v2Size(ByVal size As Long) As ID3v2SizeBytes

        ' the part of the size still to encode
        Dim remaining As Long = size

        ' holder for the encoded bytes
        Dim result As ID3v2SizeBytes

        ' start grunt work
        result.Byte0 = CByte(Math.Floor(remaining / 2097152))
        remaining -= result.Byte0 * 2097152
        result.Byte1 = CByte(Math.Floor(remaining / 16384))
        remaining -= result.Byte1 * 16384
        result.Byte2 = CByte(Math.Floor(remaining / 128))
        remaining -= result.Byte2 * 128
        result.Byte3 = CByte(remaining)

        ' send it back
        Return result

    End Function

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Decodes a 4-byte ID3v2 tag length indicator.
    ''' </summary>
    ''' <param name="size">The 4 size bytes.</param>
    ''' <returns>Size of the tag.</returns>
    '''---------------------------------------------------------------------------------------
    Private Function decodeID3v2Size(ByVal size As ID3v2SizeBytes) As Integer

        Dim decodedSize As Integer = size.Byte0 * 2097152
        decodedSize = decodedSize + size.Byte1 * 16384
        decodedSize = decodedSize + size.Byte2 * 128
        decodedSize = decodedSize + size.Byte3

        Return decodedSize

    End Function

    ''' <summary>
    ''' Limits a byte count to the bytes remaining in the stream.
    ''' </summary>
    Private Shared Function boundedReadCount(ByVal stream As Stream, ByVal count As Long) As Integer

        If count < 0 Then count = 0
        If stream.CanSeek Then count = Math.Min(count, Math.Max(0L, stream.Length - stream.Position))
        Return CInt(Math.Min(count, CLng(Integer.MaxValue)))

    End Function

#End Region


#End Region

#Region " ___ Private Methods ___ "

    ''' <summary>
    ''' A new genre frame of the tag's version.
    ''' </summary>
    Private Function newGenreFrame() As ID3v2GenreFrame

        Select Case Version
            Case ID3v2TagVersions.ID3v23
                Return New ID3v23GenreFrame(TextEncodingTypes.ISO88591)
            Case ID3v2TagVersions.ID3v22
                Return New ID3v22GenreFrame(TextEncodingTypes.ISO88591)
            Case Else
                Throw New InvalidEnumerationException(Version)
        End Select

    End Function

    Private Function getGenreFrame() As ID3v2GenreFrame

        Dim frame As ID3v2Frame
        frame = m_frames.GetFrame(CommonSingleInstanceID3v2FrameTypes.Genre)

        If Not frame Is Nothing Then
            Return CType(frame, ID3v2GenreFrame)
        Else
            Return Nothing
        End If

    End Function

#End Region

#Region " ___ Private and Friend Shared Methods ___ "

    '''---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Return the ID3v22FrameType for the passed textual identifier.
    ''' </summary>
    ''' <param name="frameId">ID3v2 identifier for a frame.</param>
    ''' <returns>The enumeration for the passed string.</returns>
    '''---------------------------------------------------------------------------------------
    Private Shared Function frameIDToFrameType22(ByVal frameId As String) As ID3v2FrameTypes

        Select Case frameId
            ' 2.2
            Case "TP1"
                Return ID3v2FrameTypes.ID3v22Artist
            Case "TAL"
                Return ID3v2FrameTypes.ID3v22Album
            Case "TYE"
                Return ID3v2FrameTypes.ID3v22Year
            Case "TT2"
                Return ID3v2FrameTypes.ID3v22Title
            Case "TRK"
                Return ID3v2FrameTypes.ID3v22TrackNum
            Case "TCO"
                Return ID3v2FrameTypes.ID3v22Genre
            Case "COM"
                Return ID3v2FrameTypes.ID3v22Comments
            Case "TCM"
                Return ID3v2FrameTypes.ID3v22Composers
            Case "TEN"
                Return ID3v2FrameTypes.ID3v22EncodedBy
            Case "TPA"
                Return ID3v2FrameTypes.ID3v22PartOfSet
            Case "BUF"
                Return ID3v2FrameTypes.ID3v22RecommendedBufferSize
            Case "CRA"
                Return ID3v2FrameTypes.ID3v22AudioEncryption
            Case "PIC"
                Return ID3v2FrameTypes.ID3v22Picture
            Case "EQU"
                Return ID3v2FrameTypes.ID3v22Equalization
            Case "ETC"
                Return ID3v2FrameTypes.ID3v22EventTimingCodes
            Case "GEO"
                Return ID3v2FrameTypes.ID3v22GeneralEncapsulatedObject
            Case "IPL"
                Return ID3v2FrameTypes.ID3v22InvolvedPeopleList
            Case "LNK"
                Return ID3v2FrameTypes.ID3v22LinkedInformation
            Case "MCI"
                Return ID3v2FrameTypes.ID3v22CompactDiscIdentifier
            Case "MLL"
                Return ID3v2FrameTypes.ID3v22MPEGLocationLookupTable
            Case "CNT"
                Return ID3v2FrameTypes.ID3v22PlayCounter
            Case "POP"
                Return ID3v2FrameTypes.ID3v22Popularimeter
            Case "RVA"
                Return ID3v2FrameTypes.ID3v22RelativeVolumeAdjustment
            Case "REV"
                Return ID3v2FrameTypes.ID3v22Reverb
            Case "SLT"
                Return ID3v2FrameTypes.ID3v22SynchronizedLyrics
            Case "STC"
                Return ID3v2FrameTypes.ID3v22SynchronizedTempoCodes
            Case "TBP"
                Return ID3v2FrameTypes.ID3v22BeatsPerMinute
            Case "TCR"
                Return ID3v2FrameTypes.ID3v22CopyrightMessage
            Case "TDA"
                Return ID3v2FrameTypes.ID3v22RecordingDayMonth
            Case "TDY"
                Return ID3v2FrameTypes.ID3v22PlayListDelayMilliseconds
            Case "TFT"
                Return ID3v2FrameTypes.ID3v22FileType
            Case "TIM"
                Return ID3v2FrameTypes.ID3v22DurationHoursMinutes
            Case "TKE"
                Return ID3v2FrameTypes.ID3v22InitialKey
            Case "TLA"
                Return ID3v2FrameTypes.ID3v22Languages
            Case "TLE"
                Return ID3v2FrameTypes.ID3v22DurationMilliseconds
            Case "TMT"
                Return ID3v2FrameTypes.ID3v22MediaType
            Case "TOT"
                Return ID3v2FrameTypes.ID3v22OriginalAlbum
            Case "TOF"
                Return ID3v2FrameTypes.ID3v22OriginalFileName
            Case "TOL"
                Return ID3v2FrameTypes.ID3v22OriginalLyricist
            Case "TOA"
                Return ID3v2FrameTypes.ID3v22OriginalArtist
            Case "TOR"
                Return ID3v2FrameTypes.ID3v22OriginalYear
            Case "TXT"
                Return ID3v2FrameTypes.ID3v22Lyricist
            Case "TT1"
                Return ID3v2FrameTypes.ID3v22ContentGroupDescription
            Case "TT3"
                Return ID3v2FrameTypes.ID3v22Subtitle
            Case "TP2"
                Return ID3v2FrameTypes.ID3v22Band
            Case "TP3"
                Return ID3v2FrameTypes.ID3v22Conductor
            Case "TP4"
                Return ID3v2FrameTypes.ID3v22InterpretedBy
            Case "TPB"
                Return ID3v2FrameTypes.ID3v22Publisher
            Case "TRD"
                Return ID3v2FrameTypes.ID3v22RecordingDates
            Case "TSI"
                Return ID3v2FrameTypes.ID3v22SizeBytes
            Case "TRC"
                Return ID3v2FrameTypes.ID3v22InternationalStandardRecordingCode
            Case "TSS"
                Return ID3v2FrameTypes.ID3v22EncoderSettings
            Case "TXX"
                Return ID3v2FrameTypes.ID3v22UserDefinedText
            Case "CRM"
                Return ID3v2FrameTypes.ID3v22EncryptedMeta
            Case "UFI"
                Return ID3v2FrameTypes.ID3v22UniqueFileID
            Case "WXX"
                Return ID3v2FrameTypes.ID3v22UserDefinedWebAddress
            Case "WPB"
                Return ID3v2FrameTypes.ID3v22PublisherWebAddress
            Case "WAS"
                Return ID3v2FrameTypes.ID3v22OfficialAudioSourceWebAddress
            Case "WAR"
                Return ID3v2FrameTypes.ID3v22OfficialArtistWebAddress
            Case "WAF"
                Return ID3v2FrameTypes.ID3v22OfficialAudioFileWebAddress
            Case "WCP"
                Return ID3v2FrameTypes.ID3v22CopyrightInformationWebAddress
            Case "WCM"
                Return ID3v2FrameTypes.ID3v22CommercialInformationWebAddress
            Case "ULT"
                Return ID3v2FrameTypes.ID3v22UnsyncedLyrics
            Case Else
                Return ID3v2FrameTypes.ID3v22NonStandard
        End Select

    End Function

    Private Shared Function frameIDToFrameType23(ByVal frameId As String) As ID3v2FrameTypes

        Select Case frameId
            Case "TPE1"
                Return ID3v2FrameTypes.ID3v23Artist
            Case "TALB"
                Return ID3v2FrameTypes.ID3v23Album
            Case "TYER"
                Return ID3v2FrameTypes.ID3v23Year
            Case "TIT2"
                Return ID3v2FrameTypes.ID3v23Title
            Case "TRCK"
                Return ID3v2FrameTypes.ID3v23TrackNum
            Case "TCON"
                Return ID3v2FrameTypes.ID3v23Genre
            Case "COMM"
                Return ID3v2FrameTypes.ID3v23Comments
            Case "TCOM"
                Return ID3v2FrameTypes.ID3v23Composers
            Case "TENC"
                Return ID3v2FrameTypes.ID3v23EncodedBy
            Case "TPOS"
                Return ID3v2FrameTypes.ID3v23PartOfSet
            Case "RBUF"
                Return ID3v2FrameTypes.ID3v23RecommendedBufferSize
            Case "AENC"
                Return ID3v2FrameTypes.ID3v23AudioEncryption
            Case "APIC"
                Return ID3v2FrameTypes.ID3v23Picture
            Case "EQUA"
                Return ID3v2FrameTypes.ID3v23Equalization
            Case "ETCO"
                Return ID3v2FrameTypes.ID3v23EventTimingCodes
            Case "GEOB"
                Return ID3v2FrameTypes.ID3v23GeneralEncapsulatedObject
            Case "IPLS"
                Return ID3v2FrameTypes.ID3v23InvolvedPeopleList
            Case "LINK"
                Return ID3v2FrameTypes.ID3v23LinkedInformation
            Case "MCDI"
                Return ID3v2FrameTypes.ID3v23CompactDiscIdentifier
            Case "MLLT"
                Return ID3v2FrameTypes.ID3v23MPEGLocationLookupTable
            Case "PCNT"
                Return ID3v2FrameTypes.ID3v23PlayCounter
            Case "POPM"
                Return ID3v2FrameTypes.ID3v23Popularimeter
            Case "RVAD"
                Return ID3v2FrameTypes.ID3v23RelativeVolumeAdjustment
            Case "RVRB"
                Return ID3v2FrameTypes.ID3v23Reverb
            Case "SYLT"
                Return ID3v2FrameTypes.ID3v23SynchronizedLyrics
            Case "SYTC"
                Return ID3v2FrameTypes.ID3v23SynchronizedTempoCodes
            Case "TBPM"
                Return ID3v2FrameTypes.ID3v23BeatsPerMinute
            Case "TCOP"
                Return ID3v2FrameTypes.ID3v23CopyrightMessage
            Case "TDAT"
                Return ID3v2FrameTypes.ID3v23RecordingDayMonth
            Case "TDLY"
                Return ID3v2FrameTypes.ID3v23PlayListDelayMilliseconds
            Case "TFLT"
                Return ID3v2FrameTypes.ID3v23FileType
            Case "TIME"
                Return ID3v2FrameTypes.ID3v23DurationHoursMinutes
            Case "TKEY"
                Return ID3v2FrameTypes.ID3v23InitialKey
            Case "TLAN"
                Return ID3v2FrameTypes.ID3v23Languages
            Case "TLEN"
                Return ID3v2FrameTypes.ID3v23DurationMilliseconds
            Case "TMED"
                Return ID3v2FrameTypes.ID3v23MediaType
            Case "TOAL"
                Return ID3v2FrameTypes.ID3v23OriginalAlbum
            Case "TOFN"
                Return ID3v2FrameTypes.ID3v23OriginalFileName
            Case "TOLY"
                Return ID3v2FrameTypes.ID3v23OriginalLyricist
            Case "TOPE"
                Return ID3v2FrameTypes.ID3v23OriginalArtist
            Case "TORY"
                Return ID3v2FrameTypes.ID3v23OriginalYear
            Case "TEXT"
                Return ID3v2FrameTypes.ID3v23Lyricist
            Case "TIT1"
                Return ID3v2FrameTypes.ID3v23ContentGroupDescription
            Case "TIT3"
                Return ID3v2FrameTypes.ID3v23Subtitle
            Case "TPE2"
                Return ID3v2FrameTypes.ID3v23Band
            Case "TPE3"
                Return ID3v2FrameTypes.ID3v23Conductor
            Case "TPE4"
                Return ID3v2FrameTypes.ID3v23InterpretedBy
            Case "TPUB"
                Return ID3v2FrameTypes.ID3v23Publisher
            Case "TRDA"
                Return ID3v2FrameTypes.ID3v23RecordingDates
            Case "TSIZ"
                Return ID3v2FrameTypes.ID3v23SizeBytes
            Case "TSRC"
                Return ID3v2FrameTypes.ID3v23InternationalStandardRecordingCode
            Case "TSSE"
                Return ID3v2FrameTypes.ID3v23EncoderSettings
            Case "TXXX"
                Return ID3v2FrameTypes.ID3v23UserDefinedText
            Case "COMR"
                Return ID3v2FrameTypes.ID3v23Commercial
            Case "ENCR"
                Return ID3v2FrameTypes.ID3v23EncryptionMethodRegistration
            Case "GRID"
                Return ID3v2FrameTypes.ID3v23GroupIdentificationRegistration
            Case "OWNE"
                Return ID3v2FrameTypes.ID3v23Ownership
            Case "PRIV"
                Return ID3v2FrameTypes.ID3v23Private
            Case "POSS"
                Return ID3v2FrameTypes.ID3v23PositionSychronization
            Case "TOWN"
                Return ID3v2FrameTypes.ID3v23FileOwner
            Case "TRSN"
                Return ID3v2FrameTypes.ID3v23InternetRadioStationName
            Case "TRSO"
                Return ID3v2FrameTypes.ID3v23InternetRadioStationOwner
            Case "UFID"
                Return ID3v2FrameTypes.ID3v23UniqueFileID
            Case "USER"
                Return ID3v2FrameTypes.ID3v23TermsOfUse
            Case "USLT"
                Return ID3v2FrameTypes.ID3v23UnsyncedLyrics
            Case "WCOM"
                Return ID3v2FrameTypes.ID3v23CommercialInformationWebAddress
            Case "WCOP"
                Return ID3v2FrameTypes.ID3v23CopyrightInformationWebAddress
            Case "WOAF"
                Return ID3v2FrameTypes.ID3v23OfficialAudioFileWebAddress
            Case "WOAR"
                Return ID3v2FrameTypes.ID3v23OfficialArtistWebAddress
            Case "WOAS"
                Return ID3v2FrameTypes.ID3v23OfficialAudioSourceWebAddress
            Case "WORS"
                Return ID3v2FrameTypes.ID3v23OfficialInternetRadioStationWebAddress
            Case "WPAY"
                Return ID3v2FrameTypes.ID3v23PaymentWebAddress
            Case "WPUB"
                Return ID3v2FrameTypes.ID3v23PublisherWebAddress
            Case "WXXX"
                Return ID3v2FrameTypes.ID3v23UserDefinedWebAddress
            Case Else
                Return ID3v2FrameTypes.ID3v23NonStandard
        End Select

    End Function

#End Region

    ''' <summary>
    ''' The four bytes of an ID3v2 tag size indicator.
    ''' </summary>
    Private Structure ID3v2SizeBytes
        Public Byte0 As Byte
        Public Byte1 As Byte
        Public Byte2 As Byte
        Public Byte3 As Byte
    End Structure

End Class
