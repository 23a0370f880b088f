Option Strict Off
Option Explicit On 
''' <summary>
''' A representation of a person involved in the making of the recording (see <see cref="ID3v23InvolvedPeopleListFrame" />).
''' </summary>
''' <remarks>
''' This object is held inside the <see cref="InvolvedPersonCollection"/> collection which belongs
''' to the <see cref="ID3v23InvolvedPeopleListFrame"/> object.
''' </remarks>
Public Class InvolvedPerson
	Implements IComparable

	''' <summary>
	''' The name of the person
	''' </summary>
	Public Property PersonName() As String
		Get
			Return m_personName
		End Get
		Set(ByVal Value As String)

			' VB string comparison treats Nothing as equal to String.Empty, so both Nothing
			' and "" are rejected. The exception is given the owning frame through
			' Parent.Parent, so this setter needs a parent collection.
			If Value <> String.Empty Then
				m_personName = Value
			Else
				Throw New ID3v2InvolvedPersonNameMissingException(Parent.Parent)
			End If

		End Set
	End Property

	''' <summary>
	''' The type of involvement this person had with the creation of the recording
	''' </summary>
	Public Property InvolvementType() As String
		Get
			Return m_involvementType
		End Get
		Set(ByVal Value As String)

			' Same rule as PersonName: Nothing or "" throws, with the owning frame passed in.
			If Value <> String.Empty Then
				m_involvementType = Value
			Else
				Throw New ID3v2InvolvedPersonInvolvementTypeMissingException(Parent.Parent)
			End If

		End Set
	End Property

	''' <summary>
	''' Creates a string listing the person name and involvement type.
	''' </summary>
	Public Overrides Function ToString() As String
		' For example, a name "A" with type "Mix" gives "A (Mix)".
		Return String.Format("{0} ({1})", m_personName, m_involvementType)
	End Function

	''' <summary>
	''' Determines whether or not this person is set on the parent <see cref="ID3v23InvolvedPeopleListFrame"/>.
	''' </summary>
	Public ReadOnly Property IsSet() As Boolean
		Get
			' A person built by the constructor can hold empty values, because it skips the
			' setter checks. This property reports that case, and Nothing counts as empty here
			' too.
			If m_personName <> String.Empty AndAlso m_involvementType <> String.Empty Then
				Return True
			Else
				Return False
			End If
		End Get
	End Property

	Private m_parent As InvolvedPersonCollection

	''' <summary>
	''' Retrieves the collection this person belongs to.
	''' </summary>
	Public ReadOnly Property Parent() As InvolvedPersonCollection
		Get
			Return m_parent
		End Get
	End Property

	Private m_personName As String

	Private m_involvementType As String

	Friend Sub New(ByVal personName As String, ByVal involvementType As String, ByVal parent As InvolvedPersonCollection)
		m_personName = personName
		m_involvementType = involvementType
		m_parent = parent
	End Sub

	''' <summary>
	''' Orders by PersonName only, ignoring InvolvementType, so the same name with different
	''' roles compares equal. An argument that is not an InvolvedPerson fails the implicit cast.
	''' An argument of Nothing throws when PersonName is read.
	''' </summary>
	Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
		Dim comparePerson As InvolvedPerson = obj

		Dim returnValue As Integer

		returnValue = String.Compare(m_personName, comparePerson.PersonName)

		Return returnValue
	End Function

End Class
