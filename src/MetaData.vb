''' <summary>
''' Base class for all tags and frames
''' </summary>
''' <remarks></remarks>
Public MustInherit Class MetaData

	''' <summary>
	''' Holds no state; every derived tag and frame keeps its own fields.
	''' </summary>
	Public Sub New()
	End Sub

End Class
