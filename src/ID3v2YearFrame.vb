''' <summary>
''' ID3 v2 frame containing the recording year.
''' </summary>
Public MustInherit Class ID3v2YearFrame
  Inherits ID3v2TextEncodingFrame

  Private Const YearFrameName As String = "Year"
  Private Const YearFrameDescription As String = "Recording Year"

#Region "Data Members"
  ''' <summary>
  ''' The value is nullable, and Nothing means no valid year has been stored. Text holds the string
  ''' form that the setter writes.
  ''' </summary>
  Private _year As Short?
#End Region

#Region "Constructors"
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal frameBytes As Byte())
    MyBase.New(frameType, frameID, YearFrameName, YearFrameDescription, tagVersion, frameBytes)

    Dim parsedYear As Short? = Nothing

    ' Parsing and validating are kept as separate steps so that each failure is recorded in
    ' Exceptions. Text such as "abc" (FormatException) or "40000" (OverflowException) leaves
    ' parsedYear as Nothing.
    Try
      parsedYear = ToNullableShort(Text)
    Catch ex As FormatException
      Exceptions.Add(New ID3YearFormatException(Me, Text))
    Catch ex As OverflowException
      Exceptions.Add(New ID3YearFormatException(Me, Text))
    End Try

    Try
      ' The setter still runs when parsedYear is Nothing, and IsValidYear decides whether that
      ' passes. A rejection is stored instead of being thrown.
      Me.Year = parsedYear
    Catch ex As ID3YearFormatException
      Exceptions.Add(ex)
    End Try
  End Sub
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions)
    MyBase.New(frameType, frameID, YearFrameName, YearFrameDescription, tagVersion, TextEncodingTypes.ISO88591)
  End Sub
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal year As Short)
    MyBase.New(frameType, frameID, YearFrameName, YearFrameDescription, tagVersion, TextEncodingTypes.ISO88591)
    Me.Year = year
  End Sub
#End Region

#Region "Public Properties"
  ''' <summary>
  ''' Gets or sets the recording year.
  ''' </summary>
  Public Property Year() As Short?
    Get
      Return _year
    End Get
    Set(ByVal value As Short?)
      ' Both fields change only after validation, so a rejected value leaves _year and Text as
      ' they were. A valid Nothing makes Text an empty string.
      If value.IsValidYear Then
        _year = value
        Text = value.ToString()
      Else
        Throw New ID3YearFormatException(Me, value)
      End If
    End Set
  End Property
#End Region

  Public Overrides Function ToString() As String
    ' The display uses _year rather than Text, so an unparsable text shows as no year.
    Return String.Format("{0}: {1}; Text Encoding: {2}", FrameName, _year.AsDisplayString(), TextEncodingType)
  End Function

End Class
