Option Explicit On

Public Class CCharacter
    '-----------------------------------------------------------------------------------------------------------------------
    ' CCharacter:
    ' class for holding character information
    '-----------------------------------------------------------------------------------------------------------------------

    Private m_bModded As Boolean = False
    Private m_bMultiColour As Boolean
    ''' <summary>
    ''' VB sizes arrays by upper bound, so this holds nine bytes, indexes 0-8. Character rows are
    ''' 0-7. CopyFrom and every row-wide operation use only those eight rows.
    ''' </summary>
    Private m_byData(8) As Byte

    '-----------------------------------------------------------------------------------------------------------------------
    ' Sub:		    New
    ' Purpose:	    Class constructor
    ' Parameters:	-
    ' Output:		-
    '-----------------------------------------------------------------------------------------------------------------------
    Public Sub New()
        Dim nCount As Integer

        'Init data
        For nCount = 0 To 8
            ' This clears all nine entries, including the spare one past row 7.
            m_byData(nCount) = 0
        Next
        m_bMultiColour = False
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    ' Sub:		    New
    ' Purpose:	    Class constructor
    ' Parameters:	byData0..7 - initial character data
    ' Output:		-
    '-----------------------------------------------------------------------------------------------------------------------
    Public Sub New(ByVal byData0 As Byte, ByVal byData1 As Byte, ByVal byData2 As Byte, ByVal byData3 As Byte, ByVal byData4 As Byte, ByVal byData5 As Byte, ByVal byData6 As Byte, ByVal byData7 As Byte)

        'Init data
        m_byData(0) = byData0
        m_byData(1) = byData1
        m_byData(2) = byData2
        m_byData(3) = byData3
        m_byData(4) = byData4
        m_byData(5) = byData5
        m_byData(6) = byData6
        m_byData(7) = byData7
        ' Index 8 keeps its default of zero, and the modified flag starts as False from its
        ' declaration.
        m_bMultiColour = False
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    ' Sub:		    SetCharData
    ' Purpose:	    Sets all character rows
    ' Parameters:	byData0 - byData7 - Row data for characters 0-7
    ' Output:		-
    '-----------------------------------------------------------------------------------------------------------------------
    Public Sub SetCharData(ByVal byData0 As Byte, ByVal byData1 As Byte, ByVal byData2 As Byte, ByVal byData3 As Byte, ByVal byData4 As Byte, ByVal byData5 As Byte, ByVal byData6 As Byte, ByVal byData7 As Byte)
        'Set character data
        m_byData(0) = byData0
        m_byData(1) = byData1
        m_byData(2) = byData2
        m_byData(3) = byData3
        m_byData(4) = byData4
        m_byData(5) = byData5
        m_byData(6) = byData6
        m_byData(7) = byData7
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    ' Sub:		    ClearCharData
    ' Purpose:	    Clears this characters rows
    ' Parameters:	-
    ' Output:		-
    '-----------------------------------------------------------------------------------------------------------------------
    Public Sub ClearCharData()
        'Clear character data
        m_byData(0) = 0
        m_byData(1) = 0
        m_byData(2) = 0
        m_byData(3) = 0
        m_byData(4) = 0
        m_byData(5) = 0
        m_byData(6) = 0
        m_byData(7) = 0
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    ' Sub:		    SetCharData
    ' Purpose:	    Sets a character row
    ' Parameters:	nRow - Row number (0-7) to set
    '               byData - Character row data
    ' Output:		-
    '-----------------------------------------------------------------------------------------------------------------------
    Public Sub SetCharData(ByVal nRow As Integer, ByVal byData As Byte)
        'Set character data
        m_byData(nRow) = byData
        ' Only this setter and SetModded change the modified flag. The bulk setter, ClearCharData,
        ' the shifts, flips, Invert, Rotate and CopyFrom all leave it unchanged.
        m_bModded = True
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    ' Function:		GetCharData
    ' Purpose:	    Gets a character row
    ' Parameters:	nRow - Row number (0-7)
    ' Output:		Character data
    '-----------------------------------------------------------------------------------------------------------------------
    Public Function GetCharData(ByVal nRow As Integer) As Byte
        'Get character data
        Return m_byData(nRow)

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    ' Function:		GetCharData
    ' Purpose:	    Gets all character data
    ' Parameters:	-
    ' Output:		Character data
    '-----------------------------------------------------------------------------------------------------------------------
    Public Function GetCharData() As Constants.tCharData
        ' Only rows 0-7 go into the returned structure. The spare ninth entry is never returned.
        GetCharData.byRow0 = m_byData(0)
        GetCharData.byRow1 = m_byData(1)
        GetCharData.byRow2 = m_byData(2)
        GetCharData.byRow3 = m_byData(3)
        GetCharData.byRow4 = m_byData(4)
        GetCharData.byRow5 = m_byData(5)
        GetCharData.byRow6 = m_byData(6)
        GetCharData.byRow7 = m_byData(7)
    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    ' Function:		GetModded
    ' Purpose:	    Gets modification state
    ' Parameters:	-
    ' Output:		Modification state
    '-----------------------------------------------------------------------------------------------------------------------
    Public Function GetModded() As Boolean
        'Get modification state
        Return m_bModded

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    ' Sub:		    SetModded
    ' Purpose:	    Sets modification state
    ' Parameters:	bModded - New modification state
    ' Output:		-
    '-----------------------------------------------------------------------------------------------------------------------
    Public Sub SetModded(ByVal bModded As Boolean)
        'Set modification state
        m_bModded = bModded

    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    ' Function:		GetMultiColour
    ' Purpose:	    Gets multi /hires output state
    ' Parameters:	-
    ' Output:		Multi/hires output state
    '-----------------------------------------------------------------------------------------------------------------------
    Public Function GetMultiColour() As Boolean
        'Get multi-colour state
        Return m_bMultiColour

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    ' Sub:		    SetMultiColour
    ' Purpose:	    Sets multi / hires output
    ' Parameters:	bMultiColour - New multi/hires state
    ' Output:		-
    '-----------------------------------------------------------------------------------------------------------------------
    Public Sub SetMultiColour(ByVal bMultiColour As Boolean)
        'Set multi-colour state
        m_bMultiColour = bMultiColour

    End Sub
    '-----------------------------------------------------------------------------------------------------------------------
    ' Function:		IsBitSet
    ' Purpose:	    Checks is pixel set
    ' Parameters:	nXCol - X pixel
    '               nYRow - Y pixel
    ' Output:		True if pixel set, else false
    '-----------------------------------------------------------------------------------------------------------------------
    Private Function IsBitSet(ByVal nXCol As Integer, ByVal nYRow As Integer) As Boolean
        'Check is bit set
        Return ((m_byData(nYRow) And (2 ^ nXCol)) = 2 ^ nXCol)
    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    ' Sub:		    SetBit
    ' Purpose:	    Sets a character bit
    ' Parameters:	dYNew - Row to set
    '               dXNew - Col to set
    '               bValue - Set value
    ' Output:		-
    '-----------------------------------------------------------------------------------------------------------------------
    Private Sub SetBit(ByVal dYNew As Byte, ByVal dXNew As Byte, ByVal bValue As Boolean)
        'Set new bit value
        If (bValue) Then m_byData(dYNew) = m_byData(dYNew) Or (2 ^ (8 - (dXNew)))
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    ' Sub:		    Rotate
    ' Purpose:	    Rotates a character
    ' Parameters:	dAngle - Angle to rotate at in degrees. 360 = fully clockwise rotation
    ' Output:		-
    '-----------------------------------------------------------------------------------------------------------------------
    Public Sub Rotate(ByVal dAngle As Double)
        Dim dTempX As Double
        Dim dTempY As Double
        Dim dTempOldX As Double
        Dim dTempOldY As Double
        Dim dNewX As Double
        Dim dNewY As Double
        ' Rotated pixels are built in a separate character. Writing them into this one would let
        ' later loop passes read them back as source pixels.
        Dim cTempChar As New CCharacter
        Dim dConvert As Double

        'Clear char
        cTempChar.ClearCharData()

        'Convert degress to radians
        dConvert = Math.PI / 180#

        dTempY = 0
        While dTempY <= 7
            dTempX = 0
            While (dTempX <= 7)
                ' Columns are counted from the left, so column 0 is bit 7 and column 7 is bit 0.
                If (IsBitSet(7 - dTempX, dTempY)) Then
                    'Translate to centre
                    dTempOldX = dTempX - 4
                    dTempOldY = dTempY - 4

                    'Rotate
                    dNewX = dTempOldX * Math.Cos(dAngle * dConvert) - dTempOldY * Math.Sin(dAngle * dConvert)
                    dNewY = dTempOldX * Math.Sin(dAngle * dConvert) + dTempOldY * Math.Cos(dAngle * dConvert)

                    'Translate back
                    dNewX = dNewX + 4
                    dNewY = dNewY + 4
                    'Set new bit
                    If (dNewX < 0 Or dNewY < 0 Or dNewX > 8 Or dNewY > 8) Then
                    Else
                        ' CByte rounds to the nearest whole number, and halves go to the even
                        ' neighbour (3.5 becomes 4, 2.5 becomes 2). A row value of 8 lands in the
                        ' spare ninth entry of cTempChar, which CopyFrom never copies back.
                        cTempChar.SetBit(CByte(dNewY), CByte(dNewX), True)
                    End If
                End If

                'Next bit
                dTempX = dTempX + 1
            End While
            'Next byte
            dTempY = dTempY + 1
        End While

        'Copy char
        CopyFrom(cTempChar)
    End Sub


    '-----------------------------------------------------------------------------------------------------------------------
    ' Sub:		    ShiftUp
    ' Purpose:	    Shifts characters up
    ' Parameters:	-
    ' Output:		-
    '-----------------------------------------------------------------------------------------------------------------------
    Public Sub ShiftUp()
        Dim nStore As Integer

        ' Rows wrap round: the top row moves to the bottom instead of being lost.
        nStore = m_byData(0)
        m_byData(0) = m_byData(1)
        m_byData(1) = m_byData(2)
        m_byData(2) = m_byData(3)
        m_byData(3) = m_byData(4)
        m_byData(4) = m_byData(5)
        m_byData(5) = m_byData(6)
        m_byData(6) = m_byData(7)
        m_byData(7) = nStore
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    ' Sub:		    ShiftDown
    ' Purpose:	    Shifts characters down
    ' Parameters:	-
    ' Output:		-
    '-----------------------------------------------------------------------------------------------------------------------

    Public Sub ShiftDown()
        Dim nStore As Integer

        ' Rows wrap round: the bottom row moves to the top instead of being lost.
        nStore = m_byData(7)
        m_byData(7) = m_byData(6)
        m_byData(6) = m_byData(5)
        m_byData(5) = m_byData(4)
        m_byData(4) = m_byData(3)
        m_byData(3) = m_byData(2)
        m_byData(2) = m_byData(1)
        m_byData(1) = m_byData(0)
        m_byData(0) = nStore

    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    ' Sub:		    CopyFrom
    ' Purpose:	    Copies a character from another instance
    ' Parameters:	Source character class
    ' Output:		-
    '-----------------------------------------------------------------------------------------------------------------------
    Public Sub CopyFrom(ByVal cSource As CCharacter)
        Dim nCount As Integer

        'Copy char data from other character
        For nCount = 0 To 7
            ' Only rows 0-7 are copied. The multicolour and modified flags of this instance are
            ' kept.
            m_byData(nCount) = cSource.m_byData(nCount)
        Next
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    ' Sub:		    ShiftLeft
    ' Purpose:	    Shifts a character left
    ' Parameters:	-
    ' Output:		-
    '-----------------------------------------------------------------------------------------------------------------------
    Public Sub ShiftLeft()
        Dim nTempData As Integer
        Dim bTempCarry As Boolean
        Dim bTempNextCarry As Boolean
        Dim nRow As Integer

        If (m_bMultiColour) Then
            'Shift left in multicolour
            nRow = 0
            While nRow <= 7
                'Shift
                nTempData = m_byData(nRow)
                ' Bits 7-6 hold the leftmost multicolour pixel. They are saved before the 2-bit
                ' shift pushes them out, then wrap round to bits 1-0. Example: &HC1 (11000001) * 4
                ' = &H304, Or 3 = &H307, masked = &H07 (00000111).
                bTempCarry = (nTempData And 64) <> 0
                bTempNextCarry = (nTempData And 128) <> 0
                ' Multiplying by 4 shifts left by one whole multicolour pixel (two bits), so the
                ' bit pair stays intact.
                nTempData = Int(nTempData * 4)
                If (bTempCarry) Then nTempData = nTempData Or 1
                If (bTempNextCarry) Then nTempData = nTempData Or 2
                ' Multiplying by 4 can reach 1023. Masking to the low 8 bits is needed before the
                ' value is stored in a Byte, which would otherwise overflow.
                nTempData = nTempData And 255
                m_byData(nRow) = nTempData
                nRow = nRow + 1
            End While
        Else
            nRow = 0
            While nRow <= 7
                'Shift
                nTempData = m_byData(nRow)
                If (nTempData And 128) <> 0 Then
                    ' In hires mode this rotates left by one bit, and bit 7 wraps to bit 0.
                    ' Example: &H81 * 2 = &H102, Or 1 = &H103, masked = &H03.
                    nTempData = Int(nTempData * 2) Or 1
                Else
                    nTempData = Int(nTempData * 2)
                End If

                nTempData = nTempData And 255
                m_byData(nRow) = nTempData
                nRow = nRow + 1
            End While
        End If
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    ' Sub:		    ShiftRight
    ' Purpose:	    Shifts a character right
    ' Parameters:	-
    ' Output:		-
    '-----------------------------------------------------------------------------------------------------------------------
    Public Sub ShiftRight()
        Dim nTempData As Integer
        Dim bTempCarry As Boolean
        Dim bTempNextCarry As Boolean
        Dim nRow As Integer

        If (m_bMultiColour) Then
            'Shift right in multicolour
            nRow = 0
            While nRow <= 7
                'Shift
                nTempData = m_byData(nRow)
                bTempCarry = (nTempData And 1) <> 0
                bTempNextCarry = (nTempData And 2) <> 0
                ' / gives a Double, and Int floors it, so this is a 2-bit right shift. The result
                ' is at most 63, and adding 64 and 128 reaches at most 255, so no mask is needed.
                ' Example: &H83 (10000011) becomes 32, Or 64 Or 128 = &HE0 (11100000).
                nTempData = Int(nTempData / 4)
                If (bTempCarry) Then nTempData = nTempData Or 64
                If (bTempNextCarry) Then nTempData = nTempData Or 128
                m_byData(nRow) = nTempData
                nRow = nRow + 1
            End While
        Else
            nRow = 0
            While nRow <= 7
                'Shift
                nTempData = m_byData(nRow)
                If (nTempData And 1) <> 0 Then
                    ' Bit 0 wraps to bit 7. Example: &H81 becomes 64, Or 128 = &HC0.
                    nTempData = Int(nTempData / 2) Or 128
                Else
                    nTempData = Int(nTempData / 2)
                End If
                m_byData(nRow) = nTempData
                nRow = nRow + 1
            End While
        End If
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    ' Sub:		    Invert
    ' Purpose:	    Inverts a character
    ' Parameters:	-
    ' Output:		-
    '-----------------------------------------------------------------------------------------------------------------------
    Public Sub Invert()
        Dim nCount As Integer
        Dim aTempData(7) As Integer

        'Invert each row
        nCount = 0
        While (nCount <= 7)
            ' Not on a Byte stays within 0-255 (&H0F becomes &HF0), so storing it back into the
            ' Byte array cannot overflow.
            aTempData(nCount) = Not m_byData(nCount)
            nCount = nCount + 1
        End While

        'Copy inverted data
        nCount = 0
        While (nCount <= 7)
            m_byData(nCount) = aTempData(nCount)
            nCount = nCount + 1
        End While
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    ' Sub:		    FlipUD
    ' Purpose:	    Flips a character up-down
    ' Parameters:	-
    ' Output:		-
    '-----------------------------------------------------------------------------------------------------------------------
    Public Sub FlipUD()
        Dim nCount As Integer
        Dim aTempData(7) As Integer

        'Store data
        nCount = 0
        While (nCount <= 7)
            ' A separate array is needed. Copying in place would overwrite rows 4-7 with rows 3-0
            ' before they had been read.
            aTempData(nCount) = m_byData(7 - nCount)
            nCount = nCount + 1
        End While

        'Copy the data back
        nCount = 0
        While (nCount <= 7)
            m_byData(nCount) = aTempData(nCount)
            nCount = nCount + 1
        End While
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    ' Sub:		    FlipLR
    ' Purpose:	    Flips a character left-right
    ' Parameters:	-
    ' Output:		-
    '-----------------------------------------------------------------------------------------------------------------------
    Public Sub FlipLR()
        Dim nCount As Integer
        Dim nCount2 As Integer
        Dim sBinString As String
        Dim sFlippedString As String

        If (m_bMultiColour) Then
            'Flip each row in multi mode
            nCount = 0
            While (nCount <= 7)
                nCount2 = m_byData(nCount)

                'Get data in binary format
                sBinString = Convert.ToString(nCount2, 2).PadLeft(8, "0"c)
                sFlippedString = ""

                'Do flip on the bit pairs
                sFlippedString = sFlippedString + Mid(sBinString, 7, 2)
                sFlippedString = sFlippedString + Mid(sBinString, 5, 2)
                sFlippedString = sFlippedString + Mid(sBinString, 3, 2)
                sFlippedString = sFlippedString + Mid(sBinString, 1, 2)

                m_byData(nCount) = Convert.ToInt32(sFlippedString, 2)
                nCount = nCount + 1
            End While
        Else
            'Flip each row in hires mode 
            nCount = 0
            While (nCount <= 7)
                nCount2 = m_byData(nCount)
                Dim j As Integer = 7
                Dim newString As Integer = 0
                While j >= 0
                    ' Bit j moves to bit 7 - j, reversing all eight pixels. Example: &H01 becomes
                    ' &H80, and &HC0 becomes &H03.
                    If (nCount2 And 2 ^ j) = 2 ^ j Then newString += 2 ^ (7 - j)

                    j = j - 1

                End While
                m_byData(nCount) = newString
                nCount = nCount + 1
            End While
        End If
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    ' Function:		CreateCharImageFromCharData
    ' Purpose:	    Creats a Character image based on the character data
    ' Parameters:	nBK1 - First Multi Background Colour
    '               nBK2 - Second Multi Background Colour
    '               nMCol3 - Third Multi Background Colour
    ' Output:		Character image
    '-----------------------------------------------------------------------------------------------------------------------
    Public Function CreateCharImageFromCharData(ByVal nBK1 As Constants.SPColours, ByVal nBK2 As Constants.SPColours, ByVal nMCol3 As Constants.SPColours) As Bitmap

        Dim bmNewImage As Bitmap
        Dim graphDisplay As Graphics
        Dim y As Integer
        Dim x As Integer

        'Create a bitmap for the image
        bmNewImage = New Bitmap(My.Resources.cbmpet20)

        'Create graphics object
        graphDisplay = Graphics.FromImage(bmNewImage)

        'Set background colour
        graphDisplay.Clear(Color.White)

        Dim sBinString As String

        If (m_bMultiColour) Then

            Dim nYPos As Integer

            'Work out initial positions
            nYPos = 0

            Dim brBrush1 As Brush
            Dim brBrush2 As Brush
            Dim brBrush3 As Brush

            'Get brushes
            brBrush1 = frmMain.m_oColourGen.GetBrush(CByte(nBK1), 7)
            brBrush2 = frmMain.m_oColourGen.GetBrush(CByte(nBK2), 7)
            brBrush3 = frmMain.m_oColourGen.GetBrush(CByte(nMCol3), 7)

            y = 0
            'Loop bitmap in bytes
            While (y <= 7)
                'Get data in binary format
                sBinString = Convert.ToString(GetCharData(y), 2)

                'Pad with zeros
                sBinString = sBinString.PadLeft(8, "0"c)

                'Set x position
                Dim nXPos As Integer
                nXPos = 0

                x = 0
                'Loop bits
                While (x <= 7)

                    ' x steps by 2, so Mid reads the pairs starting at positions 1, 3, 5 and 7.
                    ' The leftmost pair (bits 7-6) is drawn at X 0. Each pair becomes one 4x2
                    ' block, twice the width of a hires pixel.
                    Select Case Mid(sBinString, x + 1, 2)
                        Case "00"
                            'Set background colour
                            graphDisplay.DrawRectangle(Pens.White, nXPos, nYPos, 4, 2)

                        ' Pair codes map to colours in this order: 01 to nBK1, 10 to nBK2, 11 to
                        ' nMCol3. A pair of 00 leaves the white background.
                        Case "01"
                            'Set foreground colour 1
                            graphDisplay.FillRectangle(brBrush1, nXPos, nYPos, 4, 2)

                        Case "10"
                            'Set foreground colour 2
                            graphDisplay.FillRectangle(brBrush2, nXPos, nYPos, 4, 2)


                        Case "11"
                            'Set foreground colour 3
                            graphDisplay.FillRectangle(brBrush3, nXPos, nYPos, 4, 2)

                    End Select

                    'Move to next pixel
                    nXPos += 4
                    x += 2
                End While

                'Move down
                nYPos += 2
                y += 1
            End While
        Else
            y = 0
            'Loop bitmap in bytes
            While (y <= 7)
                'Get data in binary format
                sBinString = Convert.ToString(GetCharData(y), 2)

                'Pad with zeros
                sBinString = sBinString.PadLeft(8, "0"c)

                x = 0
                'Loop bits
                While (x <= 7)
                    'Is this pixel set
                    If (sBinString(x) = "1") Then
                        ' String index 0 is bit 7, so the leftmost pixel is drawn at X 0. Each set
                        ' bit fills a 2x2 block.
                        bmNewImage.SetPixel(x * 2, y * 2, Color.Black)
                        bmNewImage.SetPixel((x * 2) + 1, y * 2, Color.Black)
                        bmNewImage.SetPixel(x * 2, (y * 2) + 1, Color.Black)
                        bmNewImage.SetPixel((x * 2) + 1, (y * 2) + 1, Color.Black)
                    End If
                    x = x + 1
                End While
                y = y + 1
            End While
        End If

        'Give back created image
        graphDisplay.Dispose()
        Return bmNewImage
    End Function

End Class
