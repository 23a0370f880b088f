Option Strict On

Imports System.IO

''' <summary>This class is intended to be the base class for frames that have a text value and a description.</summary>
Public MustInherit Class ID3v2TextEncodingDescFrame
	Inherits ID3v2TextEncodingFrame

	''' <summary>
	''' Starts empty so ToString and GetFrameBytes have a value when no description is given.
	''' </summary>
	Private _description As String = String.Empty

	''' <summary>Initializes a new instance of the ID3v2TextEncodingDescFrame class given the frame type, frame ID, frame name, 
	''' frame description, and tag version</summary>
	''' <param name="frameType">The frametype</param>
	''' <param name="frameID">The frame ID; an example is "TALB"</param>
	''' <param name="frameName">The frame name</param>
	''' <param name="frameDescription">The frame description</param>
	''' <param name="tagVersion">The tag version</param>
	''' <remarks>The text value of the frame is specified by the certain methods on the 
	''' ID3v2Tag class. Each of these method correspond to a specific frame type.</remarks>
	Protected Sub New(frameType As ID3v2FrameTypes, frameID As String, frameName As String, frameDescription As String, tagVersion As ID3v2TagVersions)
		MyBase.New(frameType, frameID, frameName, frameDescription, tagVersion)
	End Sub

	''' <summary>Initializes a new instance of the ID3v2TextEncodingDescFrame class given the frame type, frame ID, frame name, 
	''' frame description, tag version, and text encoding type</summary>
	''' <param name="frameType">The frametype</param>
	''' <param name="frameID">The frame ID; an example is "TALB"</param>
	''' <param name="frameName">The frame name</param>
	''' <param name="frameDescription">The frame description</param>
	''' <param name="tagVersion">The tag version</param>
	''' <param name="textEncodingType">The text encoding type</param>
	''' <remarks>The text value of the frame is specified by the certain methods on the 
	''' ID3v2Tag class. Each of these method correspond to a specific frame type.</remarks>
	Protected Sub New(frameType As ID3v2FrameTypes, frameID As String, frameName As String, frameDescription As String, _
			tagVersion As ID3v2TagVersions, textEncodingType As TextEncodingTypes)
		MyBase.New(frameType, frameID, frameName, frameDescription, tagVersion, textEncodingType)
	End Sub

	''' <summary>Initializes a new instance of the ID3v2TextEncodingDescFrame class given the frame type, frame ID, frame name
	''' frame description, tag version, and frame data in the form of a Byte() array</summary>
	''' <param name="frameType">The frametype</param>
	''' <param name="frameID">The frame ID; an example is "TALB"</param>
	''' <param name="frameName">The frame name</param>
	''' <param name="frameDescription">The frame description</param>
	''' <param name="tagVersion">The tag version</param>
	''' <param name="frameBytes">The bytes of the frame data</param>
	''' <remarks>The text value of the frame is specified by the certain methods on the 
	''' ID3v2Tag class. Each of these method correspond to a specific frame type.</remarks>
	Protected Sub New(frameType As ID3v2FrameTypes, frameID As String, frameName As String, frameDescription As String, tagVersion As ID3v2TagVersions, frameBytes As Byte())
		MyBase.New(frameType, frameID, frameName, frameDescription, tagVersion)

		' This read is outside the Try, so an empty array is not caught here.
		Dim encodingType As TextEncodingTypes = CType(frameBytes(0), TextEncodingTypes)

		TextEncodingType = encodingType

		Try
			' Drops the encoding byte. The rest holds the description followed by the text.
			Dim subBytes As Byte() = SubArray(frameBytes, 1)

			'Now that the frame data has been segmented into sub data, a DescTextPair will help in converting
			'the sub data into typed values.
			Dim segments As DescTextPair = SetDescriptionAndText(Me, subBytes, encodingType)

			With Me

				.Description = segments.Description
				.Text = segments.Text

			End With
		Catch exc As ID3TagException
			' Only ID3TagException is logged. Any other exception reaches the caller.
			Exceptions.Add(exc)
		End Try
	End Sub

	''' <summary>The description of the frame</summary>
	''' <example>The frame type "Comments" has the description like "Comment from band"</example>
	''' <exception cref="FrameDescriptionMissingException">This exception is supplied and added to the Error collection when a 
	''' frame does not have a description.</exception>
	''' <remarks>The allowable length of the frame description varies from one frame type to the next.</remarks>
	Public Property Description() As String
		Get
			Return _description
		End Get
		Set
			' Nulls are trimmed from both ends so that terminators left by decoding do not
			' become part of the value. Assigning Nothing raises NullReferenceException.
			_description = value.Trim(ChrW(0))
		End Set
	End Property

	Public Overrides Function ToString() As String
		Return [String].Format("{0}: {1}; Description: {2}; Text Encoding: {3}", FrameName, Me.Text.AsDisplayString(), Description.AsDisplayString(), TextEncodingType)
	End Function

	Friend Overrides Function GetFrameBytes() As [Byte]()
		Dim myStream As New MemoryStream()
		Dim writer As New BinaryWriter(myStream)

		' The description is written with its terminator so a reader can find where the text
		' starts. The text runs to the end of the frame and needs none.
		Dim descriptionBytes As [Byte]() = StringToBytes(Me, Description, TextEncodingType)
		Dim textBytes As [Byte]() = StringToBytesNoTerminator(Me, Text, TextEncodingType)

		With writer
			' The encoding byte comes first, matching the layout the byte constructor reads
			' back.
			.Write(CByte(TextEncodingType))
			.Write(descriptionBytes)
			.Write(textBytes)
		End With
		Return myStream.ToArray()
	End Function
End Class
