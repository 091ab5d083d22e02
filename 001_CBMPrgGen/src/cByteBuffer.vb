''' <summary>
''' Flat byte array holding the assembled program, with m_nSize as the write position.
''' </summary>
Public Class cByteBuffer

	Public m_byBuffer() As Byte		' Holds final program for compilation
	Private m_nSize As Integer
	Private m_nLastAddress As Integer

	Public Function GetSize() As Integer
		Return m_nSize
	End Function

	Public Function GetTotalSize() As Integer
		Return m_nLastAddress
	End Function

	Public Sub AddByte(ByVal byByte As Byte)
		' There is no bounds check, so writing past the 132001-byte array raises
		' IndexOutOfRangeException.
		m_byBuffer(m_nSize) = byByte
		m_nSize += 1
	End Sub

	Public Function GetByte(ByVal nAddress As Integer) As Object
		Return m_byBuffer(nAddress)
	End Function

	Public Sub New()
		' An upper bound of 132000 gives 132001 bytes.
		m_byBuffer = New Byte(132000) {}
		m_nSize = 0
		m_nLastAddress = 0
	End Sub

	''' <summary>
	''' Resets the counters only, and the old bytes stay in the array.
	''' </summary>
	Public Sub Clear()
		m_nSize = 0
		m_nLastAddress = 0
	End Sub

	Public Sub SetBuffer(ByVal byBuffer() As Byte)
		' Keeps the caller's array, so later writes change it.
		m_byBuffer = byBuffer
	End Sub

	' Pads the program based on the start addresses
	Public Sub Pad(ByVal cStartAddress As Collection, ByVal cPrgLength As Collection)

		' Get the start of the prg
		' Get the end of the prg ( Length )
		' Make a copy of the Assembled Code
		' Make new program array
		' Now copy back & pad as appropriate
		Dim nStart As Integer
		Dim nIndex As Integer
		' Each block adds three entries to these collections, so the count is divided by three.
		' One block needs no padding.
		If cStartAddress.Count / 3 = 1 Then
			' We are only assembling for one block of code so don't pad
			Exit Sub
		End If

		' Do we have more than one start address ?
		' if so we need to pad depending on how many bytes the block is from the first start address
		Dim nLowst As Integer = 70000	' Lowest start address
		Dim nHighst As Integer = 0		' Highest start address
		' The last block's length closes the total, so the last block must be the highest. E.g.
		' blocks at $1000 (length $20) and $1100 (length $10) give $1100 - $1000 + $10 = $110
		' bytes.
		Dim nLen As Integer = 0			' Length of last block.

		' Find out lowest & Highest start address.(if we have more than one address)
		For Each addr As Integer In cStartAddress
			If addr > nHighst Then nHighst = addr
			If addr < nLowst Then nLowst = addr
		Next

		' Now get the length of the last block
		nLen = cPrgLength(cPrgLength.Count / 3)

		' work out how much we need to pad and where to pad.
		' We need to check that the last byte in the last block does not have padding
		m_nSize = nHighst - nLowst + nLen
		m_nLastAddress = m_nSize	' Makes sense, save for later use.

		Dim p(132000) As Byte

		nIndex = 0
		Dim nSrcIndex As Integer = 0
		' i is the number of times the for loop will run, i.e.t he nuimber of blocks that we are assembling
		' get the length of the first block as it is from here that our dest ptr will start off
		Dim i As Integer
		Dim nEndCount As Integer
		For i = 1 To CInt(cStartAddress.Count / 3)
			For nStart = 0 To CInt(cPrgLength(i) - 1)
				p(nIndex) = m_byBuffer(nSrcIndex)
				nIndex += 1
				nSrcIndex += 1
			Next nStart
			' If vStartAddress > 1 then we need to work out how many bytes we need to offset
			' to check for multiple start addresses start < finish+1
			' so work out how many diff between next start address and end of current block
			' then offset to dest ptr (if offset = 0 then this works out as normal.
			' Only do this if there is another start address
			If i < cStartAddress.Count / 3 Then
				' This is the gap to the next block, $E0 bytes in the example above, filled with
				' $EA. Blocks must be in ascending order and must not overlap, or this goes
				' negative.
				nEndCount = CInt(cStartAddress(i + 1) - cStartAddress(i) - cPrgLength(i))
				For nStart = 0 To nEndCount - 1
					p(nIndex + nStart) = &HEA
				Next nStart
				nIndex = nIndex + nEndCount
			End If
		Next i

		For nIndex = 0 To m_nSize
			m_byBuffer(nIndex) = p(nIndex)
		Next nIndex

	End Sub
End Class
