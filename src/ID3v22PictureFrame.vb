' Reads and writes an ID3v2.2 attached picture laid out as one text-encoding byte, a
' three-character image format code, one picture-type byte, an encoded description ending in a
' terminator, and then the image bytes up to the end of the frame. The byte-array constructor
' decodes that layout, and GetFrameBytes writes the same fields back in the same order. Decoding
' problems are added to Exceptions instead of being thrown, so a frame with a bad image is still
' built. Only the format code is stored here; picture, type, description and encoding live in the
' base classes.
Imports System.Text
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging

Public Class ID3v22PictureFrame
    Inherits ID3v2PictureFrame

#Region "Class Constants"
    Private Const FRAME_TYPE As ID3v2FrameTypes = ID3v2FrameTypes.ID3v22Picture
    Private Const FRAME_ID As String = "PIC"
    Private Const TAG_VERSION As ID3v2TagVersions = ID3v2TagVersions.ID3v22
#End Region

#Region "Private Fields"
    ''' <summary>
    ''' ImageFormatCode returns these characters as a string with null characters trimmed, and
    ''' GetFrameBytes writes them as ISO-8859-1 bytes.
    ''' </summary>
    Private m_imageFormatCode As Char() = GetEmptyCharArray()
#End Region

#Region "Constructors"
    Friend Sub New(ByVal frameBytes As Byte())
        MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION)
        Dim TextEncoding As TextEncodingTypes = frameBytes(0)
        Me.TextEncodingType = TextEncoding
        Dim PictureType As Byte = frameBytes(4)

        ' The returned index is taken as where the terminator starts. For example, ISO-8859-1
        ' description "ab" fills bytes 5 and 6, so the terminator is at 7, the description length
        ' is 7 - 5 = 2, and the picture starts at 8.
        Dim DescriptionEndByteStart As Integer = frameBytes.FindTextTerminatorIndex(5, TextEncoding)

        Dim PictureStartByteIndex As Integer
        ' The terminator is skipped by its width: one byte for ISO-8859-1, two for Unicode.
        Select Case TextEncoding
            Case TextEncodingTypes.ISO88591
                PictureStartByteIndex = DescriptionEndByteStart + 1
            Case TextEncodingTypes.Unicode
                PictureStartByteIndex = DescriptionEndByteStart + 2
        End Select

        Try
            With Me
                ' Bytes 1 to 3 are read as ISO-8859-1 whatever encoding the description uses.
                .m_imageFormatCode = getISO88591Encoding().GetChars(frameBytes, 1, 3)
                .PictureType = PictureType
                .Description = BytesToString(Me, frameBytes, 5, DescriptionEndByteStart - 5, TextEncoding)

                ' The stream covers frameBytes from PictureStartByteIndex to the end, so a length
                ' of zero means the frame carries no image data.
                Dim returnStream As New MemoryStream(frameBytes, PictureStartByteIndex, frameBytes.Length - PictureStartByteIndex)

                If returnStream.Length > 0 Then
                    .Picture = Bitmap.FromStream(returnStream)
                Else
                    .Exceptions.Add(New ID3v2MissingPictureException(Me))
                End If
            End With
        Catch ex As ID3TagException
            Me.Exceptions.Add(ex)
        Catch ex As Exception
            Me.Exceptions.Add(New ID3v2UnrecognizedPictureFormatException(Me))
        End Try

    End Sub

    Public Sub New()
        MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION)
    End Sub

    Public Sub New(ByVal picture As Bitmap, _
                   ByVal pictureType As PictureTypes, _
                   ByVal description As String, _
                   ByVal textEncodingType As TextEncodingTypes)
        MyBase.New(FRAME_TYPE, FRAME_ID, TAG_VERSION, picture, pictureType, description, textEncodingType)
    End Sub

#End Region

#Region "Public Properties"
    ''' <summary>
    ''' The setter accepts exactly three characters, or an empty string to reset the code. For
    ''' example, "JPG" is stored, while "JPEG" throws ID3v2InvalidImageFormatCodeException.
    ''' </summary>
    Public Property ImageFormatCode() As String
        Get
            If New String(Me.m_imageFormatCode) <> New String(GetEmptyCharArray()) Then
                Dim formatCode As String = New String(Me.m_imageFormatCode)
                Return formatCode.Trim(vbNullChar)
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal Value As String)
            If Value.Length = 3 Then
                Me.m_imageFormatCode = Value.ToCharArray(0, 3)
            ElseIf Value = String.Empty Then
                Me.m_imageFormatCode = GetEmptyCharArray()
            Else
                Throw New ID3v2InvalidImageFormatCodeException(Me, Value)
            End If
        End Set
    End Property
#End Region

#Region "Friend Function Overrides"
    ''' <summary>
    ''' Picture must be set before this is called, because its RawFormat is read to choose the save
    ''' format.
    ''' </summary>
    Friend Overrides Function GetFrameBytes() As Byte()
        Dim DescBytes As Byte() = StringToBytes(Me, Me.Description, Me.TextEncodingType)

        ' Convert the picture to arrayBytes
        Dim ms As New MemoryStream
        Dim cleanFormatCode As String = StripZeroBytes(New String(Me.m_imageFormatCode))
        Dim ImageFormatCodeBytes As Byte() = getISO88591Encoding().GetBytes(cleanFormatCode)
        ' A bitmap built in memory reports MemoryBmp, which Save cannot encode, so it is written
        ' as BMP. Any other bitmap is saved in the format it was loaded from.
        If Me.Picture.RawFormat.Guid <> ImageFormat.MemoryBmp.Guid Then
            Me.Picture.Save(ms, Me.Picture.RawFormat)
        Else
            Me.Picture.Save(ms, ImageFormat.Bmp)
        End If

        Dim arrayBytes As Byte() = ms.ToArray()
        Dim newContent As New MemoryStream
        Dim bw As New BinaryWriter(newContent)
        With bw
            .Write(CByte(Me.TextEncodingType))
            .Write(ImageFormatCodeBytes)
            .Write(CByte(Me.PictureType))
            .Write(DescBytes)
            .Write(arrayBytes)
        End With
        Return newContent.ToArray
    End Function
#End Region

#Region "Public Function Overrides"
    ''' <summary>
    ''' With no picture the size is shown as 0x0, so ToString can be called on an empty frame.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim Width As Integer
        Dim Height As Integer

        If Not Me.Picture Is Nothing Then
            Width = Me.Picture.Width
            Height = Me.Picture.Height
        Else
            Width = 0
            Height = 0
        End If

        Return String.Format("Size: {0}x{1}; Type: '{2}'; Description: {3}; Format: '{4}'; Text Encoding: {5}", _
                             Width, _
                             Height, _
                             Me.PictureType.ToString, _
                             Description.AsDisplayString, _
                             New String(Me.m_imageFormatCode), _
                             Me.TextEncodingType.ToString)
    End Function

#End Region

End Class
