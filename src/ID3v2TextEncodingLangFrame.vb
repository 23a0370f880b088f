''' <summary>
''' Serves as the base for frames whose body is an encoding byte, a three-character language code
''' and text running to the end of the frame. Encoding and text belong to ID3v2TextEncodingFrame;
''' this class adds the language. A frame built from an encoding starts with the language "eng". A
''' parsed frame takes its code from bytes 1 to 3, falling back to an empty language and a recorded
''' exception when the code is rejected. GetFrameBytes writes the three parts back in the same
''' order.
''' </summary>
Public MustInherit Class ID3v2TextEncodingLangFrame : Inherits _
 ID3v2TextEncodingFrame

#Region "Member Variable Declaration(s) (m)"

    Private m_DefaultLanguage() As Char = {"e"c, "n"c, "g"c}
    Private m_Language() As Char

#End Region

#Region "Protected Constructor(s)"

    Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal frameName As String, ByVal frameDescription As String, ByVal tagVersion As ID3v2TagVersions, ByVal textEncodingType As TextEncodingTypes)
        MyBase.New(frameType, frameID, frameName, frameDescription, tagVersion, textEncodingType)
        Me.m_Language = Me.m_DefaultLanguage
    End Sub

    Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal frameName As String, ByVal frameDescription As String, ByVal tagVersion As ID3v2TagVersions, ByVal frameBytes As Byte())
        ' The base starts with encoding 0, which is then replaced by the value in byte 0.
        MyBase.New(frameType, frameID, frameName, frameDescription, _
         tagVersion, 0)
        Dim encodingType As TextEncodingTypes = frameBytes(0)
        Me.TextEncodingType = encodingType
        Dim languageChars() As Char = getISO88591Encoding().GetChars(frameBytes, 1, 3)
        Dim languageCode As String
        Try
            languageCode = SetLanguage(Me, languageChars)
        Catch ex As ID3v2InvalidLanguageCodeException
            languageCode = String.Empty
            Exceptions.Add(ex)
        End Try
        Try
            ' Decodes everything from offset 4 to the end of the array. An ID3TagException here is
            ' recorded and leaves the language and text unassigned.
            Dim frameText As String = BytesToString(Me, frameBytes, 4, encodingType)
            With Me
                .Language = languageCode
                .Text = frameText
            End With
        Catch ex As ID3TagException
            Exceptions.Add(ex)
        End Try
    End Sub

#End Region

#Region "Public Property Declaration(s) (p)"

    Public Property Language() As String
        Get
            If New String(Me.m_Language) <> New String(GetEmptyCharArray()) Then
                Return New String(Me.m_Language).Trim(New [Char]() {ControlChars.NullChar})
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal value As String)
            If value.Length = 3 Then
                Me.m_Language = value.ToCharArray(0, 3)
            ElseIf value = String.Empty Then
                Me.m_Language = GetEmptyCharArray()
            Else
                Throw New ID3v2InvalidLanguageCodeException(Me, value)
            End If
        End Set
    End Property

#End Region

#Region "Public Function Declaration(s) (f)"

    Public Overrides Function ToString() As String
        Return String.Format("{0}: {1}; Language: {2}; Text Encoding: {3}", Me.FrameName, Me.Text.AsDisplayString(), Me.Language.AsDisplayString(), Me.TextEncodingType)
    End Function

#End Region

#Region "Friend Function Declaration(s) (f)"

    Friend Overrides Function GetFrameBytes() As Byte()
        Dim stream As System.IO.MemoryStream = New IO.MemoryStream()
        Dim writer As System.IO.BinaryWriter = New IO.BinaryWriter(stream)
        ' No terminator is written, which matches the reader taking the text as everything from
        ' offset 4 onward.
        Dim textBytes() As Byte = StringToBytesNoTerminator(Me, Me.Text, Me.TextEncodingType)
        With writer
            .Write(CByte(Me.TextEncodingType))
            ' BinaryWriter writes these characters in its default UTF-8 encoding, one byte each
            ' for a plain ASCII code such as "eng".
            .Write(Me.m_Language)
            .Write(textBytes)
        End With
        Return stream.ToArray()
    End Function

#End Region

End Class
