''' <summary>
''' Holds a part number and an optional part count, stored in the frame text as "num/count". Both
''' are nullable bytes from 1 to 255, and the number may not exceed the count. Because PartCount
''' needs PartNum already set, the number must always be assigned first. The byte-array constructor
''' records parse and rule failures in Exceptions instead of throwing, while the other constructors
''' let setter exceptions reach the caller. The setters change only the fields, and Text is rebuilt
''' from them when the frame is serialized or shown.
''' </summary>
Public MustInherit Class ID3v2PartOfSetFrame
    Inherits ID3v2TextEncodingFrame

#Region "Class Constants"
    Private Const FRAME_NAME As String = "Part In Set"
    Private Const FRAME_DESC As String = "Part in a set"
    Private Const TOKEN_SEPARATOR As Char = "/"
#End Region

#Region "Private Fields"
    Private m_partNum As Nullable(Of Byte)
    Private m_partCount As Nullable(Of Byte)
#End Region

#Region "Constructors"
    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions, _
                      ByVal frameBytes As Byte())
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, frameBytes)
        ' Split always returns at least one element. For example, "3/12" gives "3" and "12", "3"
        ' gives only "3", and anything after a second separator is ignored.
        Dim Components As String() = Me.Text.Split(TOKEN_SEPARATOR)

        If Components.Length > 0 Then
            Dim PartNumString As String = Components(0)
            ' If parsing throws, PartNum stays Nothing, and assigning it below leaves the part
            ' number cleared.
            Dim PartNum As Nullable(Of Byte)
            Try
                PartNum = PartNumString.ParseByte
            Catch ex As FormatException
                Me.Exceptions.Add(New ID3v2PartNumFormatException(Me, PartNumString))
            Catch ex As OverflowException
                Me.Exceptions.Add(New ID3v2PartNumFormatException(Me, PartNumString))
            End Try
            Try
                Me.PartNum = PartNum
            Catch ex As ID3v2PartNumFormatException
                Me.Exceptions.Add(ex)
            Catch ex2 As ID3v2PartNumPartCountRelationException
                Me.Exceptions.Add(ex2)
            End Try
        End If

        If Components.Length > 1 Then
            Dim PartCountString As String = Components(1)
            Dim PartCount As Nullable(Of Byte)
            Try
                PartCount = PartCountString.ParseByte
            Catch ex As FormatException
                Me.Exceptions.Add(New ID3v2PartCountFormatException(Me, PartCountString))
            Catch ex As OverflowException
                Me.Exceptions.Add(New ID3v2PartCountFormatException(Me, PartCountString))
            End Try
            Try
                ' A count whose number was missing or rejected cannot be stored. For example,
                ' "0/5" records a format exception for 0 and then a relation exception for 5. With
                ' "7/5" the number 7 is kept, but the count 5 is rejected as smaller than the
                ' number.
                Me.PartCount = PartCount
            Catch ex As ID3v2PartCountFormatException
                Me.Exceptions.Add(ex)
            Catch ex2 As ID3v2PartNumPartCountRelationException
                Me.Exceptions.Add(ex2)
            End Try
        End If
    End Sub

    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions)
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, TextEncodingTypes.ISO88591)
    End Sub

    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions, _
                      ByVal setNum As Byte)
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, TextEncodingTypes.ISO88591)
        ' Here a setter exception is not caught, so a part number of 0 makes the constructor
        ' throw.
        Me.PartNum = setNum
    End Sub

    Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                      ByVal frameID As String, _
                      ByVal tagVersion As ID3v2TagVersions, _
                      ByVal setNum As Byte, _
                      ByVal setCount As Byte)
        MyBase.New(frameType, frameID, FRAME_NAME, FRAME_DESC, tagVersion, TextEncodingTypes.ISO88591)
        Me.PartNum = setNum
        Me.PartCount = setCount
    End Sub
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Nothing clears the number and leaves PartCount as it is. 0 throws a format exception, and a
    ''' number above an existing count throws a relation exception, with the old value kept in both
    ''' cases.
    ''' </summary>
    Public Property PartNum() As Nullable(Of Byte)
        Get
            Return Me.m_partNum
        End Get
        Set(ByVal Value As Nullable(Of Byte))
            If Value.HasValue Then
                If Value.Value > Byte.MinValue Then
                    If Me.m_partCount.HasValue Then
                        If Value.Value <= Me.m_partCount.Value Then
                            Me.m_partNum = Value.Value
                        Else
                            Throw New ID3v2PartNumPartCountRelationException(Me, Value.Value, Me.m_partCount.Value)
                        End If
                    Else
                        Me.m_partNum = Value.Value
                    End If
                Else
                    Throw New ID3v2PartNumFormatException(Me, Value.ToString)
                End If
            Else
                Me.m_partNum = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing clears the count. 0 throws a format exception, a count while no number is set throws
    ''' a relation exception, and so does a count smaller than the number. For example, with PartNum
    ''' 4, a count of 3 is refused and a count of 4 is kept.
    ''' </summary>
    Public Property PartCount() As Nullable(Of Byte)
        Get
            Return Me.m_partCount
        End Get
        Set(ByVal Value As Nullable(Of Byte))
            If Value.HasValue Then
                If Value.Value > Byte.MinValue Then
                    If Me.m_partNum.HasValue Then
                        If Me.m_partNum.Value <= Value.Value Then
                            Me.m_partCount = Value.Value
                        Else
                            Throw New ID3v2PartNumPartCountRelationException(Me, Me.m_partNum.Value, Value.Value)
                        End If
                    Else
                        Throw New ID3v2PartNumPartCountRelationException(Me, Value.Value)
                    End If
                Else
                    Throw New ID3v2PartCountFormatException(Me, Value.ToString)
                End If
            Else
                Me.m_partCount = Nothing
            End If
        End Set
    End Property

#End Region

#Region "Friend Function Overrides"
    ''' <summary>
    ''' The setters do not touch Text, so it is rebuilt from the fields before the base turns it
    ''' into bytes.
    ''' </summary>
    Friend Overrides Function GetFrameBytes() As Byte()
        Me.rebuildText()
        Return MyBase.GetFrameBytes()
    End Function

#End Region

#Region "Public Function Overrides"
    ''' <summary>
    ''' Only the part number counts here; a count on its own does not make the frame set.
    ''' </summary>
    Public Overrides ReadOnly Property IsSet() As Boolean
        Get
            Return Me.m_partNum.HasValue
        End Get
    End Property

    ''' <summary>
    ''' For example, number 2 with count 5 gives "2/5", number 2 alone gives "2", and no number
    ''' gives an empty text even when a count is stored.
    ''' </summary>
    Private Sub rebuildText()
        If Me.m_partNum.HasValue Then
            If Me.m_partCount.HasValue Then
                Me.Text = Me.m_partNum.ToString + TOKEN_SEPARATOR + _
                          Me.m_partCount.ToString
            Else
                Me.Text = Me.m_partNum.ToString
            End If
        Else
            Me.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Calling ToString also overwrites Text with the rebuilt value.
    ''' </summary>
    Public Overrides Function ToString() As String
        rebuildText()
        Return String.Format("{0}: {1}; Text Encoding: {2}", _
                             Me.FrameName, _
                             Me.Text, _
                             Me.TextEncodingType)
    End Function

#End Region


End Class
