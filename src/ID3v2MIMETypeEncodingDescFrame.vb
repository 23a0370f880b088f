''' <summary>
''' This class represents ID3v2 frames that take the following form:
''' Text encoding    $xx
''' MIME type        &lt;text string&gt; $00
''' Picture type     $xx
''' Description      &lt;text string&gt; $00 (00)
''' Picture data     &lt;binary data&gt;
''' </summary>
''' <remarks></remarks>
Public MustInherit Class ID3v2MIMETypeEncodingDescFrame
   Inherits ID3v2TextEncodingDescFrame

   ''' <summary>
   ''' Adds no parsing of its own. The MIME and picture layout in the summary is neither read nor
   ''' written here.
   ''' </summary>
   Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, _
      ByVal frameName As String, ByVal frameDescription As String, ByVal tagVersion As ID3v2TagVersions)

      MyBase.New(frameType, frameID, frameName, frameDescription, tagVersion)

   End Sub

End Class
