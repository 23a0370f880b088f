''' <summary>
''' Typed list of tag exceptions that ignores Nothing on Add and can take in another such
''' collection.
''' </summary>
Public Class ID3TagExceptionCollection
    Inherits CollectionBase
    Public Overloads Sub Add(ByVal item As ID3TagException)
        If Not item Is Nothing Then
            List.Add(item)
        End If
    End Sub

    ''' <summary>
    ''' Appends the other collection's items in order.
    ''' </summary>
    Public Sub AddRange(ByVal items As ID3TagExceptionCollection)
        For Each item As ID3TagException In items
            List.Add(item)
        Next
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As ID3TagException
        Get
            Return CType(List.Item(index), ID3TagException)
        End Get
    End Property
End Class
