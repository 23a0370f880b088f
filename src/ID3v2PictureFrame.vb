Imports System.Drawing
Imports System.Drawing.Imaging

''' <summary>
''' Base for attached-picture frames. It adds a bitmap and a picture type, while the description and
''' encoding come from ID3v2TextEncodingDescFrame.
''' </summary>
Public MustInherit Class ID3v2PictureFrame
    Inherits ID3v2TextEncodingDescFrame

#Region "Class Constants"
    Private Const FRAME_NAME As String = "Picture"
    Private Const FRAME_DESC As String = "Attached picture"
#End Region

#Region "Private Fields"
    Private m_picture As Bitmap
    Private m_pictureType As PictureTypes
#End Region

#Region "Constructors"
    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions)
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion)
    End Sub

    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions, _
                      ByVal picture As Bitmap, _
                      ByVal type As PictureTypes, _
                      ByVal description As String, _
                      ByVal textEncodingType As TextEncodingTypes)
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion)
        ' The setter stores the reference without copying, so later changes to the caller's Bitmap
        ' show in the frame.
        Me.Picture = picture
        Me.m_pictureType = type
        Me.Description = description
        Me.TextEncodingType = textEncodingType
    End Sub
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' The image represented as a Bitmap object.  This property will
    ''' always be populated for pictures ID3v2 frames contained in a 
    ''' valid ID3v2 compliant tag. But, as an example, the property
    ''' may not be populated if the design-time object is created by 
    ''' the user and not yet filled in, or if an ID3 tag is improperly
    ''' created.
    ''' </summary>
    Public Property Picture() As Bitmap
        Get
            Return Me.m_picture
        End Get
        Set(ByVal Value As Bitmap)
            ' No validation is done, and Nothing is accepted. It makes IsSet false.
            Me.m_picture = Value
        End Set
    End Property

    Public Property PictureType() As PictureTypes
        Get
            Return Me.m_pictureType
        End Get
        Set(ByVal Value As PictureTypes)
            Me.m_pictureType = Value
        End Set
    End Property

    ''' <summary>
    ''' Only an image makes the frame set. A type or description alone does not.
    ''' </summary>
    Public Overrides ReadOnly Property IsSet() As Boolean
        Get
            Return Not (Me.m_picture Is Nothing)
        End Get
    End Property
#End Region

End Class
