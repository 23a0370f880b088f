''' <summary>
''' Represents the ID3 v2.2 Involved people list frame.
''' </summary>
Public Class ID3v22InvolvedPeopleListFrame

    Inherits ID3v22UnableToDecodeYetFrame

#Region "Member Variables"

    ''' <summary>
    ''' No tag version is kept here. The base constructor takes only the type, the ID and the
    ''' bytes.
    ''' </summary>
    Private Const mFrameType As ID3v2FrameTypes = _
      ID3v2FrameTypes.ID3v22InvolvedPeopleList
    Private Const mFrameID As String = "IPL"

#End Region

#Region "Construction"

    ''' <summary>
    ''' Friend and bytes-only, so this frame can be read from a tag but not created by callers.
    ''' </summary>
    Friend Sub New(ByVal frameBytes() As Byte)

        MyBase.New(mFrameType, mFrameID, frameBytes)

    End Sub

#End Region

End Class
