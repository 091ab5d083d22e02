Imports System.IO
Imports System.Xml

''' <summary>
''' One screen of a screen designer file: its size, name, colours, path and cells. Cells are
''' indexed (column, row) from 0. A character code carries the reverse bit (+128) and, in extended
''' colour mode, the background select bits (bits 6-7).
''' </summary>
Public Class CBMScreen

    ''' <summary>
    ''' Name is written to and read from the file; PasteScreen keeps the target's Name while taking
    ''' everything else from the copied screen.
    ''' </summary>
    Public Name As String
    ''' <summary>
    ''' ColCount and RowCount must match the bounds of the cell arrays, since InScreen, GetCellText
    ''' and the whole-screen checks of cScreens go by these counts and not by the arrays.
    ''' </summary>
    Public ColCount As Integer
    Public RowCount As Integer

    Public BackgroundColour As Integer
    ''' <summary>
    ''' Each colour has a luminance beside it, 7 by default; a cell's luminance reaches the colour
    ''' byte only for C16/Plus4 targets in GetColourByte.
    ''' </summary>
    Public BackgroundLuminance As Integer = 7
    Public BorderColour As Integer
    Public BorderLuminance As Integer = 7
    Public BK1Colour As Integer
    Public BK1Luminance As Integer = 7
    Public BK2Colour As Integer
    Public BK2Luminance As Integer = 7
    Public CharColour As Integer
    Public CharLuminance As Integer = 7
    ''' <summary>
    ''' In extended colour mode bits 6-7 of a character code, 0 to 3, pick D021Colour to D024Colour,
    ''' as ReColourECM sets them; these five values are saved and loaded as entries 10 to 14 of the
    ''' colours list.
    ''' </summary>
    Public D021Colour As Integer = Constants.SPColours.SPColourBlue
    Public D022Colour As Integer = Constants.SPColours.SPColourBlack
    Public D023Colour As Integer = Constants.SPColours.SPColourYellow
    Public D024Colour As Integer = Constants.SPColours.SPColourGreen
    Public ECMCharColour As Integer = Constants.SPColours.SPColourCyan

    ''' <summary>
    ''' The path is saved as "x,y" pairs joined by ";" and read back point by point in Load.
    ''' </summary>
    Public m_oPath As New cPath

    ''' <summary>
    ''' Six parallel arrays, all sized (ColCount - 1, RowCount - 1), hold the cell fields; every
    ''' resize and copy replaces all six together so that one (x, y) names the same cell in each.
    ''' </summary>
    Private m_byChars(,) As Byte
    Private m_byColours(,) As Byte
    Private m_byLuminance(,) As Byte
    Private m_bMulticolour(,) As Boolean
    Private m_bFlash(,) As Boolean
    Private m_bUnderline(,) As Boolean

    ''' <summary>
    ''' A new screen is filled with spaces (code 32) in colour 1, luminance 7; nScreenNo names it.
    ''' </summary>
    Public Sub New(ByVal byCols As Byte, ByVal byRows As Byte, ByVal nScreenNo As Integer)
        Name = "Screen " & nScreenNo.ToString
        ColCount = byCols
        RowCount = byRows
        ' The Byte parameters keep both counts at 255 or less.
        ReDim m_byChars(ColCount - 1, RowCount - 1)
        ReDim m_byColours(ColCount - 1, RowCount - 1)
        ReDim m_byLuminance(ColCount - 1, RowCount - 1)
        ReDim m_bMulticolour(ColCount - 1, RowCount - 1)
        ReDim m_bFlash(ColCount - 1, RowCount - 1)
        ReDim m_bUnderline(ColCount - 1, RowCount - 1)
        For nY As Integer = 0 To RowCount - 1
            For nX As Integer = 0 To ColCount - 1
                ' The flags take SetCell's defaults, so a new cell is neither multicolour,
                ' flashing nor underlined.
                SetCell(nX, nY, 32, 1, 7)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Resizes the cells to nCols x nRows, keeping the cells both sizes share; new cells are
    ''' spaces. The old size is taken from the arrays, so ColCount and RowCount may already hold
    ''' the new size.
    ''' </summary>
    Public Sub SetSize(ByVal nCols As Integer, ByVal nRows As Integer)
        ' oOld gets cloned arrays through CopyFrom, so it keeps the old cells while the ReDim
        ' lines below replace this screen's arrays with empty ones.
        Dim oOld As New CBMScreen(1, 1, 1)
        oOld.CopyFrom(Me)
        ReDim m_byChars(nCols - 1, nRows - 1)
        ReDim m_byColours(nCols - 1, nRows - 1)
        ReDim m_byLuminance(nCols - 1, nRows - 1)
        ReDim m_bMulticolour(nCols - 1, nRows - 1)
        ReDim m_bFlash(nCols - 1, nRows - 1)
        ReDim m_bUnderline(nCols - 1, nRows - 1)
        ' The counts are set before the loop because SetCell checks InScreen against them; set
        ' afterwards, a grown screen would drop every new cell beyond the old size.
        ColCount = nCols
        RowCount = nRows
        For nY As Integer = 0 To nRows - 1
            For nX As Integer = 0 To nCols - 1
                ' The old bounds come from the clone's arrays. Example: 40 x 25 grown to 80 x 25
                ' copies columns 0-39 and fills columns 40-79.
                If nX <= oOld.m_byChars.GetUpperBound(0) And nY <= oOld.m_byChars.GetUpperBound(1) Then
                    m_byChars(nX, nY) = oOld.m_byChars(nX, nY)
                    m_byColours(nX, nY) = oOld.m_byColours(nX, nY)
                    m_byLuminance(nX, nY) = oOld.m_byLuminance(nX, nY)
                    m_bMulticolour(nX, nY) = oOld.m_bMulticolour(nX, nY)
                    m_bFlash(nX, nY) = oOld.m_bFlash(nX, nY)
                    m_bUnderline(nX, nY) = oOld.m_bUnderline(nX, nY)
                Else
                    ' New cells take the colour and luminance of the old cell (0, 0), with no
                    ' multicolour, flash or underline.
                    SetCell(nX, nY, 32, oOld.m_byColours(0, 0), oOld.m_byLuminance(0, 0))
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Makes this screen a full copy of oScreen: size, name, colours, path and cells.
    ''' </summary>
    Public Sub CopyFrom(ByVal oScreen As CBMScreen)
        Name = oScreen.Name
        ColCount = oScreen.ColCount
        RowCount = oScreen.RowCount
        BackgroundColour = oScreen.BackgroundColour
        BackgroundLuminance = oScreen.BackgroundLuminance
        BorderColour = oScreen.BorderColour
        BorderLuminance = oScreen.BorderLuminance
        BK1Colour = oScreen.BK1Colour
        BK1Luminance = oScreen.BK1Luminance
        BK2Colour = oScreen.BK2Colour
        BK2Luminance = oScreen.BK2Luminance
        CharColour = oScreen.CharColour
        CharLuminance = oScreen.CharLuminance
        D021Colour = oScreen.D021Colour
        D022Colour = oScreen.D022Colour
        D023Colour = oScreen.D023Colour
        D024Colour = oScreen.D024Colour
        ECMCharColour = oScreen.ECMCharColour
        oScreen.m_oPath.Copy(m_oPath)
        ' Clone gives this screen its own arrays; as the cells are bytes and booleans, later edits
        ' to either screen do not reach the other, which SetSize, CopyScreen and PasteScreen rely
        ' on.
        m_byChars = oScreen.m_byChars.Clone
        m_byColours = oScreen.m_byColours.Clone
        m_byLuminance = oScreen.m_byLuminance.Clone
        m_bMulticolour = oScreen.m_bMulticolour.Clone
        m_bFlash = oScreen.m_bFlash.Clone
        m_bUnderline = oScreen.m_bUnderline.Clone
    End Sub

    ''' <summary>
    ''' Every setter checks its cell with this, so writes outside the screen are dropped without
    ''' error; the getters do not check, and a cell outside the arrays throws there.
    ''' </summary>
    Public Function InScreen(ByVal nX As Integer, ByVal nY As Integer) As Boolean
        Return nX >= 0 And nY >= 0 And nX < ColCount And nY < RowCount
    End Function

    Public Sub SetCell(ByVal nX As Integer, ByVal nY As Integer, ByVal nCharCode As Integer, ByVal nColour As Integer, ByVal nLuminance As Integer,
                       Optional ByVal bMulticolour As Boolean = False, Optional ByVal bFlash As Boolean = False, Optional ByVal bUnderline As Boolean = False)
        If Not InScreen(nX, nY) Then Exit Sub
        ' Values are masked to their low byte before CByte so it cannot overflow: 300 is stored as
        ' 44 and -1 as 255.
        m_byChars(nX, nY) = CByte(nCharCode And 255)
        m_byColours(nX, nY) = CByte(nColour And 255)
        m_byLuminance(nX, nY) = CByte(nLuminance And 255)
        m_bMulticolour(nX, nY) = bMulticolour
        m_bFlash(nX, nY) = bFlash
        m_bUnderline(nX, nY) = bUnderline
    End Sub

    Public Function GetCharCode(ByVal nX As Integer, ByVal nY As Integer) As Integer
        Return m_byChars(nX, nY)
    End Function

    ''' <summary>
    ''' Changes only the code; colour, luminance and flags stay, which ReverseSelection,
    ''' ReplaceCharacters and the selection shift rely on.
    ''' </summary>
    Public Sub SetCharCode(ByVal nX As Integer, ByVal nY As Integer, ByVal nCharCode As Integer)
        If InScreen(nX, nY) Then m_byChars(nX, nY) = CByte(nCharCode And 255)
    End Sub

    Public Function GetColour(ByVal nX As Integer, ByVal nY As Integer) As Integer
        Return m_byColours(nX, nY)
    End Function

    Public Function GetLuminance(ByVal nX As Integer, ByVal nY As Integer) As Integer
        Return m_byLuminance(nX, nY)
    End Function

    ''' <summary>
    ''' Keeps the code and flags; ReColourECM passes the cell's own luminance to keep that too.
    ''' </summary>
    Public Sub SetColour(ByVal nX As Integer, ByVal nY As Integer, ByVal nColour As Integer, ByVal nLuminance As Integer)
        If Not InScreen(nX, nY) Then Exit Sub
        m_byColours(nX, nY) = CByte(nColour And 255)
        m_byLuminance(nX, nY) = CByte(nLuminance And 255)
    End Sub

    Public Function GetMulticolour(ByVal nX As Integer, ByVal nY As Integer) As Boolean
        Return m_bMulticolour(nX, nY)
    End Function

    Public Sub SetMulticolour(ByVal nX As Integer, ByVal nY As Integer, ByVal bMulticolour As Boolean)
        If InScreen(nX, nY) Then m_bMulticolour(nX, nY) = bMulticolour
    End Sub

    Public Function GetFlash(ByVal nX As Integer, ByVal nY As Integer) As Boolean
        Return m_bFlash(nX, nY)
    End Function

    Public Sub SetFlash(ByVal nX As Integer, ByVal nY As Integer, ByVal bFlash As Boolean)
        If InScreen(nX, nY) Then m_bFlash(nX, nY) = bFlash
    End Sub

    Public Function GetUnderline(ByVal nX As Integer, ByVal nY As Integer) As Boolean
        Return m_bUnderline(nX, nY)
    End Function

    Public Sub SetUnderline(ByVal nX As Integer, ByVal nY As Integer, ByVal bUnderline As Boolean)
        If InScreen(nX, nY) Then m_bUnderline(nX, nY) = bUnderline
    End Sub

    ''' <summary>
    ''' The byte the target keeps in colour (attribute) memory for a cell: C16/Plus4 colour, luminance
    ''' in bits 4-6 and flash in bit 7; C128 in 80 columns the VDC attribute (colour, flash bit 4,
    ''' underline bit 5); VIC-20 and C64 the colour with bit 3 set for a multicolour cell.
    ''' </summary>
    Public Function GetColourByte(ByVal nX As Integer, ByVal nY As Integer, ByVal nColumnMode As Constants.ScreenDesignerColumnMode) As Byte
        Dim nValue As Integer
        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.C16, Constants.targetMachine.Plus4
                ' Example: colour 2, luminance 5, flashing gives 2 Or 80 Or 128 = 210 ($D2).
                nValue = (m_byColours(nX, nY) And 15) Or ((m_byLuminance(nX, nY) And 7) << 4)
                If m_bFlash(nX, nY) Then nValue = nValue Or 128
            Case Constants.targetMachine.C128
                ' Example in 80 columns: colour 5 underlined, not flashing, gives 5 Or 32 = 37;
                ' multicolour and luminance play no part here.
                If nColumnMode = Constants.ScreenDesignerColumnMode.Mode80Columns Then
                    nValue = m_byColours(nX, nY) And 15
                    If m_bFlash(nX, nY) Then nValue = nValue Or 16
                    If m_bUnderline(nX, nY) Then nValue = nValue Or 32
                Else
                    nValue = m_byColours(nX, nY) And 15
                    ' Multicolour keeps colour bits 0-2 and sets bit 3: colour 2 gives 10, colour
                    ' 13 gives 5 Or 8 = 13.
                    If m_bMulticolour(nX, nY) Then nValue = (nValue And 7) Or 8
                End If
            ' Every other target, the VIC-20 and C64 among them, takes the 40-column rule;
            ' luminance, flash and underline are not used.
            Case Else
                nValue = m_byColours(nX, nY) And 15
                If m_bMulticolour(nX, nY) Then nValue = (nValue And 7) Or 8
        End Select
        Return CByte(nValue)
    End Function

    ''' <summary>
    ''' A new screen of the area's size holding a copy of the area's cells.
    ''' </summary>
    Public Function CopyArea(ByVal rArea As Rectangle) As CBMScreen
        ' The area must lie inside this screen, as GetArea clips it, and be at most 255 cells each
        ' way; only the cells are copied, not this screen's colours, path or name.
        Dim oArea As New CBMScreen(CByte(rArea.Width), CByte(rArea.Height), 1)
        For nY As Integer = 0 To rArea.Height - 1
            For nX As Integer = 0 To rArea.Width - 1
                oArea.SetCell(nX, nY, m_byChars(rArea.X + nX, rArea.Y + nY), m_byColours(rArea.X + nX, rArea.Y + nY), m_byLuminance(rArea.X + nX, rArea.Y + nY),
                              m_bMulticolour(rArea.X + nX, rArea.Y + nY), m_bFlash(rArea.X + nX, rArea.Y + nY), m_bUnderline(rArea.X + nX, rArea.Y + nY))
            Next
        Next
        Return oArea
    End Function

    ''' <summary>
    ''' Writes every cell of oArea with its top left cell at (nX, nY); cells off the screen are
    ''' dropped.
    ''' </summary>
    Public Sub PasteArea(ByVal oArea As CBMScreen, ByVal nX As Integer, ByVal nY As Integer)
        ' The loops go by oArea's counts; SetCell drops cells off the screen, negative positions
        ' included, so an area pasted at (-2, 0) loses its first two columns.
        For nRow As Integer = 0 To oArea.RowCount - 1
            For nCol As Integer = 0 To oArea.ColCount - 1
                SetCell(nX + nCol, nY + nRow, oArea.m_byChars(nCol, nRow), oArea.m_byColours(nCol, nRow), oArea.m_byLuminance(nCol, nRow),
                        oArea.m_bMulticolour(nCol, nRow), oArea.m_bFlash(nCol, nRow), oArea.m_bUnderline(nCol, nRow))
            Next
        Next
    End Sub

    ''' <summary>
    ''' The cells as hexadecimal text, two digits a cell, row by row; used by the file format.
    ''' </summary>
    Friend Function GetCellText(ByVal nField As Integer) As String
        ' Cells are written row by row with x changing fastest, so cell (x, y) starts at character
        ' (y * ColCount + x) * 2; a 40 x 25 screen gives 2000 characters.
        Dim sb As New System.Text.StringBuilder
        For nY As Integer = 0 To RowCount - 1
            For nX As Integer = 0 To ColCount - 1
                Select Case nField
                    Case 0
                        sb.Append(m_byChars(nX, nY).ToString("X2"))
                    Case 1
                        sb.Append(m_byColours(nX, nY).ToString("X2"))
                    Case 2
                        sb.Append(m_byLuminance(nX, nY).ToString("X2"))
                    Case Else
                        ' Field 3 packs the flags as multicolour 1, flash 2, underline 4: a
                        ' flashing, underlined cell is written as 06.
                        sb.Append(((If(m_bMulticolour(nX, nY), 1, 0)) Or (If(m_bFlash(nX, nY), 2, 0)) Or (If(m_bUnderline(nX, nY), 4, 0))).ToString("X2"))
                End Select
            Next
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Reads the layout GetCellText writes, with the same order and field numbers; the counts must
    ''' already hold the saved size, which is why Load makes the screen from cols and rows first.
    ''' </summary>
    Friend Sub SetCellText(ByVal nField As Integer, ByVal szText As String)
        Dim nIndex As Integer = 0
        For nY As Integer = 0 To RowCount - 1
            For nX As Integer = 0 To ColCount - 1
                ' Text that runs short leaves the remaining cells as they were; text beyond the
                ' last cell is ignored.
                If nIndex + 2 > szText.Length Then Exit Sub
                ' Convert.ToByte with base 16 throws FormatException on a pair that is not
                ' hexadecimal.
                Dim byValue As Byte = Convert.ToByte(szText.Substring(nIndex, 2), 16)
                nIndex += 2
                Select Case nField
                    Case 0
                        m_byChars(nX, nY) = byValue
                    Case 1
                        m_byColours(nX, nY) = byValue
                    Case 2
                        m_byLuminance(nX, nY) = byValue
                    Case Else
                        m_bMulticolour(nX, nY) = (byValue And 1) <> 0
                        m_bFlash(nX, nY) = (byValue And 2) <> 0
                        m_bUnderline(nX, nY) = (byValue And 4) <> 0
                End Select
            Next
        Next
    End Sub

End Class

''' <summary>
''' The screens of one screen designer file (numbered from 1), the mode they share and the
''' operations of the designer. Operations on screen n act on the selection (SelectionRect, in
''' cells) when there is one and on the whole screen otherwise.
''' </summary>
Public Class cScreens

    ''' <summary>
    ''' Screen n of the public methods is m_lScreens(n - 1).
    ''' </summary>
    Private m_lScreens As New List(Of CBMScreen)
    ''' <summary>
    ''' Holds the screen CopyScreen took as a separate copy; while it is Nothing, PasteScreen does
    ''' nothing.
    ''' </summary>
    Private m_oCopyBuffer As CBMScreen
    ''' <summary>
    ''' The size AddScreen gives new screens; the screens held can each have another size after
    ''' SetColumns or PasteScreen.
    ''' </summary>
    Private m_nColumns As Integer
    Private m_nRows As Integer

    ''' <summary>
    ''' Set by the editing methods and cleared by Save and Load.
    ''' </summary>
    Public Edited As Boolean
    Public ShowGrid As Boolean = True
    Public ScreenMode As Constants.ScreenMode = Constants.ScreenMode.SingleColour
    ''' <summary>
    ''' In cells; a width or height of 0 means no selection in GetArea, and Shift moves it along
    ''' with its cells.
    ''' </summary>
    Public SelectionRect As Rectangle
    ''' <summary>
    ''' The character set file the screens were drawn with, or "".
    ''' </summary>
    Public CharSetFile As String = ""

    ''' <summary>
    ''' Only the size for new screens is set; the collection starts with no screens.
    ''' </summary>
    Public Sub New(ByVal nColumns As Integer, ByVal nRows As Integer)
        m_nColumns = nColumns
        m_nRows = nRows
    End Sub

    ''' <summary>
    ''' Numbers start at 1: 0 or a number above Count throws from the list.
    ''' </summary>
    Public ReadOnly Property screens(ByVal nScreen As Integer) As CBMScreen
        Get
            Return m_lScreens(nScreen - 1)
        End Get
    End Property

    Public Function Count() As Integer
        Return m_lScreens.Count
    End Function

    ''' <summary>
    ''' The column count new screens get; the C128 switches it between 40 and 80.
    ''' </summary>
    Public Property Columns As Integer
        Get
            Return m_nColumns
        End Get
        Set(value As Integer)
            ' Setting it changes only screens added later; existing screens keep their size, and
            ' SetColumns resizes one of them.
            m_nColumns = value
        End Set
    End Property

    ''' <summary>
    ''' PixelsMode while the screens have 40 columns of 16 pixel wide cells, DrawModeChars in 80
    ''' column mode.
    ''' </summary>
    Public ReadOnly Property Mode As Constants.DesignerMode
        Get
            ' Any column count other than 40 gives DrawModeChars.
            If m_nColumns = 40 Then
                Return Constants.DesignerMode.PixelsMode
            End If
            Return Constants.DesignerMode.DrawModeChars
        End Get
    End Property

    ''' <summary>
    ''' Adds a screen of the current size, filled with spaces in the given colour; returns its number.
    ''' </summary>
    Public Function AddScreen(ByVal nColour As Integer, ByVal nLuminance As Integer) As Integer
        ' The name uses the count plus one, the number the screen gets once added; CByte throws
        ' OverflowException for a size above 255.
        Dim oScreen As New CBMScreen(CByte(m_nColumns), CByte(m_nRows), m_lScreens.Count + 1)
        For nY As Integer = 0 To m_nRows - 1
            For nX As Integer = 0 To m_nColumns - 1
                ' The constructor filled colour 1 and luminance 7; this refill gives the requested
                ' colour.
                oScreen.SetCell(nX, nY, 32, nColour, nLuminance)
            Next
        Next
        m_lScreens.Add(oScreen)
        Edited = True
        ' The new count is the new screen's number, as it is added last.
        Return m_lScreens.Count
    End Function

    Public Sub RemoveScreen(ByVal nScreen As Integer)
        ' Screens after the removed one move down one number; their names are not changed.
        m_lScreens.RemoveAt(nScreen - 1)
        Edited = True
    End Sub

    Public Sub RemoveAll()
        ' The next AddScreen numbers its screen 1 again.
        m_lScreens.Clear()
        Edited = True
    End Sub

    ''' <summary>
    ''' The selection clipped to screen n, or the whole screen when there is none.
    ''' </summary>
    Public Function GetArea(ByVal nScreen As Integer) As Rectangle
        Dim rScreen As New Rectangle(0, 0, screens(nScreen).ColCount, screens(nScreen).RowCount)
        If SelectionRect.Width > 0 And SelectionRect.Height > 0 Then
            ' Intersect clips the selection: on a 40 x 25 screen a selection (35, 20, 10, 10)
            ' gives (35, 20, 5, 5); a selection wholly off the screen gives an empty rectangle,
            ' and the callers' loops then do nothing.
            Return Rectangle.Intersect(rScreen, SelectionRect)
        End If
        Return rScreen
    End Function

    Public Sub Fill(ByVal nScreen As Integer, ByVal bMulticolour As Boolean, ByVal nColour As Integer, ByVal nLuminance As Integer, ByVal nCharCode As Integer)
        Dim rArea As Rectangle = GetArea(nScreen)
        ' Right and Bottom are one past the last cell, hence the - 1 in these loops here and
        ' below.
        For nY As Integer = rArea.Top To rArea.Bottom - 1
            For nX As Integer = rArea.Left To rArea.Right - 1
                ' Only multicolour is passed, so SetCell resets flash and underline to False.
                screens(nScreen).SetCell(nX, nY, nCharCode, nColour, nLuminance, bMulticolour)
            Next
        Next
        Edited = True
    End Sub

    Public Sub Colour(ByVal nScreen As Integer, ByVal nColour As Integer, ByVal nLuminance As Integer)
        Dim rArea As Rectangle = GetArea(nScreen)
        For nY As Integer = rArea.Top To rArea.Bottom - 1
            For nX As Integer = rArea.Left To rArea.Right - 1
                ' Only colour and luminance change; codes and flags stay.
                screens(nScreen).SetColour(nX, nY, nColour, nLuminance)
            Next
        Next
        Edited = True
    End Sub

    ''' <summary>
    ''' Fills with spaces in the character colour; clearing the whole screen also sets its
    ''' background.
    ''' </summary>
    Public Sub Clear(ByVal nScreen As Integer, ByVal nColour As Integer, ByVal nLuminance As Integer, ByVal nBackground As Integer, ByVal nBackgroundLuminance As Integer)
        Dim rArea As Rectangle = GetArea(nScreen)
        For nY As Integer = rArea.Top To rArea.Bottom - 1
            For nX As Integer = rArea.Left To rArea.Right - 1
                ' SetCell also clears multicolour, flash and underline.
                screens(nScreen).SetCell(nX, nY, 32, nColour, nLuminance)
            Next
        Next
        ' The clipped area equals the screen only when there is no selection or the selection
        ' covers all of it; a partial clear keeps the background.
        If rArea.Width = screens(nScreen).ColCount And rArea.Height = screens(nScreen).RowCount Then
            screens(nScreen).BackgroundColour = nBackground
            screens(nScreen).BackgroundLuminance = nBackgroundLuminance
        End If
        Edited = True
    End Sub

    Public Sub CopyFrom(ByVal nScreen As Integer, ByVal oScreen As CBMScreen)
        ' Copies oScreen into screen n, size included; CopyTo below goes the other way, from
        ' screen n into oScreen.
        screens(nScreen).CopyFrom(oScreen)
    End Sub

    Public Sub CopyTo(ByVal nScreen As Integer, ByVal oScreen As CBMScreen)
        oScreen.CopyFrom(screens(nScreen))
    End Sub

    Public Sub CopyScreen(ByVal nScreen As Integer)
        ' A fresh buffer each time, and CopyFrom clones the arrays, so later edits to screen n
        ' leave the copy as it was.
        m_oCopyBuffer = New CBMScreen(1, 1, 1)
        m_oCopyBuffer.CopyFrom(screens(nScreen))
    End Sub

    ''' <summary>
    ''' Overwrites screen n with the copied screen; its name stays.
    ''' </summary>
    Public Sub PasteScreen(ByVal nScreen As Integer)
        If m_oCopyBuffer Is Nothing Then Exit Sub
        ' The size comes from the copy, so pasting can change screen n's size; only the name is
        ' kept.
        Dim szName As String = screens(nScreen).Name
        screens(nScreen).CopyFrom(m_oCopyBuffer)
        screens(nScreen).Name = szName
        Edited = True
    End Sub

    Public Sub Flash(ByVal nScreen As Integer, ByVal bFlash As Boolean)
        Dim rArea As Rectangle = GetArea(nScreen)
        For nY As Integer = rArea.Top To rArea.Bottom - 1
            For nX As Integer = rArea.Left To rArea.Right - 1
                ' Only the flash flag changes; GetColourByte puts it in bit 7 on the C16/Plus4 and
                ' bit 4 on the C128 in 80 columns.
                screens(nScreen).SetFlash(nX, nY, bFlash)
            Next
        Next
        Edited = True
    End Sub

    Public Sub Underline(ByVal nScreen As Integer, ByVal bUnderline As Boolean)
        Dim rArea As Rectangle = GetArea(nScreen)
        For nY As Integer = rArea.Top To rArea.Bottom - 1
            For nX As Integer = rArea.Left To rArea.Right - 1
                ' Only the C128 80-column colour byte uses underline, as bit 5.
                screens(nScreen).SetUnderline(nX, nY, bUnderline)
            Next
        Next
        Edited = True
    End Sub

    ''' <summary>
    ''' Sets (True) or clears the reverse bit, +128, of the character codes.
    ''' </summary>
    Public Sub ReverseSelection(ByVal nScreen As Integer, ByVal bReverse As Boolean)
        Dim rArea As Rectangle = GetArea(nScreen)
        For nY As Integer = rArea.Top To rArea.Bottom - 1
            For nX As Integer = rArea.Left To rArea.Right - 1
                If bReverse Then
                    ' The bit is set or cleared, not toggled: code 1 becomes 129, and clearing
                    ' turns 129 back into 1.
                    screens(nScreen).SetCharCode(nX, nY, screens(nScreen).GetCharCode(nX, nY) Or 128)
                Else
                    screens(nScreen).SetCharCode(nX, nY, screens(nScreen).GetCharCode(nX, nY) And 127)
                End If
            Next
        Next
        Edited = True
    End Sub

    ''' <summary>
    ''' Replaces code nFind by nReplace, in the selection when bSelection is set, else on the
    ''' whole screen.
    ''' </summary>
    Public Sub ReplaceCharacters(ByVal nScreen As Integer, ByVal nFind As Integer, ByVal nReplace As Integer, ByVal bSelection As Boolean)
        Dim rArea As Rectangle = GetArea(nScreen)
        ' With bSelection False the whole screen is used even when a selection exists; with it
        ' True and no selection, GetArea already gives the whole screen.
        If Not bSelection Then
            rArea = New Rectangle(0, 0, screens(nScreen).ColCount, screens(nScreen).RowCount)
        End If
        For nY As Integer = rArea.Top To rArea.Bottom - 1
            For nX As Integer = rArea.Left To rArea.Right - 1
                ' The full code is compared, so a reversed 129 does not match a search for 1;
                ' colours and flags are left as they are.
                If screens(nScreen).GetCharCode(nX, nY) = nFind Then
                    screens(nScreen).SetCharCode(nX, nY, nReplace)
                End If
            Next
        Next
        Edited = True
    End Sub

    ''' <summary>
    ''' Extended colour mode: sets the character colour and the background select bits (nData, 0
    ''' to 3 for $D021 to $D024) of each cell.
    ''' </summary>
    Public Sub ReColourECM(ByVal nScreen As Integer, ByVal nColour As Integer, ByVal nData As Integer)
        Dim rArea As Rectangle = GetArea(nScreen)
        For nY As Integer = rArea.Top To rArea.Bottom - 1
            For nX As Integer = rArea.Left To rArea.Right - 1
                ' Keeps bits 0-5 of the code and puts nData in bits 6-7: code 65 with nData 2
                ' gives 1 Or 128 = 129. nData 4 reaches bit 8, which SetCharCode masks off,
                ' leaving the select bits 0.
                screens(nScreen).SetCharCode(nX, nY, (screens(nScreen).GetCharCode(nX, nY) And 63) Or (nData << 6))
                ' The cell's own luminance is passed back so only the colour changes.
                screens(nScreen).SetColour(nX, nY, nColour, screens(nScreen).GetLuminance(nX, nY))
            Next
        Next
        Edited = True
    End Sub

    ''' <summary>
    ''' Makes the cells multicolour (True) or single colour cells.
    ''' </summary>
    Public Sub SetGraphicMode(ByVal nScreen As Integer, ByVal bMulticolour As Boolean)
        Dim rArea As Rectangle = GetArea(nScreen)
        For nY As Integer = rArea.Top To rArea.Bottom - 1
            For nX As Integer = rArea.Left To rArea.Right - 1
                ' Only the flag changes; for 40-column targets GetColourByte then sets bit 3 of
                ' the colour byte.
                screens(nScreen).SetMulticolour(nX, nY, bMulticolour)
            Next
        Next
        Edited = True
    End Sub

    ''' <summary>
    ''' Moves the cells of the area by (nDX, nDY). A selection moves with its cells and the cells it
    ''' leaves become spaces; the whole screen wraps round. Returns False when a selection has
    ''' reached the screen edge in that direction.
    ''' </summary>
    Private Function Shift(ByVal nScreen As Integer, ByVal nDX As Integer, ByVal nDY As Integer) As Boolean
        Dim oScreen As CBMScreen = screens(nScreen)
        Dim rArea As Rectangle = GetArea(nScreen)
        ' True when there is no selection or it covers the screen; the screen then scrolls with
        ' wrap-around, otherwise only the selection moves.
        Dim bWhole As Boolean = (rArea.Width = oScreen.ColCount And rArea.Height = oScreen.RowCount)
        ' The copy is the source of every move, so cells written below never overwrite cells still
        ' to be read.
        Dim oArea As CBMScreen = oScreen.CopyArea(rArea)

        Edited = True
        If bWhole Then
            For nY As Integer = 0 To oArea.RowCount - 1
                For nX As Integer = 0 To oArea.ColCount - 1
                    ' Adding the count keeps the Mod operand non-negative for a step of -1, since
                    ' VB's Mod keeps the sign of the left side: on 40 columns, x 0 moving left
                    ' goes to 39.
                    Dim nNewX As Integer = (nX + nDX + oArea.ColCount) Mod oArea.ColCount
                    Dim nNewY As Integer = (nY + nDY + oArea.RowCount) Mod oArea.RowCount
                    oScreen.SetCell(nNewX, nNewY, oArea.GetCharCode(nX, nY), oArea.GetColour(nX, nY), oArea.GetLuminance(nX, nY),
                                    oArea.GetMulticolour(nX, nY), oArea.GetFlash(nX, nY), oArea.GetUnderline(nX, nY))
                Next
            Next
            Return True
        End If

        ' Vacated cells become spaces but keep their colour and flags, as only the code is set;
        ' the pasted cells then overwrite the overlap.
        For nY As Integer = rArea.Top To rArea.Bottom - 1
            For nX As Integer = rArea.Left To rArea.Right - 1
                oScreen.SetCharCode(nX, nY, 32)
            Next
        Next
        ' PasteArea drops cells moved past the edge, so they are lost rather than wrapped.
        oScreen.PasteArea(oArea, rArea.X + nDX, rArea.Y + nDY)
        ' SelectionRect is a structure field, so Offset changes the field itself; rArea is moved
        ' likewise to test the next step.
        SelectionRect.Offset(nDX, nDY)
        rArea.Offset(nDX, nDY)
        ' Tests whether one more step the same way would still fit: a selection at x = 1 moved
        ' left now has Left 0, and 0 - 1 < 0 gives False.
        Return rArea.Left + nDX >= 0 And rArea.Top + nDY >= 0 And rArea.Right + nDX <= oScreen.ColCount And rArea.Bottom + nDY <= oScreen.RowCount
    End Function

    Public Function ShiftUp(ByVal nScreen As Integer) As Boolean
        ' One row up; ShiftDown, ShiftLeft and ShiftRight below differ only in the step passed.
        Return Shift(nScreen, 0, -1)
    End Function

    Public Function ShiftDown(ByVal nScreen As Integer) As Boolean
        Return Shift(nScreen, 0, 1)
    End Function

    Public Function ShiftLeft(ByVal nScreen As Integer) As Boolean
        Return Shift(nScreen, -1, 0)
    End Function

    Public Function ShiftRight(ByVal nScreen As Integer) As Boolean
        Return Shift(nScreen, 1, 0)
    End Function

    Public Sub SetColumns(ByVal nScreen As Integer, ByVal nColumns As Integer)
        ' Rows stay and the cells both sizes share are kept; the Columns value for new screens is
        ' left as it is.
        screens(nScreen).SetSize(nColumns, screens(nScreen).RowCount)
        Edited = True
    End Sub

    ''' <summary>
    ''' True when screen n uses a code above 63, which extended colour mode cannot show.
    ''' </summary>
    Public Function HasInvalidCharacters(ByVal nScreen As Integer) As Boolean
        For nY As Integer = 0 To screens(nScreen).RowCount - 1
            For nX As Integer = 0 To screens(nScreen).ColCount - 1
                ' Any code of 64 or more counts, reversed codes included: 65 gives True.
                If screens(nScreen).GetCharCode(nX, nY) > 63 Then Return True
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Reads a run-length packed block (a count byte, then the byte repeated) until nLength bytes
    ''' are unpacked.
    ''' </summary>
    Private Function ReadData(ByVal oReader As BinaryReader, ByVal nLength As Integer, ByVal bCompressed As Boolean) As List(Of Byte)
        Dim lData As New List(Of Byte)
        ' Also stops at the end of the stream, so a short file returns fewer than nLength bytes.
        Do While lData.Count < nLength And oReader.BaseStream.Position < oReader.BaseStream.Length
            If bCompressed Then
                ' A whole run is added even past nLength: runs of 8 and 5 for nLength 10 give 13
                ' bytes. A count of 0 adds nothing.
                Dim nCount As Integer = oReader.ReadByte()
                ' A count byte with no value after it ends the read.
                If oReader.BaseStream.Position >= oReader.BaseStream.Length Then Exit Do
                Dim byValue As Byte = oReader.ReadByte()
                For nIndex As Integer = 1 To nCount
                    lData.Add(byValue)
                Next
            Else
                lData.Add(oReader.ReadByte())
            End If
        Loop
        Return lData
    End Function

    ''' <summary>
    ''' Imports a map of nScreenWidth x nScreenHeight codes (and optionally its colours) from a
    ''' binary file into screen n, which is first filled with the empty character and colour. Map
    ''' cells beyond the screen's nCols columns or its rows are left out.
    ''' </summary>
    Public Sub ImportCharPad(ByVal nCols As Integer, ByVal nScreen As Integer, ByVal szFileName As String, ByVal nSkipBytes As Integer, ByVal nCharDataLength As Integer,
                             ByVal nSkipBytesBetween As Integer, ByVal nColourDataLength As Integer, ByVal nEmptyCharVal As Integer, ByVal nEmptyColourVal As Integer,
                             ByVal nScreenWidth As Integer, ByVal nScreenHeight As Integer, ByVal bCompressed As Boolean, ByVal bFileHasColourData As Boolean)
        Dim oScreen As CBMScreen = screens(nScreen)
        Dim lChars As List(Of Byte)
        Dim lColours As New List(Of Byte)

        ' Using closes the reader and its stream even when a read throws; FileMode.Open throws if
        ' the file does not exist.
        Using oReader As New BinaryReader(New FileStream(szFileName, FileMode.Open, FileAccess.Read))
            ' nSkipBytes is counted from the start of the file.
            oReader.BaseStream.Seek(nSkipBytes, SeekOrigin.Begin)
            lChars = ReadData(oReader, nCharDataLength, bCompressed)
            If bFileHasColourData Then
                ' The colour data starts nSkipBytesBetween bytes after the point where the
                ' character data ended, which for packed data is after the last pair read.
                oReader.BaseStream.Seek(nSkipBytesBetween, SeekOrigin.Current)
                lColours = ReadData(oReader, nColourDataLength, bCompressed)
            End If
        End Using

        For nY As Integer = 0 To oScreen.RowCount - 1
            For nX As Integer = 0 To oScreen.ColCount - 1
                ' Every cell is reset first, flags and luminance included, so cells the map does
                ' not reach show the empty character.
                oScreen.SetCell(nX, nY, nEmptyCharVal, nEmptyColourVal, 7)
            Next
        Next
        For nY As Integer = 0 To nScreenHeight - 1
            For nX As Integer = 0 To nScreenWidth - 1
                ' The map is row-major at its own width: with nScreenWidth 64, cell (3, 2) is
                ' entry 131.
                Dim nIndex As Integer = nY * nScreenWidth + nX
                ' Columns from nCols on are skipped and rows beyond the screen are dropped by
                ' SetCharCode's InScreen check; data that runs out leaves the empty character.
                If nX < nCols And nIndex < lChars.Count Then
                    oScreen.SetCharCode(nX, nY, lChars(nIndex))
                    If nIndex < lColours.Count Then
                        ' Only the low nibble of a colour entry is kept, with luminance 7.
                        oScreen.SetColour(nX, nY, lColours(nIndex) And 15, 7)
                    End If
                End If
            Next
        Next
        Edited = True
    End Sub

    ''' <summary>
    ''' Writes the screens as XML; the cells of each screen are hexadecimal text, two digits a cell.
    ''' </summary>
    Public Sub Save(ByVal szFileName As String)
        Dim oSettings As New XmlWriterSettings
        oSettings.Indent = True
        ' Edited is cleared only after the Using block ends, so a write that throws leaves it set.
        Using oWriter As XmlWriter = XmlWriter.Create(szFileName, oSettings)
            oWriter.WriteStartDocument()
            oWriter.WriteStartElement("screens")
            oWriter.WriteElementString("FileVersion", "1")
            ' Load reads neither Target nor FileVersion.
            oWriter.WriteElementString("Target", CInt(frmMain.m_project.TargetMachineType).ToString)
            oWriter.WriteElementString("ScreenMode", CInt(ScreenMode).ToString)
            oWriter.WriteElementString("Columns", m_nColumns.ToString)
            oWriter.WriteElementString("Rows", m_nRows.ToString)
            oWriter.WriteElementString("CharSet", CharSetFile)
            For Each oScreen As CBMScreen In m_lScreens
                oWriter.WriteStartElement("screen")
                oWriter.WriteElementString("name", oScreen.Name)
                oWriter.WriteElementString("cols", oScreen.ColCount.ToString)
                oWriter.WriteElementString("rows", oScreen.RowCount.ToString)
                ' The fifteen values go in a fixed order that Load reads back by index 0 to 14; a
                ' change here must be matched there.
                oWriter.WriteElementString("colours", String.Join(",", (New Integer() {oScreen.BackgroundColour, oScreen.BackgroundLuminance, oScreen.BorderColour, oScreen.BorderLuminance,
                                                                         oScreen.BK1Colour, oScreen.BK1Luminance, oScreen.BK2Colour, oScreen.BK2Luminance,
                                                                         oScreen.CharColour, oScreen.CharLuminance, oScreen.D021Colour, oScreen.D022Colour,
                                                                         oScreen.D023Colour, oScreen.D024Colour, oScreen.ECMCharColour}).Select(Function(n) n.ToString)))
                ' Field numbers 0 to 3 of GetCellText match these element names; Load passes the
                ' same numbers to SetCellText.
                oWriter.WriteElementString("chars", oScreen.GetCellText(0))
                oWriter.WriteElementString("colourdata", oScreen.GetCellText(1))
                oWriter.WriteElementString("luminance", oScreen.GetCellText(2))
                oWriter.WriteElementString("attributes", oScreen.GetCellText(3))
                Dim lPoints As New List(Of String)
                For Each oPoint As Point In oScreen.m_oPath.GetPoints()
                    lPoints.Add(oPoint.X.ToString & "," & oPoint.Y.ToString)
                Next
                ' An empty path gives an empty element, which Load's RemoveEmptyEntries turns into
                ' no points.
                oWriter.WriteElementString("path", String.Join(";", lPoints))
                oWriter.WriteEndElement()
            Next
            oWriter.WriteEndElement()
            oWriter.WriteEndDocument()
        End Using
        Edited = False
    End Sub

    ''' <summary>
    ''' Reads a file written by Save, replacing the screens held.
    ''' </summary>
    Public Sub Load(ByVal szFileName As String)
        Dim oDoc As New XmlDocument
        oDoc.Load(szFileName)
        Dim oRoot As XmlElement = oDoc.DocumentElement

        ' The screens are cleared before the elements are read, so a file that fails part-way
        ' leaves only the screens read so far.
        m_lScreens.Clear()
        ' ScreenMode, Columns and Rows are required: a missing element makes oRoot(...) Nothing
        ' and the InnerText call throws.
        ScreenMode = CType(CInt(oRoot("ScreenMode").InnerText), Constants.ScreenMode)
        m_nColumns = CInt(oRoot("Columns").InnerText)
        m_nRows = CInt(oRoot("Rows").InnerText)
        ' CharSet is optional; when it is absent CharSetFile keeps its current value and is not
        ' reset.
        If oRoot("CharSet") IsNot Nothing Then CharSetFile = oRoot("CharSet").InnerText

        ' GetElementsByTagName matches descendants named exactly "screen", so the root "screens"
        ' is not among them.
        For Each oNode As XmlElement In oRoot.GetElementsByTagName("screen")
            ' The constructor's fill is overwritten below by the saved cells, and the name it
            ' gives is replaced by the saved one.
            Dim oScreen As New CBMScreen(CByte(oNode("cols").InnerText), CByte(oNode("rows").InnerText), m_lScreens.Count + 1)
            oScreen.Name = oNode("name").InnerText
            ' The list must hold all fifteen values in Save's order; fewer makes an index throw.
            Dim szColours() As String = oNode("colours").InnerText.Split(","c)
            oScreen.BackgroundColour = CInt(szColours(0))
            oScreen.BackgroundLuminance = CInt(szColours(1))
            oScreen.BorderColour = CInt(szColours(2))
            oScreen.BorderLuminance = CInt(szColours(3))
            oScreen.BK1Colour = CInt(szColours(4))
            oScreen.BK1Luminance = CInt(szColours(5))
            oScreen.BK2Colour = CInt(szColours(6))
            oScreen.BK2Luminance = CInt(szColours(7))
            oScreen.CharColour = CInt(szColours(8))
            oScreen.CharLuminance = CInt(szColours(9))
            oScreen.D021Colour = CInt(szColours(10))
            oScreen.D022Colour = CInt(szColours(11))
            oScreen.D023Colour = CInt(szColours(12))
            oScreen.D024Colour = CInt(szColours(13))
            oScreen.ECMCharColour = CInt(szColours(14))
            ' The screen already has the saved size, which SetCellText needs to place the cells.
            oScreen.SetCellText(0, oNode("chars").InnerText)
            oScreen.SetCellText(1, oNode("colourdata").InnerText)
            oScreen.SetCellText(2, oNode("luminance").InnerText)
            oScreen.SetCellText(3, oNode("attributes").InnerText)
            ' Cleared first so only the saved points remain; each "x,y" text is passed to AddPoint
            ' as it stands.
            oScreen.m_oPath.Clear()
            For Each szPoint As String In oNode("path").InnerText.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
                oScreen.m_oPath.AddPoint(szPoint)
            Next
            m_lScreens.Add(oScreen)
        Next
        ' A freshly loaded file counts as unedited, as it does after Save.
        Edited = False
    End Sub

End Class
