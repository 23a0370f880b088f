''' <summary>
''' Holds one lyric line with an optional position, and orders lyrics by that position.
''' SynchronizedLyricCollection keeps the lyrics in a list that re-sorts itself on each reported
''' change and announces changes through IBindingList.ListChanged, driven by CollectionBase's
''' completion hooks. Each lyric keeps a reference to its collection, and a bad position is reported
''' against the collection's parent frame. Lyrics without a position sort before those with one.
''' </summary>
Public Class SynchronizedLyric
    Implements IComparable

    Private d_Lyric As String
    ''' <summary>
    ''' Nothing means no position. IsSet is then False and the lyric sorts first.
    ''' </summary>
    Private d_Position As Integer?

    Private d_Parent As SynchronizedLyricCollection

    ''' <summary>
    ''' timeStamp is stored as given; the greater-than-zero check applies only through the Position
    ''' setter.
    ''' </summary>
    Friend Sub New(ByVal lyric As String, ByVal timeStamp As Integer, ByVal parent As SynchronizedLyricCollection)
        d_Lyric = lyric
        d_Position = timeStamp

        d_Parent = parent
    End Sub

    ''' <summary>
    ''' Changing the text does not re-sort the list or raise ListChanged by itself.
    ''' UpdateListChanged on the collection raises ItemChanged for a lyric found by its text.
    ''' </summary>
    Public Property Lyric() As String
        Get
            Return d_Lyric
        End Get
        Set(ByVal value As String)
            d_Lyric = value
        End Set
    End Property

    ''' <summary>
    ''' Changing the position does not re-sort the collection. The order is refreshed on the next
    ''' reported change or Sort call.
    ''' </summary>
    Public Property Position() As Integer?
        Get
            Return d_Position
        End Get
        Set(ByVal value As Integer?)
            If value Is Nothing Then
                d_Position = Nothing
            Else
                ' Zero and negative positions are refused, so 0 throws while 1 is accepted.
                If value > 0 Then
                    d_Position = value
                Else
                    ' Me.Parent.Parent is the frame that owns the collection.
                    Throw New ID3v2SynchronizedLyricPositionFormatException(Me.Parent.Parent, value)
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Parent() As SynchronizedLyricCollection
        Get
            Return d_Parent
        End Get
    End Property

    ''' <summary>
    ''' ArrayList.Sort in the collection uses this. The cast throws for an object that is not a
    ''' SynchronizedLyric.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        Dim otherLyric As SynchronizedLyric = CType(obj, SynchronizedLyric)

        If Not d_Position Is Nothing Then
            If Not otherLyric.Position Is Nothing Then
                ' This is the difference of the two positions: 300 against 1200 gives -900, so 300
                ' sorts first.
                Return (d_Position - otherLyric.Position)
            Else
                ' A set position sorts after an unset one, and two unset positions compare equal.
                Return 1
            End If
        Else
            If Not otherLyric.Position Is Nothing Then
                Return -1
            Else
                Return 0
            End If
        End If
    End Function

    Public ReadOnly Property IsSet() As Boolean
        Get
            ' And evaluates both sides. In Visual Basic a Nothing string equals String.Empty, so a
            ' lyric with no text counts as unset, as does one with no position.
            Return (d_Lyric <> String.Empty) And Not (d_Position Is Nothing)
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return String.Format("Position: {0}; Lyric: {1}", d_Position.AsDisplayString(), d_Lyric.AsDisplayString())
    End Function
End Class

''' <summary>
''' The list is re-sorted by CompareTo on every change it reports, so the order seen through Item
''' follows Position, with unset positions first.
''' </summary>
Public Class SynchronizedLyricCollection
    Inherits System.Collections.CollectionBase
    Implements System.ComponentModel.IBindingList

    ''' <summary>
    ''' The lyrics frame that owns this list. SynchronizedLyric uses it when reporting an invalid
    ''' position.
    ''' </summary>
    Private d_Parent As ID3v23SynchronizedLyricsFrame

    ''' <summary>
    ''' One Reset event with index -1, reused for every Clear.
    ''' </summary>
    Private rstListChanged As New System.ComponentModel.ListChangedEventArgs(ComponentModel.ListChangedType.Reset, -1)
    Public Event ListChanged(ByVal sender As Object, ByVal ev As System.ComponentModel.ListChangedEventArgs) Implements System.ComponentModel.IBindingList.ListChanged

    Friend Sub New(ByVal parent As ID3v23SynchronizedLyricsFrame)
        MyBase.New()

        d_Parent = parent
    End Sub

#Region " Methods specific to CollectionBase "
    ''' <summary>
    ''' Adding goes through List, so CollectionBase runs OnInsertComplete, which sorts the list and
    ''' raises ItemAdded.
    ''' </summary>
    Public Sub Add(ByVal lyric As String, ByVal timeStamp As Integer)
        List.Add(New SynchronizedLyric(lyric, timeStamp, Me))
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As SynchronizedLyric
        Get
            Return CType(MyBase.List.Item(index), SynchronizedLyric)

        End Get
    End Property

    ''' <summary>
    ''' Sorts in place by Position without raising ListChanged, for use after positions were changed
    ''' on the lyrics directly.
    ''' </summary>
    Public Sub Sort()
        MyBase.InnerList.Sort()
    End Sub

    Public ReadOnly Property Parent() As ID3v23SynchronizedLyricsFrame
        Get
            Return d_Parent
        End Get
    End Property

    ''' <summary>
    ''' Removes the first lyric with this text. Text that is not in the list throws, as removing
    ''' a missing item does.
    ''' </summary>
    Public Overloads Sub Remove(ByVal value As String)
        MyBase.List.Remove(MyBase.InnerList.Cast(Of SynchronizedLyric)().FirstOrDefault(Function(item) item.Lyric = value))
    End Sub

    Protected Overridable Sub OnListChanged(ByVal ev As System.ComponentModel.ListChangedEventArgs)
        ' The sort runs before the event so handlers see the list in order. Only an insert takes
        ' its index after sorting; the other indexes were taken before.
        MyBase.InnerList.Sort()
        RaiseEvent ListChanged(Me, ev)
    End Sub

    Protected Overrides Sub OnClearComplete()
        ' A Clear is reported as a single Reset rather than one deletion per item.
        OnListChanged(rstListChanged)
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        ' The sort may move the new lyric, so its index is taken after sorting.
        MyBase.InnerList.Sort()
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemAdded, MyBase.InnerList.IndexOf(value)))
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemDeleted, index))
    End Sub

    Protected Overrides Sub OnSetComplete(ByVal index As Integer, ByVal oldValue As Object, ByVal newValue As Object)
        ' Setting an item to the same object raises nothing. Replacing it with a different object
        ' is reported as ItemChanged.
        If oldValue IsNot newValue Then
            OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, index))
        End If
    End Sub

    Friend Sub UpdateListChanged(ByVal lyric As String)
        ' Finds the first lyric with this text. If none matches, IndexOf of Nothing gives -1, and
        ' the event is still raised with that index.
        Dim i As Integer = List.IndexOf(MyBase.InnerList.Cast(Of SynchronizedLyric)().FirstOrDefault(Function(item) item.Lyric = lyric))
        OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, i))
    End Sub
#End Region

#Region " IBindingList Implementation "
    ''' <summary>
    ''' Items can be edited and removed, but AllowNew is False and AddNew throws, so new lyrics come
    ''' only from Add.
    ''' </summary>
    ReadOnly Property AllowEdit() As Boolean Implements System.ComponentModel.IBindingList.AllowEdit
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' AddNew is not supported.
    ''' </summary>
    ReadOnly Property AllowNew() As Boolean Implements System.ComponentModel.IBindingList.AllowNew
        Get
            Return False
        End Get
    End Property

    ReadOnly Property AllowRemove() As Boolean Implements System.ComponentModel.IBindingList.AllowRemove
        Get
            Return True
        End Get
    End Property

    ReadOnly Property SupportsChangeNotification() As Boolean Implements System.ComponentModel.IBindingList.SupportsChangeNotification
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Searching and sorting are reported as unsupported, and every sort, index and find member
    ''' below throws NotSupportedException.
    ''' </summary>
    ReadOnly Property SupportsSearching() As Boolean Implements System.ComponentModel.IBindingList.SupportsSearching
        Get
            Return False
        End Get
    End Property

    ReadOnly Property SupportsSorting() As Boolean Implements System.ComponentModel.IBindingList.SupportsSorting
        Get
            Return False
        End Get
    End Property

    Public Function AddNew() As Object Implements System.ComponentModel.IBindingList.AddNew
        Throw New NotSupportedException
    End Function

    ''' <summary>
    ''' IsSorted throws like the other sort members, even though the list keeps itself in Position
    ''' order.
    ''' </summary>
    ReadOnly Property IsSorted() As Boolean Implements System.ComponentModel.IBindingList.IsSorted
        Get
            Throw New NotSupportedException
        End Get
    End Property

    ReadOnly Property SortDirection() As System.ComponentModel.ListSortDirection Implements System.ComponentModel.IBindingList.SortDirection
        Get
            Throw New NotSupportedException
        End Get
    End Property

    ReadOnly Property SortProperty() As System.ComponentModel.PropertyDescriptor Implements System.ComponentModel.IBindingList.SortProperty
        Get
            Throw New NotSupportedException
        End Get
    End Property

    Sub AddIndex(ByVal prop As System.ComponentModel.PropertyDescriptor) Implements System.ComponentModel.IBindingList.AddIndex
        Throw New NotSupportedException
    End Sub

    Sub ApplySort(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection) Implements System.ComponentModel.IBindingList.ApplySort
        Throw New NotSupportedException
    End Sub

    Function Find(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal key As Object) As Integer Implements System.ComponentModel.IBindingList.Find
        Throw New NotSupportedException
    End Function

    Sub RemoveIndex(ByVal prop As System.ComponentModel.PropertyDescriptor) Implements System.ComponentModel.IBindingList.RemoveIndex
        Throw New NotSupportedException
    End Sub

    Sub RemoveSort() Implements System.ComponentModel.IBindingList.RemoveSort
        Throw New NotSupportedException
    End Sub
#End Region
End Class
