''' <summary>
''' The ID3v2 Official artist/performer webpage text encoding frame.
''' </summary>
Public MustInherit Class ID3v2OfficialArtistWebAddressFrame

  Inherits ID3v2WebAddressFrame

#Region "Member Variables"

  ''' <summary>
  ''' Name and description passed to the web address base by all three constructors, so every such
  ''' frame shares them.
  ''' </summary>
  Private Const msNAME As String = "Artist Web Page"
  Private Const msDESCRIPTION As String = "Official web page of " & _
    "artist/performer"

#End Region

#Region "Construction"

  ''' <summary>
  ''' Decode path: the subclass's type, ID and version, plus the raw bytes, go to the web address
  ''' base.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, _
    ByVal frameBytes As Byte())

    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      frameBytes)

  End Sub

  ''' <summary>
  ''' Leaves the address unset, and these constructors take no text encoding.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
    ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions)

    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion)

  End Sub

  ''' <summary>
  ''' Unlike the text frames, the address is given to the base constructor rather than assigned
  ''' afterwards.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, _
    ByVal tagVersion As ID3v2TagVersions, ByVal webAddress As String)

    MyBase.New(frameType, frameID, msNAME, msDESCRIPTION, tagVersion, _
      webAddress)

  End Sub

#End Region

End Class
