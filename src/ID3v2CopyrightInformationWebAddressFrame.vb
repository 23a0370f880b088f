''' <summary>
''' Derives from the web address frame rather than the text encoding frame, which is why no
''' constructor takes a text encoding.
''' </summary>
Public MustInherit Class ID3v2CopyrightInformationWebAddressFrame
  Inherits ID3v2WebAddressFrame

#Region "Private Instance Fields"

  Private Const COPYRIGHT_INFORMATION_WEB_ADDRESS_FRAME_NAME As String = "Copyright Web Address"
  Private Const COPYRIGHT_INFORMATION_WEB_ADDRESS_DESCRIPTION As String = "Web address of copyright/legal infromation"

#End Region

#Region "Constructors"

  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal frameBytes As Byte())

    MyBase.New(frameType, frameID, COPYRIGHT_INFORMATION_WEB_ADDRESS_FRAME_NAME, COPYRIGHT_INFORMATION_WEB_ADDRESS_DESCRIPTION, tagVersion, frameBytes)

  End Sub

  ''' <summary>
  ''' Creates a frame with no address set.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions)

    MyBase.New(frameType, frameID, COPYRIGHT_INFORMATION_WEB_ADDRESS_FRAME_NAME, COPYRIGHT_INFORMATION_WEB_ADDRESS_DESCRIPTION, tagVersion)

  End Sub

  ''' <summary>
  ''' The address is handed to the base constructor unchanged.
  ''' </summary>
  Protected Sub New(ByVal frameType As ID3v2FrameTypes, _
                    ByVal frameID As String, _
                    ByVal tagVersion As ID3v2TagVersions, _
                    ByVal webAddress As String)

    MyBase.New(frameType, frameID, COPYRIGHT_INFORMATION_WEB_ADDRESS_FRAME_NAME, COPYRIGHT_INFORMATION_WEB_ADDRESS_DESCRIPTION, tagVersion, webAddress)

  End Sub

#End Region

End Class
