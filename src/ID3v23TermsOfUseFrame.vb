''' <summary>
''' Gives the version 2.3 USER frame its type, ID, name and description, and leaves encoding,
''' language and text to ID3v2TextEncodingLangFrame. The encoding constructor starts with the base's
''' default language. The string constructor passes encoding value 0 and then stores the text
''' through the base Text property, which TermsOfUse simply wraps.
''' </summary>
Public Class ID3v23TermsOfUseFrame : Inherits ID3v2TextEncodingLangFrame

#Region "Private Constant Declarations (c)"

    Private Const c_FrameType As ID3v2FrameTypes = ID3v2FrameTypes.ID3v23TermsOfUse
    Private Const c_FrameID = "USER"
    Private Const c_FrameName = "Terms Of Use"
    Private Const c_FrameDescription = "Terms of use"
    Private Const c_TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

#End Region

#Region "Friend Constructor(s)"

    Friend Sub New(ByVal frameBytes() As Byte)
        MyBase.New(c_FrameType, c_FrameID, c_FrameName, c_FrameDescription, c_TagVersion, frameBytes)
    End Sub

#End Region

#Region "Public Constructor(s)"

    Public Sub New(ByVal textEncodingType As TextEncodingTypes)
        MyBase.New(c_FrameType, c_FrameID, c_FrameName, c_FrameDescription, c_TagVersion, textEncodingType)
    End Sub

    Public Sub New(ByVal termsOfUse As String)
        MyBase.New(c_FrameType, c_FrameID, c_FrameName, c_FrameDescription, c_TagVersion, 0)
        Me.Text = termsOfUse
    End Sub

#End Region

#Region "Public Property Declarations (p)"

    Public Property TermsOfUse() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal value As String)
            Me.Text = value
        End Set
    End Property

#End Region

End Class
