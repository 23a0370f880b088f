Imports System.Collections
Public Class ID3ExceptionCollection
    Inherits System.Collections.CollectionBase

    ''' <summary>
    ''' Nothing is ignored, so callers can pass a result without checking it first.
    ''' </summary>
    Public Sub Add(ByVal exception As UltraID3Exception)
        If exception IsNot Nothing Then
            Me.List.Add(exception)
        End If
    End Sub

    Public Sub AddRange(ByVal exceptions As ID3TagExceptionCollection)
        For Each ue As ID3TagException In exceptions
            Me.List.Add(ue)
        Next
    End Sub

    ''' <summary>
    ''' Each entry is cast to ID3TagException, so only entries of that type can be read back
    ''' through this property.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As ID3TagException
        Get
            Return DirectCast(Me.List(index), ID3TagException)
        End Get
    End Property

End Class
