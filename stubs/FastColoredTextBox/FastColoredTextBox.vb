' Stand-in written for this project for the outside FastColoredTextBox editor control, which is
' not served here. It holds only the members that CBMPrgGen calls, written from those callers.

Imports System.ComponentModel
Imports System.Text

Namespace FastColoredTextBoxNS

    ''' <summary>
    ''' A painted code editor: text in lines, a caret and selection, per-character styles set by
    ''' Range.SetStyle, line numbers, bookmarks, folding markers, zoom, word wrap and an
    ''' autocomplete popup. TextChanged reports the lines each edit touched; PaintLine is raised
    ''' for each line drawn so that the owner can draw on it.
    ''' </summary>
    Public Class FastColoredTextBox
        Inherits UserControl
        Implements ISupportInitialize

        Public Shadows Event TextChanged As EventHandler(Of TextChangedEventArgs)
        Public Event PaintLine As EventHandler(Of PaintLineEventArgs)

        ' One visual row: a whole line, or a piece of it when word wrap breaks it.
        Private Structure Row
            Public nLine As Integer
            Public nStart As Integer
            Public nLen As Integer
        End Structure

        Private ReadOnly m_lLines As New List(Of Line)
        Private ReadOnly m_lRows As New List(Of Row)
        Private ReadOnly m_anFirstRow As New List(Of Integer)
        Private ReadOnly m_lStyles As New List(Of Style)
        Private ReadOnly m_dFonts As New Dictionary(Of FontStyle, Font)
        Private ReadOnly m_oSelection As Range
        Private WithEvents m_oBlink As New System.Windows.Forms.Timer With {.Interval = 500}
        Friend ReadOnly m_lMaps As New List(Of DocumentMap)
        Friend m_oAutocomplete As AutocompleteMenu
        Private m_lLinesCache As IList(Of String)
        Private m_oFont As Font
        Private m_nGutter As Integer
        Private m_nCharWidth As Integer = 8
        Private m_nCharHeight As Integer = 14
        Private m_nZoom As Integer = 100
        Private m_oServiceColors As New ServiceColors
        Private m_bInit As Boolean
        Private m_bCaretOn As Boolean = True
        Private m_bCaretBlinking As Boolean = True
        Private m_bMouseSelecting As Boolean
        Private m_oFindForm As FindReplaceForm

        ' One edit as undo or redo takes it back: the text from pFrom to pTo becomes szText.
        Friend Structure Edit
            Public pFrom As Place
            Public pTo As Place
            Public szText As String
        End Structure

        Private ReadOnly m_lUndo As New Stack(Of Edit)
        Private ReadOnly m_lRedo As New Stack(Of Edit)

        Public Property AutoCompleteBrackets As Boolean
        ' Pairs of opening and closing characters that AutoCompleteBrackets closes.
        Public Property AutoCompleteBracketsList As Char() = {"("c, ")"c, "{"c, "}"c, "["c, "]"c, """"c, """"c, "'"c, "'"c}
        Public Property AutoIndent As Boolean = True
        ' The designers switch these three off; the editor's indenting is AutoIndent.
        Public Property AutoIndentChars As Boolean
        Public Property AutoIndentCharsPatterns As String = ""
        Public Property AutoIndentExistingLines As Boolean
        Public Property AllowMacroRecording As Boolean = True
        Public Property BackBrush As Brush
        Public Property BookmarkColor As Color = Color.PowderBlue
        Public Property CaretColor As Color = Color.Black
        ' Text that comment commands put before a line; kept for them.
        Public Property CommentPrefix As String = ";"
        Public Property CurrentLineColor As Color = Color.Transparent
        Public Property DisabledColor As Color = Color.FromArgb(100, 180, 180, 180)
        Public Property IndentBackColor As Color = Color.WhiteSmoke
        Public Property IsReplaceMode As Boolean
        Public Property LeftBracket As Char
        Public Property RightBracket As Char
        Public Property LeftPadding As Integer
        Public Property LineInterval As Integer
        Public Property LineNumberColor As Color = Color.Teal
        Public Property Paddings As Padding
        ' The column that the indicator line marks and that word wrap breaks at.
        Public Property PreferredLineWidth As Integer
        Public Property [ReadOnly] As Boolean
        Public Property ReservedCountOfLineNumberChars As Integer = 1
        Public Property SelectionColor As Color = Color.FromArgb(60, 0, 0, 255)
        Public Property ShowLineNumbers As Boolean = True
        Public Property ShowScrollBars As Boolean = True
        Public Property TabLength As Integer = 4
        Public Property WordWrap As Boolean
        Public Property WordWrapMode As WordWrapMode
        Public ReadOnly Property HotkeysMapping As HotkeysMapping
        Public ReadOnly Property MacrosManager As MacrosManager
        Public ReadOnly Property Bookmarks As Bookmarks

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable Or ControlStyles.SupportsTransparentBackColor, True)
            m_lLines.Add(New Line(""))
            m_oSelection = New Range(Me)
            HotkeysMapping = New HotkeysMapping
            MacrosManager = New MacrosManager(Me)
            Bookmarks = New Bookmarks(Me)
            BackColor = Color.White
            Cursor = Cursors.IBeam
            Font = New Font("Courier New", 9.75F)
            NeedRecalc()
        End Sub

#Region "Properties"

        Public Property CaretBlinking As Boolean
            Get
                Return m_bCaretBlinking
            End Get
            Set(value As Boolean)
                m_bCaretBlinking = value
                m_oBlink.Enabled = value AndAlso Focused
                m_bCaretOn = True
            End Set
        End Property

        Public Property CharWidth As Integer
            Get
                Return m_nCharWidth
            End Get
            Set(value As Integer)
                m_nCharWidth = value
            End Set
        End Property

        Public Property CharHeight As Integer
            Get
                Return m_nCharHeight
            End Get
            Set(value As Integer)
                m_nCharHeight = value
            End Set
        End Property

        ''' <summary>The size of the text in percent of Font.</summary>
        Public Property Zoom As Integer
            Get
                Return m_nZoom
            End Get
            Set(value As Integer)
                m_nZoom = value
                NeedRecalc()
            End Set
        End Property

        ''' <summary>The designer reads this from the form's resources, which may hold none: then the colours stay.</summary>
        Public Property ServiceColors As ServiceColors
            Get
                Return m_oServiceColors
            End Get
            Set(value As ServiceColors)
                If value IsNot Nothing Then m_oServiceColors = value
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return String.Join(vbCrLf, Lines)
            End Get
            Set(value As String)
                m_lLines.Clear()
                For Each szLine As String In SplitLines(If(value, ""))
                    m_lLines.Add(New Line(ExpandTabs(szLine, 0)))
                Next
                m_lUndo.Clear()
                m_lRedo.Clear()
                m_oSelection.SetPlaces(Place.Empty, Place.Empty)
                OnTextChangedRange(0, m_lLines.Count - 1)
            End Set
        End Property

        Public ReadOnly Property Lines As IList(Of String)
            Get
                If m_lLinesCache Is Nothing Then m_lLinesCache = m_lLines.Select(Function(o) o.m_szText).ToList().AsReadOnly()
                Return m_lLinesCache
            End Get
        End Property

        Public ReadOnly Property LinesCount As Integer
            Get
                Return m_lLines.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal iLine As Integer) As Line
            Get
                Return m_lLines(iLine)
            End Get
        End Property

        ''' <summary>Setting it selects the given range; its Start is where the caret goes.</summary>
        Public Property Selection As Range
            Get
                Return m_oSelection
            End Get
            Set(value As Range)
                m_oSelection.SetPlaces(value.Start, value.End)
            End Set
        End Property

        Public Property SelectedText As String
            Get
                Return m_oSelection.Text
            End Get
            Set(value As String)
                InsertText(value)
            End Set
        End Property

        ''' <summary>Where the selection begins, counted in Text (a line break counts two).</summary>
        Public Property SelectionStart As Integer
            Get
                Return PlaceToPosition(m_oSelection.FromPlace)
            End Get
            Set(value As Integer)
                Dim p As Place = PositionToPlace(value)
                m_oSelection.SetPlaces(p, p)
            End Set
        End Property

        ''' <summary>Setting it selects that many characters of Text from SelectionStart on.</summary>
        Public Property SelectionLength As Integer
            Get
                Return PlaceToPosition(m_oSelection.ToPlace) - PlaceToPosition(m_oSelection.FromPlace)
            End Get
            Set(value As Integer)
                Dim pFrom As Place = m_oSelection.FromPlace
                m_oSelection.SetPlaces(pFrom, PositionToPlace(PlaceToPosition(pFrom) + value))
            End Set
        End Property

#End Region

#Region "Commands"

        Public Sub Copy()
            ' Only plain text goes on the clipboard here. The FastColoredTextBox library also puts
            ' HTML and RTF forms of the selection there.
            If Not m_oSelection.IsEmpty Then Clipboard.SetText(m_oSelection.Text)
        End Sub

        Public Sub Paste()
            If Not [ReadOnly] AndAlso Clipboard.ContainsText() Then InsertText(Clipboard.GetText())
        End Sub

        Public Sub SelectAll()
            m_oSelection.SelectAll()
        End Sub

        ''' <summary>Puts the text in place of the selection; the caret follows it.</summary>
        Public Sub InsertText(ByVal szText As String)
            ReplaceText(m_oSelection.FromPlace, m_oSelection.ToPlace, If(szText, ""))
        End Sub

        ''' <summary>Empties the style list and takes every style off the text.</summary>
        Public Sub ClearStylesBuffer()
            m_lStyles.Clear()
            For Each oLine As Line In m_lLines
                For i As Integer = 0 To oLine.m_lStyles.Count - 1
                    oLine.m_lStyles(i) = 0
                Next
            Next
            Invalidate()
        End Sub

        ''' <summary>Registers a style; styles registered first win where a character holds several.</summary>
        Public Function AddStyle(ByVal oStyle As Style) As Integer
            Dim nIndex As Integer = m_lStyles.IndexOf(oStyle)
            If nIndex >= 0 Then Return nIndex
            ' The stub allows up to 32 styles, one bit each in an Integer mask. The library keeps
            ' each character's styles in a 16-bit mask, so it throws once a seventeenth style is
            ' added.
            If m_lStyles.Count = 32 Then Throw New InvalidOperationException("The editor holds 32 styles at most: clear the style buffer first.")
            m_lStyles.Add(oStyle)
            Return m_lStyles.Count - 1
        End Function

        Public Sub DoCaretVisible()
            DoPlaceVisible(m_oSelection.Start)
        End Sub

        Public Sub DoSelectionVisible()
            DoPlaceVisible(m_oSelection.End)
            DoPlaceVisible(m_oSelection.Start)
        End Sub

        ''' <summary>Measures the font again and lays the text out anew.</summary>
        Public Sub NeedRecalc()
            m_dFonts.Clear()
            m_oFont = New Font(Font.FontFamily, Math.Max(1.0F, Font.Size * m_nZoom / 100.0F), Font.Style, Font.Unit)
            Using oBmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(oBmp)
                Dim szM As SizeF = g.MeasureString(New String("M"c, 10), m_oFont, PointF.Empty, StringFormat.GenericTypographic)
                m_nCharWidth = Math.Max(1, CInt(Math.Round(szM.Width / 10)))
            End Using
            m_nCharHeight = m_oFont.Height + LineInterval
            Recalc()
        End Sub

        ''' <summary>
        ''' Only these six actions do anything in the stub. A hotkey mapped to any other action is
        ''' still reported as handled by HandleKey, but nothing happens. The library's DoAction
        ''' carries out its other actions too, such as undo, redo, find and caret moves by word.
        ''' </summary>
        Private Sub DoAction(ByVal eAction As FCTBAction)
            Select Case eAction
                Case FCTBAction.Copy
                    Copy()
                Case FCTBAction.Cut
                    If Not [ReadOnly] AndAlso Not m_oSelection.IsEmpty Then
                        Copy()
                        InsertText("")
                    End If
                Case FCTBAction.Paste
                    Paste()
                Case FCTBAction.SelectAll
                    SelectAll()
                Case FCTBAction.MacroRecord
                    If AllowMacroRecording Then MacrosManager.IsRecording = Not MacrosManager.IsRecording
                Case FCTBAction.MacroExecute
                    MacrosManager.ExecuteMacros()
            End Select
        End Sub

#End Region

#Region "Undo, folding, bookmarks, find"

        Public ReadOnly Property UndoEnabled As Boolean
            Get
                Return m_lUndo.Count > 0
            End Get
        End Property

        Public ReadOnly Property RedoEnabled As Boolean
            Get
                Return m_lRedo.Count > 0
            End Get
        End Property

        Public Sub Undo()
            If m_lUndo.Count = 0 Then Return
            Dim oEdit As Edit = m_lUndo.Pop()
            ReplaceText(oEdit.pFrom, oEdit.pTo, oEdit.szText, m_lRedo)
        End Sub

        Public Sub Redo()
            If m_lRedo.Count = 0 Then Return
            Dim oEdit As Edit = m_lRedo.Pop()
            ReplaceText(oEdit.pFrom, oEdit.pTo, oEdit.szText, m_lUndo)
        End Sub

        ''' <summary>The whole text.</summary>
        Public ReadOnly Property Range As Range
            Get
                Return New Range(Me, 0, 0, m_lLines(m_lLines.Count - 1).Count, m_lLines.Count - 1)
            End Get
        End Property

        ''' <summary>The whole lines shown in the window.</summary>
        Public ReadOnly Property VisibleRange As Range
            Get
                Dim nLast As Integer = m_lRows(Math.Min(m_lRows.Count - 1, FirstVisibleRow + Math.Max(0, VisibleRows - 1))).nLine
                Return New Range(Me, 0, m_lRows(Math.Min(m_lRows.Count - 1, FirstVisibleRow)).nLine, m_lLines(nLast).Count, nLast)
            End Get
        End Property

        ''' <summary>Folds lines iStartLine + 1 to iEndLine away under line iStartLine.</summary>
        Public Sub CollapseBlock(ByVal iStartLine As Integer, ByVal iEndLine As Integer)
            HideBlock(iStartLine, iEndLine)
            Recalc()
        End Sub

        ' CollapseBlock without the new layout, for callers that fold several blocks at once.
        Private Sub HideBlock(ByVal iStartLine As Integer, ByVal iEndLine As Integer)
            For i As Integer = iStartLine + 1 To Math.Min(iEndLine, m_lLines.Count - 1)
                m_lLines(i).m_bHidden = True
            Next
            m_lLines(iStartLine).m_bCollapsed = True
            If m_oSelection.Start.iLine > iStartLine AndAlso m_oSelection.Start.iLine <= iEndLine Then m_oSelection.SetPlaces(New Place(0, iStartLine), New Place(0, iStartLine))
        End Sub

        ''' <summary>Folds every block that a folding start marker opens.</summary>
        Public Sub CollapseAllFoldingBlocks()
            For i As Integer = 0 To m_lLines.Count - 1
                If m_lLines(i).m_bHidden Then Continue For
                Dim iEnd As Integer = FoldEnd(i)
                If iEnd > i Then HideBlock(i, iEnd)
            Next
            Recalc()
        End Sub

        Public Sub ExpandAllFoldingBlocks()
            For Each oLine As Line In m_lLines
                oLine.m_bHidden = False
                oLine.m_bCollapsed = False
            Next
            Recalc()
        End Sub

        ' Unfolds the lines folded under line iLine.
        Private Sub ExpandBlock(ByVal iLine As Integer)
            m_lLines(iLine).m_bCollapsed = False
            Dim i As Integer = iLine + 1
            Do While i < m_lLines.Count AndAlso m_lLines(i).m_bHidden
                m_lLines(i).m_bHidden = False
                m_lLines(i).m_bCollapsed = False
                i += 1
            Loop
            Recalc()
        End Sub

        ' The line of the end marker that closes the block line iLine opens (nested pairs of the
        ' same marker counted); -1 when there is none.
        Private Function FoldEnd(ByVal iLine As Integer) As Integer
            Dim szMarker As String = m_lLines(iLine).m_szFoldStart
            If szMarker Is Nothing Then Return -1
            Dim nDepth As Integer = 0
            For i As Integer = iLine To m_lLines.Count - 1
                If m_lLines(i).m_szFoldStart = szMarker Then nDepth += 1
                If m_lLines(i).m_szFoldEnd = szMarker Then nDepth -= 1
                If nDepth = 0 Then Return i
            Next
            Return -1
        End Function

        Public Sub BookmarkLine(ByVal iLine As Integer)
            Bookmarks.Add(iLine)
        End Sub

        Public Sub UnbookmarkLine(ByVal iLine As Integer)
            m_lLines(iLine).m_bBookmark = False
            Invalidate()
        End Sub

        ''' <summary>Moves the caret to the next bookmarked line after iLine, from the top again after the last.</summary>
        Public Sub GotoNextBookmark(ByVal iLine As Integer)
            For n As Integer = 1 To m_lLines.Count
                Dim i As Integer = (iLine + n) Mod m_lLines.Count
                If m_lLines(i).m_bBookmark Then
                    MoveCaret(New Place(0, i), False)
                    Return
                End If
            Next
        End Sub

        ''' <summary>Moves the caret to the bookmarked line before iLine, from the end again before the first.</summary>
        Public Sub GotoPrevBookmark(ByVal iLine As Integer)
            For n As Integer = 1 To m_lLines.Count
                Dim i As Integer = ((iLine - n) Mod m_lLines.Count + m_lLines.Count) Mod m_lLines.Count
                If m_lLines(i).m_bBookmark Then
                    MoveCaret(New Place(0, i), False)
                    Return
                End If
            Next
        End Sub

        Public Sub ShowFindDialog()
            ShowFindForm(False)
        End Sub

        Public Sub ShowReplaceDialog()
            ShowFindForm(True)
        End Sub

        Private Sub ShowFindForm(ByVal bReplace As Boolean)
            If m_oFindForm Is Nothing OrElse m_oFindForm.IsDisposed Then m_oFindForm = New FindReplaceForm(Me)
            m_oFindForm.ShowFor(bReplace)
        End Sub

#End Region

#Region "Text and layout"

        Friend ReadOnly Property EndPlace As Place
            Get
                Return New Place(m_lLines(m_lLines.Count - 1).Count, m_lLines.Count - 1)
            End Get
        End Property

        Friend Function ClampPlace(ByVal p As Place) As Place
            Dim iLine As Integer = Math.Max(0, Math.Min(m_lLines.Count - 1, p.iLine))
            Return New Place(Math.Max(0, Math.Min(m_lLines(iLine).Count, p.iChar)), iLine)
        End Function

        Friend Function PlaceToPosition(ByVal p As Place) As Integer
            Dim n As Integer = p.iChar
            For i As Integer = 0 To p.iLine - 1
                n += m_lLines(i).Count + vbCrLf.Length
            Next
            Return n
        End Function

        Friend Function PositionToPlace(ByVal n As Integer) As Place
            For i As Integer = 0 To m_lLines.Count - 1
                If n <= m_lLines(i).Count Then Return New Place(Math.Max(0, n), i)
                n -= m_lLines(i).Count + vbCrLf.Length
            Next
            Return EndPlace
        End Function

        Private Shared Function SplitLines(ByVal szText As String) As String()
            Return szText.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(vbLf(0))
        End Function

        ' Tabs become spaces up to the next multiple of TabLength; nColumn is where szText starts.
        Private Function ExpandTabs(ByVal szText As String, ByVal nColumn As Integer) As String
            If szText.IndexOf(vbTab) < 0 Then Return szText
            Dim nTab As Integer = Math.Max(1, TabLength)
            Dim sb As New StringBuilder
            For Each c As Char In szText
                If c = vbTab Then
                    sb.Append(" "c, nTab - (nColumn + sb.Length) Mod nTab)
                Else
                    sb.Append(c)
                End If
            Next
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' Replaces the text from pFrom to pTo, puts the caret after the new text and raises
        ''' TextChanged for the lines it now fills. Styles, bookmark and folding markers of the
        ''' text kept around it stay. The edit goes on lUndo (a new edit empties the redo list).
        ''' </summary>
        Friend Sub ReplaceText(ByVal pFrom As Place, ByVal pTo As Place, ByVal szText As String, Optional ByVal lUndo As Stack(Of Edit) = Nothing)
            Dim szOld As String = New Range(Me, pFrom.iChar, pFrom.iLine, pTo.iChar, pTo.iLine).Text
            If lUndo Is Nothing Then
                lUndo = m_lUndo
                m_lRedo.Clear()
            End If
            Dim oFirst As Line = m_lLines(pFrom.iLine)
            Dim oLast As Line = m_lLines(pTo.iLine)
            Dim szTail As String = oLast.m_szText.Substring(pTo.iChar)
            Dim lTailStyles As List(Of Integer) = oLast.m_lStyles.GetRange(pTo.iChar, szTail.Length)
            Dim aszParts() As String = SplitLines(szText)
            Dim lNew As New List(Of Line)
            Dim nCaret As Integer = 0
            For i As Integer = 0 To aszParts.Length - 1
                Dim szPart As String = ExpandTabs(aszParts(i), If(i = 0, pFrom.iChar, 0))
                Dim oLine As Line
                If i = 0 Then
                    oLine = New Line(oFirst.m_szText.Substring(0, pFrom.iChar) & szPart)
                    For k As Integer = 0 To pFrom.iChar - 1
                        oLine.m_lStyles(k) = oFirst.m_lStyles(k)
                    Next
                    oLine.m_szFoldStart = oFirst.m_szFoldStart
                    oLine.m_szFoldEnd = oFirst.m_szFoldEnd
                    oLine.m_bBookmark = oFirst.m_bBookmark
                Else
                    oLine = New Line(szPart)
                End If
                If i = aszParts.Length - 1 Then
                    nCaret = oLine.Count
                    oLine.m_szText &= szTail
                    oLine.m_lStyles.AddRange(lTailStyles)
                End If
                lNew.Add(oLine)
            Next
            m_lLines.RemoveRange(pFrom.iLine, pTo.iLine - pFrom.iLine + 1)
            m_lLines.InsertRange(pFrom.iLine, lNew)
            Dim pCaret As New Place(nCaret, pFrom.iLine + lNew.Count - 1)
            lUndo.Push(New Edit With {.pFrom = pFrom, .pTo = pCaret, .szText = szOld})
            m_oSelection.SetPlaces(pCaret, pCaret)
            OnTextChangedRange(pFrom.iLine, pCaret.iLine)
            DoCaretVisible()
        End Sub

        Private Sub OnTextChangedRange(ByVal nFromLine As Integer, ByVal nToLine As Integer)
            m_lLinesCache = Nothing
            Recalc()
            RaiseEvent TextChanged(Me, New TextChangedEventArgs(New Range(Me, 0, nFromLine, m_lLines(nToLine).Count, nToLine)))
        End Sub

        ' The bit of a style in each character's style mask, registering it when new; 0 for none.
        Friend Function StyleBit(ByVal oStyle As Style) As Integer
            If oStyle Is Nothing Then Return 0
            Return 1 << AddStyle(oStyle)
        End Function

        Friend Sub ChangeStyleBits(ByVal pFrom As Place, ByVal pTo As Place, ByVal nMask As Integer, ByVal bSet As Boolean)
            If nMask = 0 Then Return
            For i As Integer = pFrom.iLine To pTo.iLine
                Dim oLine As Line = m_lLines(i)
                Dim nEnd As Integer = If(i = pTo.iLine, pTo.iChar, oLine.Count)
                For k As Integer = If(i = pFrom.iLine, pFrom.iChar, 0) To nEnd - 1
                    oLine.m_lStyles(k) = If(bSet, oLine.m_lStyles(k) Or nMask, oLine.m_lStyles(k) And Not nMask)
                Next
            Next
        End Sub

        Private ReadOnly Property TextLeft As Integer
            Get
                Return m_nGutter + LeftPadding + Paddings.Left
            End Get
        End Property

        ''' <summary>
        ''' Lays the lines out in rows: with WordWrap a line longer than PreferredLineWidth (or,
        ''' when that is 0, than the width in view) is broken into several rows.
        ''' </summary>
        Private Sub Recalc()
            If m_bInit Then Return
            Dim nDigits As Integer = Math.Max(ReservedCountOfLineNumberChars, m_lLines.Count.ToString().Length)
            m_nGutter = If(ShowLineNumbers, nDigits * m_nCharWidth + 16, 0)
            Dim nWrap As Integer = Integer.MaxValue
            ' The stub picks the wrap width only by whether PreferredLineWidth is above 0. It
            ' breaks at spaces only for WordWrapPreferredWidth and cuts mid-word otherwise. In the
            ' library the mode decides both things: the ControlWidth modes wrap at the control's
            ' width, the PreferredWidth modes wrap at PreferredLineWidth, the Word modes break at
            ' word boundaries and the Char modes break anywhere.
            If WordWrap Then nWrap = If(PreferredLineWidth > 0, PreferredLineWidth, Math.Max(1, (ClientSize.Width - TextLeft) \ m_nCharWidth))
            m_lRows.Clear()
            m_anFirstRow.Clear()
            Dim nMax As Integer = 0
            For i As Integer = 0 To m_lLines.Count - 1
                ' a line folded away has no row of its own: it points at the row above
                If m_lLines(i).m_bHidden Then
                    m_anFirstRow.Add(Math.Max(0, m_lRows.Count - 1))
                    Continue For
                End If
                m_anFirstRow.Add(m_lRows.Count)
                Dim szLine As String = m_lLines(i).m_szText
                Dim nStart As Integer = 0
                Do While szLine.Length - nStart > nWrap
                    Dim nLen As Integer = nWrap
                    If WordWrapMode = WordWrapMode.WordWrapPreferredWidth Then
                        Dim nSpace As Integer = szLine.LastIndexOf(" "c, nStart + nWrap - 1, nWrap)
                        If nSpace > nStart Then nLen = nSpace - nStart + 1
                    End If
                    m_lRows.Add(New Row With {.nLine = i, .nStart = nStart, .nLen = nLen})
                    nStart += nLen
                Loop
                m_lRows.Add(New Row With {.nLine = i, .nStart = nStart, .nLen = szLine.Length - nStart})
                nMax = Math.Max(nMax, Math.Min(szLine.Length, nWrap))
            Next
            If AutoScroll <> ShowScrollBars Then AutoScroll = ShowScrollBars
            AutoScrollMinSize = New Size(TextLeft + (nMax + 1) * m_nCharWidth + Paddings.Right, Paddings.Vertical + m_lRows.Count * m_nCharHeight)
            Invalidate()
            InvalidateMaps()
        End Sub

        Friend ReadOnly Property RowCount As Integer
            Get
                Return m_lRows.Count
            End Get
        End Property

        Friend ReadOnly Property FirstVisibleRow As Integer
            Get
                Return Math.Max(0, (-AutoScrollPosition.Y - Paddings.Top) \ m_nCharHeight)
            End Get
        End Property

        Friend ReadOnly Property VisibleRows As Integer
            Get
                Return ClientSize.Height \ m_nCharHeight
            End Get
        End Property

        Friend Sub ScrollToRow(ByVal nRow As Integer)
            AutoScrollPosition = New Point(-AutoScrollPosition.X, Math.Max(0, nRow * m_nCharHeight))
            Invalidate()
            InvalidateMaps()
        End Sub

        Private Sub InvalidateMaps()
            For Each oMap As DocumentMap In m_lMaps
                oMap.Invalidate()
            Next
        End Sub

        Private Function RowOf(ByVal p As Place) As Integer
            Dim r As Integer = m_anFirstRow(p.iLine)
            Do While r + 1 < m_lRows.Count AndAlso m_lRows(r + 1).nLine = p.iLine AndAlso m_lRows(r + 1).nStart <= p.iChar
                r += 1
            Loop
            Return r
        End Function

        ''' <summary>The client point of the top left corner of the character at p.</summary>
        Friend Function PlaceToPoint(ByVal p As Place) As Point
            Dim r As Integer = RowOf(p)
            Return New Point(TextLeft + (p.iChar - m_lRows(r).nStart) * m_nCharWidth + AutoScrollPosition.X,
                             Paddings.Top + r * m_nCharHeight + AutoScrollPosition.Y)
        End Function

        Private Function PointToPlace(ByVal pt As Point) As Place
            Dim nY As Integer = pt.Y - AutoScrollPosition.Y - Paddings.Top
            Dim r As Integer = Math.Max(0, Math.Min(m_lRows.Count - 1, CInt(Math.Floor(nY / m_nCharHeight))))
            Dim oRow As Row = m_lRows(r)
            Dim nCol As Integer = CInt(Math.Round((pt.X - AutoScrollPosition.X - TextLeft) / m_nCharWidth))
            Return New Place(oRow.nStart + Math.Max(0, Math.Min(oRow.nLen, nCol)), oRow.nLine)
        End Function

        Private Sub DoPlaceVisible(ByVal p As Place)
            If m_bInit Then Return
            Dim pt As Point = PlaceToPoint(ClampPlace(p))
            Dim nX As Integer = -AutoScrollPosition.X
            Dim nY As Integer = -AutoScrollPosition.Y
            If pt.Y < 0 Then
                nY += pt.Y
            ElseIf pt.Y + m_nCharHeight > ClientSize.Height Then
                nY += pt.Y + m_nCharHeight - ClientSize.Height
            End If
            If pt.X < TextLeft Then
                nX += pt.X - TextLeft
            ElseIf pt.X + m_nCharWidth > ClientSize.Width Then
                nX += pt.X + m_nCharWidth - ClientSize.Width
            End If
            AutoScrollPosition = New Point(Math.Max(0, nX), Math.Max(0, nY))
            Invalidate()
            InvalidateMaps()
        End Sub

        ' A caret that lands in a folded block unfolds it.
        Friend Sub OnSelectionMoved()
            m_bCaretOn = True
            Dim iLine As Integer = m_oSelection.Start.iLine
            If m_lLines(iLine).m_bHidden Then
                Do While iLine > 0 AndAlso m_lLines(iLine).m_bHidden
                    iLine -= 1
                Loop
                ExpandBlock(iLine)
            End If
            Invalidate()
        End Sub

        Friend Shared Function IsWordChar(ByVal c As Char) As Boolean
            Return Char.IsLetterOrDigit(c) OrElse c = "_"c
        End Function

#End Region

#Region "Keyboard and mouse"

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Left, Keys.Right, Keys.Up, Keys.Down, Keys.Tab, Keys.Enter, Keys.Escape, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown
                    Return (keyData And Keys.Alt) = 0
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        ''' <summary>
        ''' A printable character is typed into the text, not taken as a mnemonic of the form's menus.
        ''' </summary>
        Protected Overrides Function IsInputChar(ByVal charCode As Char) As Boolean
            Return (charCode >= " "c AndAlso charCode <> ChrW(127)) OrElse MyBase.IsInputChar(charCode)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            If m_oAutocomplete IsNot Nothing AndAlso m_oAutocomplete.ProcessKey(e.KeyData) Then
                e.Handled = True
            Else
                e.Handled = HandleKey(e.KeyData)
            End If
        End Sub

        ' A hotkey runs its action; other keys move the caret or edit. Both are recorded for macros.
        Friend Function HandleKey(ByVal keyData As Keys) As Boolean
            Dim eAction As FCTBAction
            If HotkeysMapping.TryGetValue(keyData, eAction) Then
                If eAction <> FCTBAction.MacroRecord AndAlso eAction <> FCTBAction.MacroExecute Then MacrosManager.Record("k" & CInt(keyData))
                DoAction(eAction)
                Return True
            End If
            If Not ProcessKey(keyData) Then Return False
            MacrosManager.Record("k" & CInt(keyData))
            Return True
        End Function

        Private Function ProcessKey(ByVal keyData As Keys) As Boolean
            Dim bShift As Boolean = (keyData And Keys.Shift) <> 0
            Dim bCtrl As Boolean = (keyData And Keys.Control) <> 0
            Dim p As Place = m_oSelection.Start
            Select Case keyData And Keys.KeyCode
                Case Keys.Left
                    MoveCaret(StepPlace(p, -1), bShift)
                Case Keys.Right
                    MoveCaret(StepPlace(p, 1), bShift)
                Case Keys.Up, Keys.Down, Keys.PageUp, Keys.PageDown
                    Dim nRows As Integer = If((keyData And Keys.KeyCode) = Keys.Up OrElse (keyData And Keys.KeyCode) = Keys.Down, 1, Math.Max(1, VisibleRows))
                    If (keyData And Keys.KeyCode) = Keys.Up OrElse (keyData And Keys.KeyCode) = Keys.PageUp Then nRows = -nRows
                    Dim pt As Point = PlaceToPoint(p)
                    MoveCaret(PointToPlace(New Point(pt.X, pt.Y + nRows * m_nCharHeight)), bShift)
                Case Keys.Home
                    MoveCaret(If(bCtrl, Place.Empty, New Place(0, p.iLine)), bShift)
                Case Keys.End
                    MoveCaret(If(bCtrl, EndPlace, New Place(m_lLines(p.iLine).Count, p.iLine)), bShift)
                Case Keys.Insert
                    If keyData <> Keys.Insert Then Return False
                    IsReplaceMode = Not IsReplaceMode
                Case Else
                    If [ReadOnly] Then Return False
                    Select Case keyData
                        Case Keys.Back, Keys.Delete
                            If m_oSelection.IsEmpty Then
                                Dim q As Place = StepPlace(p, If(keyData = Keys.Back, -1, 1))
                                If Place.Compare(p, q) = 0 Then Return True
                                m_oSelection.SetPlaces(p, q)
                            End If
                            InsertText("")
                        Case Keys.Enter
                            Dim szLine As String = m_lLines(p.iLine).m_szText
                            Dim szIndent As String = If(AutoIndent, szLine.Substring(0, szLine.Length - szLine.TrimStart(" "c).Length), "")
                            InsertText(vbLf & szIndent)
                        Case Keys.Tab
                            ' Tab always replaces the selection with spaces up to the next tab
                            ' stop. Shift+Tab fails the Case match and falls to Case Else, so it
                            ' is not handled. In the library, Tab over a selection of several
                            ' lines indents those lines, and Shift+Tab outdents them.
                            InsertText(New String(" "c, Math.Max(1, TabLength) - p.iChar Mod Math.Max(1, TabLength)))
                        Case Else
                            Return False
                    End Select
            End Select
            Return True
        End Function

        Private Function StepPlace(ByVal p As Place, ByVal nDir As Integer) As Place
            If nDir < 0 Then
                If p.iChar > 0 Then Return New Place(p.iChar - 1, p.iLine)
                If p.iLine > 0 Then Return New Place(m_lLines(p.iLine - 1).Count, p.iLine - 1)
            Else
                If p.iChar < m_lLines(p.iLine).Count Then Return New Place(p.iChar + 1, p.iLine)
                If p.iLine < m_lLines.Count - 1 Then Return New Place(0, p.iLine + 1)
            End If
            Return p
        End Function

        Private Sub MoveCaret(ByVal p As Place, ByVal bExtend As Boolean)
            m_oSelection.SetPlaces(p, If(bExtend, m_oSelection.End, p))
            DoCaretVisible()
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse e.KeyChar < " "c OrElse e.KeyChar = ChrW(127) Then Return
            ProcessChar(e.KeyChar)
            e.Handled = True
        End Sub

        ''' <summary>
        ''' Types a character: over the next one in replace mode, with its closing partner when
        ''' AutoCompleteBrackets is set, then offers the autocomplete items.
        ''' </summary>
        Friend Sub ProcessChar(ByVal c As Char)
            If [ReadOnly] Then Return
            MacrosManager.Record("c" & AscW(c))
            Dim p As Place = m_oSelection.Start
            ' a closing character typed before the same one steps over it
            If AutoCompleteBrackets AndAlso AutoCompleteBracketsList IsNot Nothing AndAlso Array.LastIndexOf(AutoCompleteBracketsList, c) Mod 2 = 1 AndAlso
               m_oSelection.IsEmpty AndAlso p.iChar < m_lLines(p.iLine).Count AndAlso m_lLines(p.iLine).m_szText(p.iChar) = c Then
                MoveCaret(New Place(p.iChar + 1, p.iLine), False)
                Return
            End If
            If IsReplaceMode AndAlso m_oSelection.IsEmpty AndAlso p.iChar < m_lLines(p.iLine).Count Then
                m_oSelection.SetPlaces(p, New Place(p.iChar + 1, p.iLine))
            End If
            Dim nPair As Integer = If(AutoCompleteBracketsList Is Nothing, -1, Array.IndexOf(AutoCompleteBracketsList, c))
            If AutoCompleteBrackets AndAlso nPair >= 0 AndAlso nPair Mod 2 = 0 AndAlso nPair + 1 < AutoCompleteBracketsList.Length Then
                InsertText(c & AutoCompleteBracketsList(nPair + 1))
                MoveCaret(StepPlace(m_oSelection.Start, -1), False)
            Else
                InsertText(c)
            End If
            If m_oAutocomplete IsNot Nothing Then m_oAutocomplete.ShowFor()
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            If m_oAutocomplete IsNot Nothing Then m_oAutocomplete.Hide()
            ' a click on a folding marker folds or unfolds its block
            If e.Button = MouseButtons.Left AndAlso m_nGutter > 0 AndAlso e.X >= m_nGutter - 12 AndAlso e.X < m_nGutter Then
                Dim iLine As Integer = PointToPlace(e.Location).iLine
                Dim iEnd As Integer = FoldEnd(iLine)
                If m_lLines(iLine).m_bCollapsed Then
                    ExpandBlock(iLine)
                    Return
                ElseIf iEnd > iLine Then
                    CollapseBlock(iLine, iEnd)
                    Return
                End If
            End If
            If e.Button = MouseButtons.Left Then
                MoveCaret(PointToPlace(e.Location), (ModifierKeys And Keys.Shift) <> 0)
                m_bMouseSelecting = True
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If m_bMouseSelecting AndAlso e.Button = MouseButtons.Left Then MoveCaret(PointToPlace(e.Location), True)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            m_bMouseSelecting = False
            MyBase.OnMouseUp(e)
        End Sub

        ' A double click selects the word under the caret before the owner's handler sees it.
        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            Dim p As Place = m_oSelection.Start
            Dim szLine As String = m_lLines(p.iLine).m_szText
            Dim nA As Integer = p.iChar
            Dim nB As Integer = p.iChar
            Do While nA > 0 AndAlso IsWordChar(szLine(nA - 1))
                nA -= 1
            Loop
            Do While nB < szLine.Length AndAlso IsWordChar(szLine(nB))
                nB += 1
            Loop
            m_oSelection.SetPlaces(New Place(nB, p.iLine), New Place(nA, p.iLine))
            MyBase.OnDoubleClick(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            ' The stub always scrolls three rows for each 120 of wheel delta and ignores Ctrl. The
            ' library scrolls by the system's wheel-scroll-lines setting and changes the font size
            ' (zooms) when Ctrl is held.
            ScrollToRow(FirstVisibleRow - e.Delta \ 120 * 3)
        End Sub

        Protected Overrides Sub OnScroll(ByVal se As ScrollEventArgs)
            MyBase.OnScroll(se)
            Invalidate()
            InvalidateMaps()
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            m_oBlink.Enabled = CaretBlinking
            m_bCaretOn = True
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            MyBase.OnLostFocus(e)
            m_oBlink.Enabled = False
            Invalidate()
        End Sub

        Private Sub m_oBlink_Tick(sender As Object, e As EventArgs) Handles m_oBlink.Tick
            m_bCaretOn = Not m_bCaretOn
            Dim pt As Point = PlaceToPoint(m_oSelection.Start)
            Invalidate(New Rectangle(pt.X - 2, pt.Y, 4, m_nCharHeight))
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            If m_oSelection IsNot Nothing Then NeedRecalc()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            If m_oSelection IsNot Nothing Then Recalc()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_bInit = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_bInit = False
            NeedRecalc()
        End Sub

#End Region

#Region "Painting"

        Private Function FontFor(ByVal eStyle As FontStyle) As Font
            Dim oFont As Font = Nothing
            If Not m_dFonts.TryGetValue(eStyle, oFont) Then
                oFont = New Font(m_oFont, eStyle)
                m_dFonts(eStyle) = oFont
            End If
            Return oFont
        End Function

        ''' <summary>
        ''' Draws the characters of row r with their top left corner at nX, nY: first the
        ''' backgrounds of their styles, then each character in the first TextStyle it holds.
        ''' </summary>
        Friend Sub DrawRowText(ByVal g As Graphics, ByVal r As Integer, ByVal nX As Integer, ByVal nY As Integer)
            Dim oRow As Row = m_lRows(r)
            Dim oLine As Line = m_lLines(oRow.nLine)
            Dim nEnd As Integer = oRow.nStart + oRow.nLen
            Dim i As Integer = oRow.nStart
            Do While i < nEnd
                Dim nMask As Integer = oLine.m_lStyles(i)
                Dim j As Integer = i + 1
                Do While j < nEnd AndAlso oLine.m_lStyles(j) = nMask
                    j += 1
                Loop
                For s As Integer = 0 To m_lStyles.Count - 1
                    If (nMask And (1 << s)) <> 0 Then
                        m_lStyles(s).DrawBackground(g, New Rectangle(nX + (i - oRow.nStart) * m_nCharWidth, nY, (j - i) * m_nCharWidth, m_nCharHeight))
                    End If
                Next
                i = j
            Loop
            Using oFore As New SolidBrush(ForeColor)
                ' the TextStyle is looked up anew only where the style mask changes (mask 0 holds none)
                Dim nLastMask As Integer = 0
                Dim oStyle As TextStyle = Nothing
                For i = oRow.nStart To nEnd - 1
                    Dim c As Char = oLine.m_szText(i)
                    If c = " "c Then Continue For
                    If oLine.m_lStyles(i) <> nLastMask Then
                        nLastMask = oLine.m_lStyles(i)
                        oStyle = Nothing
                        For s As Integer = 0 To m_lStyles.Count - 1
                            If (nLastMask And (1 << s)) <> 0 AndAlso TypeOf m_lStyles(s) Is TextStyle Then
                                oStyle = DirectCast(m_lStyles(s), TextStyle)
                                Exit For
                            End If
                        Next
                    End If
                    Dim oBrush As Brush = If(oStyle Is Nothing OrElse oStyle.m_oForeBrush Is Nothing, oFore, oStyle.m_oForeBrush)
                    Dim oFont As Font = If(oStyle Is Nothing, m_oFont, FontFor(oStyle.m_eFontStyle))
                    g.DrawString(c, oFont, oBrush, nX + (i - oRow.nStart) * m_nCharWidth, nY + LineInterval \ 2, StringFormat.GenericTypographic)
                Next
            End Using
        End Sub

        ' The bracket pair beside the caret on its line, when LeftBracket/RightBracket are set.
        Private Function FindBrackets(ByRef nA As Integer, ByRef nB As Integer) As Boolean
            If LeftBracket = ChrW(0) Then Return False
            Dim p As Place = m_oSelection.Start
            Dim szLine As String = m_lLines(p.iLine).m_szText
            nA = -1
            If p.iChar > 0 AndAlso (szLine(p.iChar - 1) = LeftBracket OrElse szLine(p.iChar - 1) = RightBracket) Then
                nA = p.iChar - 1
            ElseIf p.iChar < szLine.Length AndAlso (szLine(p.iChar) = LeftBracket OrElse szLine(p.iChar) = RightBracket) Then
                nA = p.iChar
            End If
            If nA < 0 Then Return False
            Dim nDir As Integer = If(szLine(nA) = LeftBracket, 1, -1)
            Dim nDepth As Integer = 0
            nB = nA
            ' The partner is searched for only on the caret's line, and both brackets are framed
            ' in CaretColor. The library searches across lines, up to a set number of characters
            ' each way, and paints both brackets with its BracketsStyle.
            Do While nB >= 0 AndAlso nB < szLine.Length
                If szLine(nB) = LeftBracket Then nDepth += nDir
                If szLine(nB) = RightBracket Then nDepth -= nDir
                If nDepth = 0 Then Return True
                nB += nDir
            Loop
            Return False
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If m_bInit OrElse m_lRows.Count = 0 Then Return
            Dim g As Graphics = e.Graphics
            Dim nWidth As Integer = ClientSize.Width
            Dim nX0 As Integer = TextLeft + AutoScrollPosition.X
            Dim pCaret As Place = m_oSelection.Start
            Dim pFrom As Place = m_oSelection.FromPlace
            Dim pTo As Place = m_oSelection.ToPlace
            If BackBrush IsNot Nothing Then g.FillRectangle(BackBrush, ClientRectangle)
            Using oGutter As New SolidBrush(IndentBackColor), oNumber As New SolidBrush(LineNumberColor),
                  oCurrent As New SolidBrush(CurrentLineColor), oSel As New SolidBrush(SelectionColor),
                  oBookmark As New SolidBrush(BookmarkColor), oFmt As New StringFormat With {.Alignment = StringAlignment.Far}
                If m_nGutter > 0 Then g.FillRectangle(oGutter, 0, 0, m_nGutter, ClientSize.Height)
                Dim nLast As Integer = Math.Min(m_lRows.Count - 1, FirstVisibleRow + VisibleRows + 1)
                For r As Integer = FirstVisibleRow To nLast
                    Dim oRow As Row = m_lRows(r)
                    Dim oLine As Line = m_lLines(oRow.nLine)
                    Dim nY As Integer = Paddings.Top + r * m_nCharHeight + AutoScrollPosition.Y
                    If oRow.nLine = pCaret.iLine AndAlso CurrentLineColor.A > 0 Then g.FillRectangle(oCurrent, m_nGutter, nY, nWidth, m_nCharHeight)
                    DrawRowText(g, r, nX0, nY)
                    ' the selected part of the row, with one cell for a selected line break
                    If Place.Compare(pFrom, pTo) <> 0 AndAlso oRow.nLine >= pFrom.iLine AndAlso oRow.nLine <= pTo.iLine Then
                        Dim nS As Integer = If(oRow.nLine = pFrom.iLine, Math.Max(pFrom.iChar, oRow.nStart), oRow.nStart)
                        Dim nE As Integer = If(oRow.nLine = pTo.iLine, Math.Min(pTo.iChar, oRow.nStart + oRow.nLen), oRow.nStart + oRow.nLen + 1)
                        If nE > nS Then g.FillRectangle(oSel, nX0 + (nS - oRow.nStart) * m_nCharWidth, nY, (nE - nS) * m_nCharWidth, m_nCharHeight)
                    End If
                    If oRow.nStart = 0 Then
                        If oLine.m_bBookmark Then g.FillRectangle(oBookmark, 0, nY, If(m_nGutter > 0, m_nGutter - 12, LeftPadding), m_nCharHeight)
                        If ShowLineNumbers Then g.DrawString((oRow.nLine + 1).ToString(), m_oFont, oNumber, New RectangleF(0, nY + LineInterval \ 2, m_nGutter - 12, m_nCharHeight), oFmt)
                        If m_nGutter > 0 AndAlso oLine.m_szFoldStart IsNot Nothing Then
                            Dim rcBox As New Rectangle(m_nGutter - 11, nY + (m_nCharHeight - 8) \ 2, 8, 8)
                            Using oBack As New SolidBrush(m_oServiceColors.m_cMarkerBack), oBorder As New Pen(m_oServiceColors.m_cMarkerBorder), oFore As New Pen(m_oServiceColors.m_cMarkerFore)
                                g.FillRectangle(oBack, rcBox)
                                g.DrawRectangle(oBorder, rcBox)
                                g.DrawLine(oFore, rcBox.Left + 2, rcBox.Top + 4, rcBox.Right - 2, rcBox.Top + 4)
                                If oLine.m_bCollapsed Then g.DrawLine(oFore, rcBox.Left + 4, rcBox.Top + 2, rcBox.Left + 4, rcBox.Bottom - 2)
                            End Using
                        End If
                    End If
                    ' the owner draws on a line once its last row in view is drawn
                    If r = nLast OrElse m_lRows(r + 1).nLine <> oRow.nLine Then
                        Dim nTop As Integer = Paddings.Top + m_anFirstRow(oRow.nLine) * m_nCharHeight + AutoScrollPosition.Y
                        RaiseEvent PaintLine(Me, New PaintLineEventArgs(oRow.nLine, New Rectangle(m_nGutter, nTop, nWidth - m_nGutter, nY + m_nCharHeight - nTop), g, e.ClipRectangle))
                    End If
                Next
            End Using
            If PreferredLineWidth > 0 Then
                Using oPen As New Pen(LineNumberColor)
                    g.DrawLine(oPen, nX0 + PreferredLineWidth * m_nCharWidth, 0, nX0 + PreferredLineWidth * m_nCharWidth, ClientSize.Height)
                End Using
            End If
            Dim nA As Integer, nB As Integer
            If FindBrackets(nA, nB) Then
                Using oPen As New Pen(CaretColor)
                    For Each nChar As Integer In {nA, nB}
                        Dim pt As Point = PlaceToPoint(New Place(nChar, pCaret.iLine))
                        g.DrawRectangle(oPen, pt.X, pt.Y, m_nCharWidth, m_nCharHeight - 1)
                    Next
                End Using
            End If
            If Focused AndAlso m_bCaretOn Then
                Dim pt As Point = PlaceToPoint(pCaret)
                Using oPen As New Pen(CaretColor, 2)
                    g.DrawLine(oPen, pt.X, pt.Y, pt.X, pt.Y + m_nCharHeight)
                End Using
            End If
            If Not Enabled Then
                Using oDisabled As New SolidBrush(DisabledColor)
                    g.FillRectangle(oDisabled, ClientRectangle)
                End Using
            End If
        End Sub

#End Region

    End Class

End Namespace
