''' <summary>
''' Gathers ID3 metadata exceptions in a typed list, dropping Nothing when entries are added one at
''' a time and letting whole exception collections be merged in.
''' </summary>
Public Class ID3MetaDataExceptionCollection
    Inherits CollectionBase

#Region " Methods "

    ''' <summary>
    ''' Nothing is ignored instead of being stored.
    ''' </summary>
    Public Sub Add(ByVal exception As ID3MetaDataException)

        If exception IsNot Nothing Then
            List.Add(exception)
        End If

    End Sub

    ''' <summary>
    ''' Copies entries in order, without the Nothing test that Add applies.
    ''' </summary>
    Public Sub AddRange(ByVal exceptions As ID3MetaDataExceptionCollection)

        For Each exception As ID3MetaDataException In exceptions
            List.Add(exception)
        Next

    End Sub

    ''' <summary>
    ''' Tag exceptions are appended as they are into this metadata list.
    ''' </summary>
    Public Sub AddRange(ByVal items As ID3TagExceptionCollection)

        For Each exception As ID3TagException In items
            List.Add(exception)
        Next

    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As ID3MetaDataException
        Get
            Return DirectCast(List.Item(index), ID3MetaDataException)
        End Get
    End Property

    ''' <summary>
    ''' Returns a typed array copy of the entries.
    ''' </summary>
    Public Function ToArray() As ID3MetaDataException()
        Return DirectCast(InnerList.ToArray(GetType(ID3MetaDataException)), ID3MetaDataException())
    End Function

#End Region

End Class
