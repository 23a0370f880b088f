''' <summary>
''' The two flag bytes of an ID3v2.3 frame header. They are kept as read, so a frame is written
''' back with the flags it came with; a new frame has none set.
''' </summary>
Public Class ID3v23FrameFlags

	Private m_byte1 As Byte
	Private m_byte2 As Byte

	Public Sub New()
	End Sub

	Friend Sub New(ByVal byte1 As Byte, ByVal byte2 As Byte)
		m_byte1 = byte1
		m_byte2 = byte2
	End Sub

	' Bit 7 of the second flag byte
	Public ReadOnly Property Compressed() As Boolean
		Get
			Return (m_byte2 And &H80) <> 0
		End Get
	End Property

	' Bit 6 of the second flag byte
	Public ReadOnly Property Encrypted() As Boolean
		Get
			Return (m_byte2 And &H40) <> 0
		End Get
	End Property

	Friend Function GetBytes() As Byte()
		Return New Byte() {m_byte1, m_byte2}
	End Function

End Class
