''' <summary>
''' The composers of a Composers frame, in the order they were added. ToString joins them with
''' "/", the separator the frame splits its text on.
''' </summary>
Public Class ComposerCollection
	Inherits CollectionBase

	Private m_parent As ID3v2ComposersFrame

	Public Sub New(ByVal parent As ID3v2ComposersFrame)
		m_parent = parent
	End Sub

	''' <summary>
	''' A name that is already in the collection throws ID3v2ComposerAlreadyExistsException.
	''' </summary>
	Public Sub Add(ByVal composerName As String)
		If Me.List.Contains(composerName) Then
			Throw New ID3v2ComposerAlreadyExistsException(m_parent, composerName)
		End If
		Me.List.Add(composerName)
	End Sub

	Public Overrides Function ToString() As String
		Return String.Join("/", CType(Me.InnerList.ToArray(GetType(String)), String()))
	End Function

End Class
