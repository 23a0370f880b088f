Imports System.Text

''' <summary>
''' Holds a genre name plus cover and remix flags. Stored text is NUL-separated tokens, where "CR"
''' marks a cover and "RX" a remix. Text is rebuilt from the fields before writing.
''' </summary>
Public MustInherit Class ID3v2GenreFrame
  Inherits ID3v2TextEncodingFrame

#Region "Private Instance Fields"

  Private Const GENRE_FRAME_NAME As String = "Genre"
  Private Const GENRE_DESCRIPTION As String = "Genre or 'content type' of this track"

  Private Const COVER_CONSTANT As String = "CR"
  Private Const REMIX_CONSTANT As String = "RX"

  Private m_genre As String
  Private m_cover As Boolean
  Private m_remix As Boolean

  ''' <summary>
  ''' The parentheses around a numeric genre reference, as in "(17)".
  ''' </summary>
  Private m_delimiterCharacterArray() As Char = {"("c, ")"c}

#End Region

#Region "Constructors"

  ''' <summary>
  ''' This constructor creates a ID3v2GenreFrame and fills the fields of the
  ''' frame with the data in frameBytes.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal frameBytes() As Byte)

    MyBase.New(frameType, frameID, GENRE_FRAME_NAME, GENRE_DESCRIPTION, tagVersion, frameBytes)

    ' With empty text nothing is parsed and m_genre stays Nothing. VB string comparison treats
    ' Nothing as equal to String.Empty, so the later empty checks still hold.
    If Text <> String.Empty Then
      Dim genreArray() As String = Text.Split(New Char() {Chr(0)})
      ProcessGenreArray(genreArray)
    End If

  End Sub

  ''' <summary>
  ''' This constructor creates a ID3v2GenreFrame with the
  ''' specified ID3v2TextEncodingType and no Genre.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal textEncodingType As TextEncodingTypes)

    MyBase.New(frameType, frameID, GENRE_FRAME_NAME, GENRE_DESCRIPTION, tagVersion, textEncodingType)

  End Sub

  ''' <summary>
  ''' This constructor creates a ID3v2GenreFrame with ISO-8859-1
  ''' encoding and the Genre specified in the genre parameter.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal genre As String)

    MyBase.New(frameType, frameID, GENRE_FRAME_NAME, GENRE_DESCRIPTION, tagVersion, TextEncodingTypes.ISO88591)

    ' Stored as given: "(17)" or "CR" passed here is not turned into a genre name or flag, and
    ' is written out as the name.
    m_genre = genre

  End Sub

#End Region

#Region "Public Instance Properties/Methods"

  Public Property IsCover() As Boolean
    Get
      Return m_cover
    End Get
    Set(ByVal value As Boolean)
      m_cover = value
    End Set
  End Property

  Public Property IsRemix() As Boolean
    Get
      Return m_remix
    End Get
    Set(ByVal value As Boolean)
      m_remix = value
    End Set
  End Property

  Public Property Genre() As String
    Get
      Return m_genre
    End Get
    Set(ByVal value As String)
      m_genre = value
    End Set
  End Property

#End Region

#Region "Private Instance Methods"

  Private Sub ProcessGenreArray(ByVal genreArray() As String)

    For Each genreToken As String In genreArray

      ' Matching is exact and case-sensitive, so "cr" is appended as genre text, not taken as a
      ' cover marker.
      Select Case genreToken

        Case String.Empty
          'Do nothing if the token is empty.

        Case COVER_CONSTANT
          m_cover = True

        Case REMIX_CONSTANT
          m_remix = True

        Case Else

          If IsNumeric(genreToken) Then

            genreToken = genreToken.Trim(m_delimiterCharacterArray)

            Try
              ' Values above 255 do not fit a Byte and raise OverflowException, and a token such
              ' as "17.5" raises FormatException; both are logged with the raw token. A number in
              ' range but absent from the genre table is logged with the number.
              Dim genreNumber As Byte = Byte.Parse(genreToken)

              If GenreInfoCollection.IsValidGenre(genreNumber) Then
                AppendGenreString(GenreInfoCollection.GetGenreName(genreNumber))
              Else
                Exceptions.Add(New ID3InvalidGenreException(Me, genreNumber))
              End If

            Catch ex As Exception When TypeOf ex Is OverflowException OrElse TypeOf ex Is FormatException
              Exceptions.Add(New ID3InvalidGenreException(Me, genreToken))
            End Try

          Else

            'Since the genre number is not numeric, then it is straight text. So the genre will be set to this text.
            'A token starting with a parenthesis is split. Its non-numeric parts are kept, and
            'its numbers are looked up only when it holds nothing else.
            If genreToken.StartsWith("(") = False Then
              AppendGenreString(genreToken)
            Else
              ' The numeric part of "(17)Rock" is dropped, not looked up: it splits into "17"
              ' and "Rock", and only "Rock" is appended. "(17)(31)" has only numbers, so both
              ' are processed as genre numbers.
              Dim splitGenreToken() As String = genreToken.Split(m_delimiterCharacterArray, StringSplitOptions.RemoveEmptyEntries)
              If Array.TrueForAll(splitGenreToken, Function(part) IsNumeric(part)) Then
                ProcessGenreArray(splitGenreToken)
              End If
              For Each tempGenreToken As String In splitGenreToken
                If IsNumeric(tempGenreToken) = False Then
                  AppendGenreString(tempGenreToken)
                End If
              Next
            End If

          End If

      End Select

    Next genreToken

  End Sub

  ''' <summary>
  ''' Several names are joined with ", ", so "Rock" then "Pop" gives "Rock, Pop". A Nothing
  ''' m_genre counts as empty.
  ''' </summary>
  Private Sub AppendGenreString(ByVal genreString As String)

    'Append the genre to the current genre string

    If m_genre = String.Empty Then
      m_genre = genreString
    Else
      m_genre = String.Format("{0}, {1}", m_genre, genreString)
    End If

  End Sub

#End Region

#Region "Public Instance Properties/Methods"

  ''' <summary>
  ''' SetText overwrites Text from the fields, so the current name and flags are always what gets
  ''' written.
  ''' </summary>
  Friend Overrides Function GetFrameBytes() As Byte()

    SetText()

    Return MyBase.GetFrameBytes()

  End Function

  Public Overrides Function ToString() As String

    Return String.Format("Genre: {0}; Remix: {1}; Cover: {2}; Text Encoding: {3}", _
                         StripZeroBytes(m_genre), _
                         m_remix, _
                         m_cover, _
                         TextEncodingType)

  End Function

#End Region

#Region "Protected Overrides Instance Properties/Methods"

  ''' <summary>
  ''' Returns a value which indicates whether or not this Genre frame has been
  ''' "filled in" with at least one piece of information. This is overridden
  ''' because a Genre frame may only have a genre name, or the cover and/or
  ''' remix bits set which marks it as a "filled" or "set" frame.
  ''' </summary>
  ''' <value><c>true</c> if this instance has a genre name, cover info, or remix info; 
  ''' otherwise, <c>false</c>.</value>
  Public Overrides ReadOnly Property IsSet() As Boolean
    Get
      Return (m_genre <> String.Empty Or m_cover Or m_remix)
    End Get
  End Property

#End Region

#Region "Protected Instance Methods"

  ''' <summary>
  ''' Sets the text array from the internal data members.
  ''' </summary>
  Protected Sub SetText()

    ' The layout is the name, NUL, then "CR" NUL and "RX" NUL when flagged; a remixed cover of
    ' "Rock" becomes Rock, NUL, CR, NUL, RX, NUL. With no name the text starts with a lone NUL,
    ' which parsing skips as an empty token.
    Dim tempText As String = m_genre & Chr(0)

    If m_cover Then
      tempText &= COVER_CONSTANT & Chr(0)
    End If

    If m_remix Then
      tempText &= REMIX_CONSTANT & Chr(0)
    End If

    Text = tempText

  End Sub

#End Region

End Class
