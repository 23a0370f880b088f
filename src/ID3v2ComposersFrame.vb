''' <summary>
''' Keeps composers as a collection and treats Text only as the stored form. Text is rebuilt from
''' the collection whenever bytes or a display string are produced.
''' </summary>
Public MustInherit Class ID3v2ComposersFrame
  Inherits ID3v2TextEncodingFrame

#Region "Private Instance Fields"

  Private Const COMPOSERS_FRAME_NAME As String = "Composers"
  Private Const COMPOSERS_DESCRIPTION As String = "The composers of this track"
  Private m_composers As New ComposerCollection(Me)

#End Region

#Region "Private Shared Fields"

  ''' <summary>
  ''' Composers in the stored text are separated by "/". To read back the same list after writing,
  ''' the collection's string form must use this same separator.
  ''' </summary>
  Private Shared m_delimeters() As String = {"/"}

#End Region

#Region "Constructors"

  ''' <summary>
  ''' Instantiates a new version of the <see cref="ID3v2ComposersFrame" /> class.
  ''' </summary>
  ''' <param name="frameType">The type of Composers frame to instantiate.</param>
  ''' <param name="frameID">The frame ID of Composers frame to instantiate.</param>
  ''' <param name="tagVersion">The version of the tag which contains the specified frame.</param>
  ''' <param name="frameBytes">The frame bytes to use to populate the Composers frame.</param>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal frameBytes() As Byte)


    ' MyBase.New decodes frameBytes into Text, and the split below depends on that.
    MyBase.New(frameType, frameID, COMPOSERS_FRAME_NAME, COMPOSERS_DESCRIPTION, tagVersion, frameBytes)

    'Split the composers into individual items in the composer list.
    Dim composersArray() As String = Text.Split(m_delimeters, StringSplitOptions.RemoveEmptyEntries)

    ' The split drops empty pieces, so "A//B/" gives two composers. If the collection rejects a
    ' composer, it is logged in Exceptions and the rest still load.
    For Each composer As String In composersArray
      Try
        m_composers.Add(composer)
      Catch ex As ID3TagException
        Exceptions.Add(ex)
      End Try
    Next

  End Sub

  ''' <summary>
  ''' Instantiates a new version of the <see cref="ID3v2ComposersFrame" /> class.
  ''' </summary>
  ''' <param name="frameType">The type of Composers frame to instantiate.</param>
  ''' <param name="frameID">The frame ID of Composers frame to instantiate.</param>
  ''' <param name="tagVersion">The version of the tag which contains the specified frame.</param>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions)

    MyBase.New(frameType, frameID, COMPOSERS_FRAME_NAME, COMPOSERS_DESCRIPTION, tagVersion, TextEncodingTypes.ISO88591)

  End Sub

  ''' <summary>
  ''' Instantiates a new version of the <see cref="ID3v2ComposersFrame" /> class.
  ''' </summary>
  ''' <param name="frameType">The type of Composers frame to instantiate.</param>
  ''' <param name="frameID">The frame ID of Composers frame to instantiate.</param>
  ''' <param name="tagVersion">The version of the tag which contains the specified frame.</param>
  ''' <param name="textEncodingType">The text encoding to instantiate the frame with.</param>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal textEncodingType As TextEncodingTypes)

    MyBase.New(frameType, frameID, COMPOSERS_FRAME_NAME, COMPOSERS_DESCRIPTION, tagVersion, textEncodingType)

  End Sub

  ''' <summary>
  ''' Instantiates a new version of the <see cref="ID3v2ComposersFrame" /> class.
  ''' </summary>
  ''' <param name="frameType">The type of Composers frame to instantiate.</param>
  ''' <param name="frameID">The frame ID of Composers frame to instantiate.</param>
  ''' <param name="tagVersion">The version of the tag which contains the specified frame.</param>
  ''' <param name="composer">The composer to add to the frame.</param>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal composer As String)

    MyBase.New(frameType, frameID, COMPOSERS_FRAME_NAME, COMPOSERS_DESCRIPTION, tagVersion, TextEncodingTypes.ISO88591)

    m_composers.Add(composer)

  End Sub

  ''' <summary>
  ''' Instantiates a new version of the <see cref="ID3v2ComposersFrame" /> class.
  ''' </summary>
  ''' <param name="frameType">The type of Composers frame to instantiate.</param>
  ''' <param name="frameID">The frame ID of Composers frame to instantiate.</param>
  ''' <param name="tagVersion">The version of the tag which contains the specified frame.</param>
  ''' <param name="composers">The composers to add to the frame.</param>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal composers As ComposerCollection)

    MyBase.New(frameType, frameID, COMPOSERS_FRAME_NAME, COMPOSERS_DESCRIPTION, tagVersion, TextEncodingTypes.ISO88591)

    m_composers = composers

  End Sub

#End Region

#Region "Public Instance Properties/Methods"

  Public Property Composers() As ComposerCollection
    Get
      Return m_composers
    End Get
    Set(ByVal value As ComposerCollection)
      m_composers = value
    End Set
  End Property

#End Region

#Region "Internal Instance Properties/Methods"

  ''' <summary>
  ''' Text is refreshed from the collection before encoding, so changes made through Composers
  ''' after loading are written out.
  ''' </summary>
  Friend Overrides Function GetFrameBytes() As Byte()

    SetText()

    Return MyBase.GetFrameBytes()

  End Function

#End Region

#Region "Public Overrides Instance Properties/Methods"

  ''' <summary>
  ''' Only the collection counts: an empty list leaves the frame unset, whatever Text holds.
  ''' </summary>
  Public Overrides ReadOnly Property IsSet() As Boolean
    Get
      Return m_composers.Count > 0
    End Get
  End Property

  ''' <summary>
  ''' Refreshes Text first so the output matches the current collection.
  ''' </summary>
  Public Overrides Function ToString() As String

    SetText()

    Return MyBase.ToString()

  End Function

#End Region

#Region "Private Methods"

  Private Sub SetText()

    Text = m_composers.ToString()

  End Sub

#End Region

End Class
