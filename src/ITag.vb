''' <summary>
''' A public interface that the Version 1 and Version 2 objects implement.
''' </summary>
Public Interface ITag

    ''' <summary>
    ''' Gets and sets the Artist of the track. For ID3v2, gets or sets the Lead Performers/Soloist frame(s).
    ''' </summary>
    Property Artist() As String

    ''' <summary>
    ''' Gets or sets the Title of the track.
    ''' </summary>
    Property Title() As String

    ''' <summary>
    ''' Gets or sets the Album the track is on.
    ''' </summary>
    ''' <value>Could be blank or Nothing.</value>
    ''' <returns>Returns a string.</returns>
    Property Album() As String

    ''' <summary>
    ''' Gets or sets the Publishing date or Year of Publish of the track.
    ''' </summary>
    ''' <returns>An Int16, or Nothing if no year is set.</returns>
    Property [Year]() As Int16?

    ''' <summary>
    ''' Gets or sets the Comments field of the tag.
    ''' </summary>
    ''' <returns>Either returns a string of the Comments value, or returns Nothing if there is no comment.</returns>
    Property Comments() As String

    ''' <summary>
    ''' Writes out any changes to properties of the tag to the appropriate tag.
    ''' </summary>
    Sub Write()

    ''' <summary>
    ''' Clear out all frames such that no tag frame exists in the file.
    ''' </summary>
    Sub Clear()

End Interface
