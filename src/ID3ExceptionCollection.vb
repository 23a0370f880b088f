' Keeps UltraID3Exception entries: Add drops Nothing, AddRange copies a tag exception collection,
' and Item reads them back by index.
Imports System.Collections
Public Class ID3ExceptionCollection
    Inherits System.Collections.CollectionBase

    Public Sub Add(ByVal exception As UltraID3Exception)
        If exception IsNot Nothing Then
            Me.List.Add(exception)
        End If
    End Sub

    Public Sub AddRange(ByVal exceptions As ID3TagExceptionCollection)
        ' Each entry is copied as it stands, in the source collection's order.
        For Each ue As ID3TagException In exceptions
            Me.List.Add(ue)
        Next
    End Sub

    ''' <summary>
    ''' Entries are read back as the UltraID3Exception that Add takes.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As UltraID3Exception
        Get
            Return DirectCast(Me.List(index), UltraID3Exception)
        End Get
    End Property

End Class
