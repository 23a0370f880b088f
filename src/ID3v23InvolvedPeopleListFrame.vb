Option Strict On

Imports System.IO

''' <summary>A person who has made an involvement on the track. The name and what involvement
''' the person had are stored.</summary>
''' <remarks>The individual person name and involvement value are stored in the form of an InvolvedPerson
''' object. The InvolvedPerson object has two properties: InvolvementType and PersonName. The 
''' InvolvedPeopleList class is a collection of InvolvedPerson objects.</remarks>
Public Class ID3v23InvolvedPeopleListFrame
	Inherits ID3v2Frame

	Const FrameType As ID3v2FrameTypes = ID3v2FrameTypes.[ID3v23InvolvedPeopleList]
	Const FrameID As String = "IPLS"
	Const FrameName As String = "Involved People"
	Const FrameDescription As String = "Involved people list"
	Const TagVersion As ID3v2TagVersions = ID3v2TagVersions.ID3v23

	''' <summary>
	''' Kept in this class because it derives from ID3v2Frame, not from a text-encoding base.
	''' </summary>
	Private _textEncodingType As TextEncodingTypes
	''' <summary>
	''' Created with this frame as owner, so a new frame starts with an empty list rather than
	''' Nothing.
	''' </summary>
	Private _involvedPersonCollection As New InvolvedPersonCollection(Me)

	Public Sub New()
		MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion)
	End Sub

	''' <summary>Initializes a new instance of the ID3v23InvolvedPeopleListFrame class and adds one <see cref="InvolvedPerson">InvolvedPerson</see></summary>
	''' <param name="personName">The name of the person who was involved with the making or producing of this track.</param>
	''' <param name="involvementType">The type of involvement this person had with the making or producing of this track.</param>
	Public Sub New(personName As String, involvementType As String)
		MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion)

		_involvedPersonCollection.Add(personName, involvementType)
	End Sub

	Friend Sub New(theFrameBytes As [Byte]())
		MyBase.New(FrameType, FrameID, FrameName, FrameDescription, TagVersion)

		' This read is outside the Try, so an empty array raises to the caller.
		Dim encodingType As TextEncodingTypes = CType(theFrameBytes(0), TextEncodingTypes)

		_textEncodingType = encodingType

		Try
			' Index 0 is the encoding byte, so the pairs start at index 1.
			Dim currentMarker As Integer = 1
			Dim terminatorSize As Integer = GetTextTerminatorSize(encodingType)

			Dim involvementTypeStopIndex As Integer
			Dim personNameStopIndex As Integer

			' Each pair is an involvement type followed by a person name, each ending in a
			' terminator. Example with ISO-8859-1: 00 'mix' 00 'Bo' 00 finds the type end at 4
			' and the name end at 7, leaving the marker at 8.
			Do
				involvementTypeStopIndex = FindTextTerminatorIndex(theFrameBytes, currentMarker, encodingType)

				If involvementTypeStopIndex > -1 Then
					Dim involvementType As String = BytesToString(Me, theFrameBytes, currentMarker, involvementTypeStopIndex - currentMarker, encodingType)

					' Steps past the terminator, which is one byte or two depending on the
					' encoding.
					currentMarker = involvementTypeStopIndex + terminatorSize

					personNameStopIndex = FindTextTerminatorIndex(theFrameBytes, currentMarker, encodingType)

					Dim personName As String = BytesToString(Me, theFrameBytes, currentMarker, personNameStopIndex - currentMarker, encodingType)

					currentMarker = personNameStopIndex + terminatorSize

					' A blank name or type is reported, but the pair is still added, so
					' nothing that was read is dropped.
					If personName = [String].Empty Then
						Exceptions.Add(New ID3v2InvolvedPersonNameMissingException(Me))
					End If

					If involvementType = [String].Empty Then
						Exceptions.Add(New ID3v2InvolvedPersonInvolvementTypeMissingException(Me))
					End If

					_involvedPersonCollection.Add(personName, involvementType)
				End If
			Loop While involvementTypeStopIndex > -1 And personNameStopIndex > -1

		Catch indexException As IndexOutOfRangeException
			' Reading past the end is logged as invalid frame data. Exceptions other than this
			' one and ID3TagException reach the caller.
			Exceptions.Add(New ID3v2InvalidFrameDataException(Me))
		Catch exc As ID3TagException
			Exceptions.Add(exc)
		End Try
	End Sub

	''' <summary>Gets or sets a list of people, who made an involvement with the track, and their type of involvement.</summary>
	''' <remarks>When an instance of ID3v23InvolvedPeople is created, the value of this property is set to an instance of InvolvedPersonCollection.</remarks>
	Public Property InvolvedPersonList() As InvolvedPersonCollection
		Get
			Return _involvedPersonCollection
		End Get
		Set
			_involvedPersonCollection = value
		End Set
	End Property

	Public Overrides ReadOnly Property IsSet() As Boolean
		Get
			Dim count As Integer = 0
			' The frame is set if at least one person is set. An empty list is not set.
			For Each involvedPerson As InvolvedPerson In InvolvedPersonList
				If involvedPerson.IsSet Then
					count += 1
				End If
			Next
			Return count > 0
		End Get
	End Property

	Friend Overloads Overrides Function GetFrameBytes() As Byte()
		Dim myStream As New MemoryStream()
		Dim writer As New BinaryWriter(myStream)

		With writer
			' Written in the same encoding the frame holds, which the byte constructor reads
			' back from index 0.
			.Write(CByte(_textEncodingType))

			For Each involvedPerson As InvolvedPerson In _involvedPersonCollection
				' Persons that are not set are skipped. The rest are written type first,
				' matching the read order.
				If involvedPerson.IsSet Then
					Dim involvementTypeBytes As [Byte]() = StringToBytes(Me, involvedPerson.InvolvementType, _textEncodingType)
					Dim personNameBytes As [Byte]() = StringToBytes(Me, involvedPerson.PersonName, _textEncodingType)

					With writer
						.Write(involvementTypeBytes)
						.Write(personNameBytes)
					End With
				End If
			Next
		End With

		Return myStream.ToArray()
	End Function

	Public Overrides Function ToString() As String
		Dim result As String = [String].Empty

		For Each involvedPerson As InvolvedPerson In _involvedPersonCollection
			' Entries are joined with "; ". An empty list gives an empty string.
			If result <> [String].Empty Then
				result &= "; "
			End If
			result &= involvedPerson.ToString()
		Next
		Return result
	End Function

	''' <summary>The text encoding type of the involved people.</summary>
	Public Property TextEncodingType() As TextEncodingTypes
		Get
			Return _textEncodingType
		End Get
		Set
			_textEncodingType = value
		End Set
	End Property
End Class
