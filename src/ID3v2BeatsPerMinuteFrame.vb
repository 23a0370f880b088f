''' <summary>
''' The number of beats per minute
''' </summary>
''' <remarks></remarks>
Public MustInherit Class ID3v2BeatsPerMinuteFrame
	Inherits ID3v2TextEncodingFrame

	Private Const mcFrameName As String = "Beats Per Minute"
	Private Const mcFrameDescription As String = "The number of beats per minute"

	''' <summary>
	''' The parsed BPM, kept apart from Text; it is Nothing when unset, or when the frame bytes did
	''' not give a positive whole number.
	''' </summary>
	Private mbpm As Long?


#Region "Internal Constructors"

	Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal frameBytes() As Byte)
		MyBase.New(frameType, frameID, mcFrameName, mcFrameDescription, tagVersion, frameBytes)

		' Text is replaced by its trimmed form before parsing, so the frame keeps the trimmed text
		' even when parsing fails.
		Text = Text.Trim()

		' Parse failures and a zero or negative value do not leave the constructor: each one is
		' added to Exceptions, and BeatsPerMinute stays Nothing.
		Try
			Dim intBPM As Long = Long.Parse(Text)

			Try
				' Going through the property applies its positive-value rule; for text "120" it
				' sets mbpm to 120 and rewrites Text as "120".
				BeatsPerMinute = intBPM
			Catch expPercentages As ID3v2BeatsPerMinuteFormatException
				Exceptions.Add(expPercentages)
			End Try

		Catch expFormat As FormatException
			Exceptions.Add(New ID3v2BeatsPerMinuteFormatException(Me, Text))
		Catch expOverflow As OverflowException
			Exceptions.Add(New ID3v2BeatsPerMinuteFormatException(Me, Text))
		End Try

	End Sub

#End Region

#Region "Public Constructors"

	' Constructor that creates a frame with no initial fields set
	Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions)
		MyBase.New(frameType, frameID, mcFrameName, mcFrameDescription, tagVersion, TextEncodingTypes.ISO88591)
	End Sub

	' Constructor that creates a frame with an initial beats per minute value
	Protected Sub New(ByVal frameType As ID3v2FrameTypes, ByVal frameID As String, ByVal tagVersion As ID3v2TagVersions, ByVal beatsPerMinute As Long)
		MyBase.New(frameType, frameID, mcFrameName, mcFrameDescription, tagVersion, TextEncodingTypes.ISO88591)
		Me.BeatsPerMinute = beatsPerMinute
	End Sub

#End Region

#Region "Public Properties"

	Public Property BeatsPerMinute() As Long?
		Get
			Return mbpm
		End Get
		Set(ByVal Value As Long?)
			' Only values above zero are stored, and they also rewrite Text. A value of 0 or -5
			' throws and leaves both fields as they were. Nothing clears mbpm but leaves Text
			' unchanged.
			If (Value.HasValue) Then
				If (Value.Value > 0) Then
					mbpm = Value
					Text = Value.ToString
				Else
					Throw New ID3v2BeatsPerMinuteFormatException(Me, Value.Value)
				End If
			Else
				mbpm = Nothing
			End If
		End Set
	End Property

#End Region

#Region "Public Methods"

	Public Overrides Function ToString() As String
		' An unset BPM prints through AsDisplayString instead of failing on a missing value.
		Return String.Format("{0}: {1}; Text Encoding: {2}", FrameName, mbpm.AsDisplayString(), TextEncodingType)
	End Function

#End Region

End Class
