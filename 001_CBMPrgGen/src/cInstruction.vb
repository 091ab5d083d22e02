''' <summary>
''' Holds one instruction table entry (mnemonic, addressing mode, opcode byte, instruction length
''' and cycle count), fixed by the constructor and exposed only through read-only properties.
''' </summary>
Public Class cInstruction
	Private m_szMnemonic As String
	Private m_byAddrMode As Byte
	Private m_byOpCode As Byte
	Private m_byNumBytes As Byte
	Private m_byNumCycles As Byte

	Public ReadOnly Property GetMnemonic() As String
		Get
			Return m_szMnemonic
		End Get
	End Property

	Public ReadOnly Property GetAddrMode() As Byte
		Get
			Return m_byAddrMode
		End Get
	End Property

	Public ReadOnly Property GetOpCode() As Byte
		Get
			Return m_byOpCode
		End Get
	End Property

	Public ReadOnly Property GetNumBytes() As Byte
		Get
			Return m_byNumBytes
		End Get
	End Property

	Public ReadOnly Property GetNumCycles() As Byte
		Get
			Return m_byNumCycles
		End Get
	End Property

	''' <summary>
	''' When byCycles is omitted the cycle count is 1; CByte throws an OverflowException for an
	''' nAddrMode outside 0 to 255.
	''' </summary>
	Public Sub New(ByVal szInst As String, ByVal byOpCode As Byte, ByVal byNumBytes As Byte, ByVal nAddrMode As Integer, Optional ByVal byCycles As Byte = 1)
		m_szMnemonic = szInst
		m_byAddrMode = CByte(nAddrMode)
		m_byOpCode = byOpCode
		m_byNumBytes = byNumBytes
		m_byNumCycles = byCycles
	End Sub
End Class
