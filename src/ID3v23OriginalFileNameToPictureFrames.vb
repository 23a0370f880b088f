' Defines ID3v2.3 frame classes that fix a frame type, a four-character ID and a tag version, and
' pass everything else to shared ID3v2 base classes. The attached-picture frame is the exception
' and does its own parsing and writing. Each class has a Friend constructor that takes the raw
' frame bytes when a tag is read, and public constructors that build a frame from values. The
' picture frame reads the encoding, MIME type, picture type, description and image from those
' bytes. It records failures in the inherited Exceptions list instead of throwing, and
' GetFrameBytes writes the fields back in the same order.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Drawing.Imaging


#Region "ID3v2"

#Region "Text Frames"
''' <summary>
''' Only the identity differs from the shared original-file-name base: every constructor path passes
''' it the ID3v2.3 type, the TOFN ID and version 2.3.
''' </summary>
Public Class ID3v23OriginalFileNameFrame
    Inherits ID3v2OriginalFileNameFrame

    Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23OriginalFileName
    Const FrameID As String = "TOFN"
    Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

    Friend Sub New(ByVal FrameData As Byte())

        MyBase.New(FrameType, FrameID, TagVersion, FrameData)

    End Sub

    Public Sub New()

        MyBase.New(FrameType, FrameID, TagVersion)

    End Sub

    Public Sub New(ByVal originalFileName As String)

        MyBase.New(FrameType, FrameID, TagVersion, originalFileName)

    End Sub
End Class


Public Class ID3v23OriginalLyricistFrame
    Inherits ID3v2OriginalLyricistFrame

    Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23OriginalLyricist
    Const FrameID As String = "TOLY"
    Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

    Friend Sub New(ByVal FrameData As Byte())

        MyBase.New(FrameType, FrameID, TagVersion, FrameData)

    End Sub

    Public Sub New(ByVal textEncodingType As TextEncodingTypes)

        MyBase.New(FrameType, FrameID, TagVersion, textEncodingType)

    End Sub

    Public Sub New(ByVal originalLyricist As String)

        MyBase.New(FrameType, FrameID, TagVersion, originalLyricist)

    End Sub
End Class


Public Class ID3v23OriginalYearFrame
    Inherits ID3v2OriginalYearFrame

    Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23OriginalYear
    Const FrameID As String = "TORY"
    Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

    Friend Sub New(ByVal FrameData As Byte())

        MyBase.New(FrameType, FrameID, TagVersion, FrameData)

    End Sub

    Public Sub New()

        MyBase.New(FrameType, FrameID, TagVersion)

    End Sub

    Public Sub New(ByVal originalYear As String)

        MyBase.New(FrameType, FrameID, TagVersion, originalYear)

    End Sub
End Class


''' <summary>
''' Ownership data is not decoded here; the raw bytes go to the undecoded-frame base along with just
''' the type and ID.
''' </summary>
Public Class ID3v23OwnershipFrame
    Inherits ID3v23UnableToDecodeYetFrame

    Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23Ownership
    Const FrameID As String = "OWNE"
    Const FrameName As String = "Ownership"
    Const FrameDescription As String = "Ownership frame"

    Friend Sub New(ByVal FrameData As Byte())

        MyBase.New(FrameType, FrameID, FrameData)

    End Sub
End Class


Public Class ID3v23PartOfSetFrame
    Inherits ID3v2PartOfSetFrame

    Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23PartOfSet
    Const FrameID As String = "TPOS"
    Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

    Friend Sub New(ByVal FrameData As Byte())

        MyBase.New(FrameType, FrameID, TagVersion, FrameData)

    End Sub

    Public Sub New()

        MyBase.New(FrameType, FrameID, TagVersion)

    End Sub

    ''' <summary>
    ''' A part number alone, or with the count of parts in the set, is passed through as Byte
    ''' values, so each is limited to 0 to 255.
    ''' </summary>
    Public Sub New(ByVal partNum As Byte)

        MyBase.New(FrameType, FrameID, TagVersion, partNum)

    End Sub

    Public Sub New(ByVal partNum As Byte, ByVal partCount As Byte)

        MyBase.New(FrameType, FrameID, TagVersion, partNum, partCount)

    End Sub
End Class


''' <summary>
''' This wrapper passes its own name and description, because it builds on the generic web-address
''' base, which takes them as arguments.
''' </summary>
Public Class ID3v23PaymentWebAddressFrame
    Inherits ID3v2WebAddressFrame

    Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23PaymentWebAddress
    Const FrameID As String = "WPAY"
    Const FrameName As String = "Payment Web Address"
    Const FrameDescription As String = "Web address for payment of this track"
    Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

    Friend Sub New(ByVal FrameData As Byte())

        MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion, FrameData)

    End Sub

    Public Sub New()

        MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion)

    End Sub

    Public Sub New(ByVal webAddress As String)

        MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion, webAddress)

    End Sub
End Class

#End Region

#Region "Picture Frame"
Public Class ID3v23PictureFrame
    Inherits ID3v2PictureFrame

    Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23Picture
    Const FrameID As String = "APIC"
    Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

    ''' <summary>
    ''' Joined to a short format name in GetPictureMIMEType; for example, "image/" and "png" give
    ''' "image/png".
    ''' </summary>
    Const ImageMIMETypePrefix As String = "image/"

    ''' <summary>
    ''' This is the MIME label that GetFrameBytes writes. When parsed, it is the text read from the
    ''' frame. When built from a bitmap, it is derived from the bitmap's format. The MIMEType setter
    ''' can replace it in either case, and the parameterless constructor leaves it empty.
    ''' </summary>
    Dim mstrMIMEType As String = ""


    ''' <summary>
    ''' The layout read here is byte 0 for the text encoding, a null-terminated ISO-8859-1 MIME type
    ''' from byte 1, one picture-type byte, a description terminated according to the encoding, and
    ''' then the image to the end. Example with MIME "image/png" and an ISO-8859-1 description "ab":
    ''' the MIME null is at 10 and the picture type at 11. The description starts at 12 and its
    ''' terminator is at 14, so the description length is 14 - 10 - 2 = 2 and the image starts at
    ''' 15.
    ''' </summary>
    Friend Sub New(ByVal FrameData As Byte())

        ' The base gets only the identity here; every field is then filled from the bytes below.
        MyBase.New(FrameType, FrameID, TagVersion)

        Try

            Dim encodingType As TextEncodingTypes = CType(FrameData(0), TextEncodingTypes)

            TextEncodingType = encodingType

            ' Searching from index 1 skips the encoding byte whatever its value, so only a null
            ' after it can end the MIME text.
            Dim indexOfNextNull As Integer = Array.IndexOf(FrameData, c_byteNull, 1)

            Dim pictureTypeValue As Byte = FrameData(indexOfNextNull + 1)

            Dim indexOfDescriptionNull As Integer = FindTextTerminatorIndex(FrameData, indexOfNextNull + 2, encodingType)
            Dim startOfPictureByteIndex As Integer

            ' The image starts one byte past the description terminator for ISO-8859-1 and two
            ' bytes past it for Unicode, matching each encoding's terminator width.
            If encodingType = TextEncodingTypes.ISO88591 Then

                startOfPictureByteIndex = indexOfDescriptionNull + 1

            ElseIf encodingType = TextEncodingTypes.Unicode Then

                startOfPictureByteIndex = indexOfDescriptionNull + 2

            End If

            With Me

                ' This takes indexOfNextNull - 1 characters from byte 1, which is all the text
                ' between the encoding byte and the MIME null; for "image/png" that is 10 - 1 = 9.
                mstrMIMEType = New String(getISO88591Encoding().GetChars(FrameData, 1, indexOfNextNull - 1))

                .PictureType = CType(pictureTypeValue, PictureTypes)

                .Description = BytesToString(Me, FrameData, indexOfNextNull + 2, indexOfDescriptionNull - indexOfNextNull - 2, encodingType)

                ' The stream covers the rest of the frame from the image start. Zero remaining
                ' bytes means the frame has no image, which is reported as a missing picture
                ' without attempting a decode.
                Dim pictureBitmapStream As New MemoryStream(FrameData, startOfPictureByteIndex, FrameData.Length - startOfPictureByteIndex)

                If pictureBitmapStream.Length > 0 Then

                    ' Bitmap.FromStream throws on data GDI+ cannot read, and that case ends up in
                    ' the general catch below.
                    .Picture = CType(Bitmap.FromStream(pictureBitmapStream), Bitmap)

                Else

                    .Exceptions.Add(New ID3v2MissingPictureException(Me))

                End If

            End With

        Catch ex As ID3TagException

            ' Library exceptions raised during parsing are recorded unchanged.
            Exceptions.Add(ex)

        Catch ex As Exception

            ' Any other failure is recorded as an unrecognized picture format, whether it comes
            ' from an unreadable image or from an index running past the end of the frame. Fields
            ' assigned before the failure keep their values.
            Me.Exceptions.Add(New ID3v2UnrecognizedPictureFormatException(Me))

        End Try

    End Sub

    Public Sub New()

        MyBase.New(FrameType, FrameID, TagVersion)

    End Sub

    Public Sub New(ByVal picture As Bitmap, ByVal pictureType As PictureTypes, ByVal description As String, ByVal textEncodingType As TextEncodingTypes)

        MyBase.New(FrameType, FrameID, TagVersion, picture, pictureType, description, textEncodingType)

        ' The MIME type is computed after the base has stored the bitmap, because
        ' GetPictureMIMEType reads Me.Picture.
        mstrMIMEType = Me.GetPictureMIMEType()

    End Sub

    ''' <summary>
    ''' Compares the string form of the bitmap's format GUID against each known ImageFormat.
    ''' MemoryBmp gives image/bmp, which matches GetFrameBytes saving memory bitmaps as BMP. Any
    ''' unlisted format also falls back to image/bmp, and having no picture gives an empty string.
    ''' </summary>
    Public Function GetPictureMIMEType() As String

        If Not Me.Picture Is Nothing Then

            Dim pictureFormatGUID As Guid = Me.Picture.RawFormat.Guid
            Dim pictureFormatGUIDString As String = (pictureFormatGUID.ToString)

            If pictureFormatGUIDString = ImageFormat.Bmp.Guid.ToString Then
                Return ImageMIMETypePrefix & "bmp"

            ElseIf pictureFormatGUIDString = ImageFormat.MemoryBmp.Guid.ToString Then
                Return ImageMIMETypePrefix & "bmp"

            ElseIf pictureFormatGUIDString = ImageFormat.Emf.Guid.ToString Then
                Return ImageMIMETypePrefix & "emf"

            ElseIf pictureFormatGUIDString = ImageFormat.Exif.Guid.ToString Then
                Return ImageMIMETypePrefix & "exif"

            ElseIf pictureFormatGUIDString = ImageFormat.Gif.Guid.ToString Then
                Return ImageMIMETypePrefix & "gif"

            ElseIf pictureFormatGUIDString = ImageFormat.Icon.Guid.ToString Then
                Return ImageMIMETypePrefix & "icon"

            ElseIf pictureFormatGUIDString = ImageFormat.Jpeg.Guid.ToString Then
                Return ImageMIMETypePrefix & "jpeg"

            ElseIf pictureFormatGUIDString = ImageFormat.Png.Guid.ToString Then
                Return ImageMIMETypePrefix & "png"

            ElseIf pictureFormatGUIDString = ImageFormat.Tiff.Guid.ToString Then
                Return ImageMIMETypePrefix & "tiff"

            ElseIf pictureFormatGUIDString = ImageFormat.Wmf.Guid.ToString Then
                Return ImageMIMETypePrefix & "wmf"

            Else
                Return ImageMIMETypePrefix & "bmp"

            End If

        Else

            Return String.Empty

        End If

    End Function

    ''' <summary>
    ''' Writes the fields in the order the parsing constructor reads them. Picture must be set,
    ''' because its RawFormat is read unconditionally. The MIME label written is mstrMIMEType as it
    ''' stands; it is not recomputed from the format the image is saved in.
    ''' </summary>
    Friend Overrides Function GetFrameBytes() As Byte()

        Dim MIMETypeBytes As Byte() = getISO88591Encoding().GetBytes(mstrMIMEType)
        Dim descriptionBytesUnicode As Byte() = StringToBytes(Me, Description, TextEncodingType)

        ' The image has to be saved to a stream since the user could be
        ' trying to save a .JPG image as a .PNG image
        Dim pictureByteStream As New MemoryStream

        If Me.Picture.RawFormat.Guid = ImageFormat.MemoryBmp.Guid Then
            ' Have to change format type since memory bitmaps can't save
            Me.Picture.Save(pictureByteStream, ImageFormat.Bmp)

        Else

            Me.Picture.Save(pictureByteStream, Me.Picture.RawFormat)

        End If

        Dim pictureBytes As Byte() = pictureByteStream.ToArray

        Dim bytes As New MemoryStream

        With New BinaryWriter(bytes)

            .Write(CType(Me.TextEncodingType, Byte))
            .Write(MIMETypeBytes)
            .Write(c_byteNull)
            .Write(CType(Me.PictureType, Byte))
            .Write(descriptionBytesUnicode)
            .Write(pictureBytes)

        End With

        Return bytes.ToArray

    End Function

    ''' <summary>
    ''' Setting this changes only the label that GetFrameBytes writes; the image is still saved in
    ''' the bitmap's own format.
    ''' </summary>
    Public Property MIMEType() As String

        Get

            Return mstrMIMEType

        End Get

        Set(ByVal value As String)

            mstrMIMEType = value

        End Set

    End Property

    ''' <summary>
    ''' With no picture, width and height keep their default of 0, so the text reads "Size: 0x0".
    ''' </summary>
    Public Overrides Function ToString() As String

        Dim width As Integer
        Dim height As Integer

        If Not Me.Picture Is Nothing Then

            width = Me.Picture.Width
            height = Me.Picture.Height

        End If

        Return String.Format("Size: {0}x{1}; Type: '{2}'; Description: {3}; MIME Type: '{4}'; Text Encoding: {5}", width, height, Me.PictureType.ToString, Me.Description.AsDisplayString(), mstrMIMEType, Me.TextEncodingType.ToString)

    End Function


End Class

#End Region

#End Region
