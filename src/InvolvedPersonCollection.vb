' Keeps the people of an involved-people frame in a list ordered by person name and reports
' changes to bound controls through the IBindingList ListChanged event. CollectionBase calls the
' insert, remove, set and clear hooks after each change. Each hook builds a ListChangedEventArgs
' and passes it to OnListChanged, which re-sorts the inner list by the persons' name comparison
' before raising the event. Add gives each new person this collection as its parent, and the
' collection in turn holds the owning frame. Searching, sort requests, indexes and AddNew are not
' offered to binding clients.
Option Strict Off
Option Explicit On 
Imports System.ComponentModel

''' <summary>
''' A dynamically-sized collection of <see cref="InvolvedPerson"/> objects.
''' </summary>
''' <remarks>
''' This collection is held on the <see cref="ID3v23InvolvedPeopleListFrame"/> object.
''' </remarks>
Public Class InvolvedPersonCollection
	Inherits CollectionBase
	Implements IBindingList

	''' <summary>
	''' The frame is kept so a person can reach it as Parent.Parent, which the person's setters pass
	''' to the exceptions they throw.
	''' </summary>
	Friend Sub New(ByVal parent As ID3v23InvolvedPeopleListFrame)
		m_parent = parent
	End Sub

	''' <summary>
	''' Adds a person to the collection.
	''' </summary>
	Public Overloads Sub Add(ByVal personName As String, ByVal involvementType As String)

		' The person's constructor stores both strings as given, so the empty-value checks in its
		' setters do not apply here; the insert then triggers OnInsertComplete, which sorts the
		' new person into place.
		Me.List.Add(New InvolvedPerson(personName, involvementType, Me))

	End Sub

	''' <summary>
	''' Returns the item at the specified index.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal index As Integer) As InvolvedPerson
		Get
			' The stored element comes back as Object and is converted implicitly under Option
			' Strict Off; indices follow the current name order, not insertion order.
			Return Me.List.Item(index)
		End Get
	End Property

	Private m_parent As ID3v23InvolvedPeopleListFrame

	''' <summary>
	''' Returns the <see cref="ID3v23InvolvedPeopleListFrame"/> this collection belongs to.
	''' </summary>
	Public ReadOnly Property Parent() As ID3v23InvolvedPeopleListFrame
		Get
			Return m_parent
		End Get
	End Property

	''' <summary>
	''' Removes the specified person from the collection
	''' </summary>
	Public Sub Remove(ByVal value As String)

		' The list holds InvolvedPerson objects, so the first person with this name is removed.
		' A name that is not in the list throws, as removing a missing item does.
		Me.List.Remove(Me.InnerList.Cast(Of InvolvedPerson)().FirstOrDefault(Function(person) person.PersonName = value))

	End Sub

	''' <summary>
	''' Sorting uses InvolvedPerson.CompareTo, a String.Compare of person names, so listeners see
	''' the list in name order whenever the event fires.
	''' </summary>
	Protected Overridable Sub OnListChanged(ByVal ev As ListChangedEventArgs)

		Me.InnerList.Sort()

		RaiseEvent ListChanged(Me, ev)

	End Sub

	Protected Overrides Sub OnClearComplete()

		' The shared reset event carries index -1, meaning the whole list changed rather than one
		' item.
		Me.OnListChanged(m_resetEvent)

	End Sub

	Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)

		' The sort may move the new person, so its index is taken after sorting.
		Me.InnerList.Sort()
		' Example: with "Zoe" in the list, adding "Adam" sorts him to the front, so the event
		' reports index 0 rather than the appended index 1.
		Me.OnListChanged(New ListChangedEventArgs(ListChangedType.ItemAdded, Me.InnerList.IndexOf(value)))

	End Sub

	Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)

		' The index is where the person stood before removal; taking an item out of a sorted list
		' leaves it sorted.
		Me.OnListChanged(New ListChangedEventArgs(ListChangedType.ItemDeleted, index))

	End Sub

	Protected Overrides Sub OnSetComplete(ByVal index As Integer, ByVal oldValue As Object, ByVal newValue As Object)

		' The check is by reference, so assigning the same person object back raises no event.
		If oldValue IsNot newValue Then

			Me.OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, index))
		End If
	End Sub

	Private m_resetEvent As New ListChangedEventArgs(ListChangedType.Reset, -1)

	Public Event ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Implements System.ComponentModel.IBindingList.ListChanged

	Friend Sub OnInnerPropertyChanged(ByVal person As InvolvedPerson)

		' IndexOf compares with Equals, which InvolvedPerson does not override, so only the same
		' object matches; a person not in the list gives -1.
		Dim index As Integer = Me.List.IndexOf(person)

		Me.OnListChanged(New ListChangedEventArgs(ListChangedType.ItemChanged, index))

	End Sub

	Public ReadOnly Property AllowEdit() As Boolean Implements System.ComponentModel.IBindingList.AllowEdit
		Get
			Return True
		End Get
	End Property

	Public ReadOnly Property AllowNew() As Boolean Implements System.ComponentModel.IBindingList.AllowNew
		Get
			' AddNew is not supported.
			Return False
		End Get
	End Property

	Public ReadOnly Property AllowRemove() As Boolean Implements System.ComponentModel.IBindingList.AllowRemove
		Get
			Return True
		End Get
	End Property

	Public Function AddNew() As Object Implements System.ComponentModel.IBindingList.AddNew
		Throw New NotSupportedException
	End Function

	Public ReadOnly Property IsSorted() As Boolean Implements System.ComponentModel.IBindingList.IsSorted
		Get
			Throw New NotSupportedException
		End Get
	End Property

	Public ReadOnly Property SortDirection() As System.ComponentModel.ListSortDirection Implements System.ComponentModel.IBindingList.SortDirection
		Get
			Throw New NotSupportedException
		End Get
	End Property

	Public ReadOnly Property SortProperty() As System.ComponentModel.PropertyDescriptor Implements System.ComponentModel.IBindingList.SortProperty
		Get
			Throw New NotSupportedException
		End Get
	End Property

	Public ReadOnly Property SupportsChangeNotification() As Boolean Implements System.ComponentModel.IBindingList.SupportsChangeNotification
		Get
			Return True
		End Get
	End Property

	Public ReadOnly Property SupportsSearching() As Boolean Implements System.ComponentModel.IBindingList.SupportsSearching
		Get
			Return False
		End Get
	End Property

	Public ReadOnly Property SupportsSorting() As Boolean Implements System.ComponentModel.IBindingList.SupportsSorting
		Get
			Return False
		End Get
	End Property

	Public Sub AddIndex(ByVal prop As System.ComponentModel.PropertyDescriptor) Implements System.ComponentModel.IBindingList.AddIndex
		Throw New NotSupportedException

	End Sub

	Public Sub ApplySort(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection) Implements System.ComponentModel.IBindingList.ApplySort
		Throw New NotSupportedException

	End Sub

	Public Function Find(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal key As Object) As Integer Implements System.ComponentModel.IBindingList.Find
		Throw New NotSupportedException

	End Function

	Public Sub RemoveIndex(ByVal prop As System.ComponentModel.PropertyDescriptor) Implements System.ComponentModel.IBindingList.RemoveIndex
		Throw New NotSupportedException

	End Sub

	Public Sub RemoveSort() Implements System.ComponentModel.IBindingList.RemoveSort
		Throw New NotSupportedException

	End Sub

End Class
