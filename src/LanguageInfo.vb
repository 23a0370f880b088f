Option Strict Off
Option Explicit On 
''' <summary>
''' A representation of the language
''' </summary>
Public Class LanguageInfo
	Implements IComparable

	''' <summary>
	''' The 3-character language code
	''' </summary>
	Public Property Code() As String
		Get
			Return m_code
		End Get
		Set(ByVal Value As String)

			m_code = Value

		End Set
	End Property

	''' <summary>
	''' The language name
	''' </summary>
	Public Property Name() As String
		Get
			Return m_name
		End Get
		Set(ByVal Value As String)

			m_name = Value

		End Set
	End Property

	Private m_code As String
	Private m_name As String

	Friend Sub New(ByVal code As String, ByVal name As String)
		m_code = code
		m_name = name
	End Sub

	''' <summary>
	''' Orders by Name only, so Code plays no part. Casting and Nothing behave as in
	''' InvolvedPerson.CompareTo.
	''' </summary>
	Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
		Dim compareLanguage As LanguageInfo = obj

		Dim returnValue As Integer

		returnValue = String.Compare(m_name, compareLanguage.Name)

		Return returnValue

	End Function

End Class
