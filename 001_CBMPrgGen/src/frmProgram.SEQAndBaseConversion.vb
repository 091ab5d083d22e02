' Handles the SEQ context-menu actions for the program editor: paste, copy enabling, label
' creation, line-number removal, switching a SEQ listing between decimal and hex formatting, and
' rewriting a selected number in another base. Most handlers act on the project's current source
' window rather than on this instance. ScanForConsts rebuilds, from lines starting with "!-const",
' a list of name/value pairs and a pipe-joined string of the names.
Imports FastColoredTextBoxNS

Partial Public Class frmProgram
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    Private Sub SEQPasteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SEQPasteToolStripMenuItem.Click
        EditPaste()
    End Sub
    ''' <summary>
    ''' Clicking the item that is already checked does nothing, so after any successful switch
    ''' exactly one of the two SEQ format items is checked.
    ''' </summary>
    Private Sub SEQDecimalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SEQDecimalToolStripMenuItem.Click
        If SEQDecimalToolStripMenuItem.Checked = False Then
            Dim frmScript As frmProgram = frmMain.m_project.CurrentSource

            ' Brackets are validated before reformatting, so malformed text is never rewritten.
            ' The check marks move only after this check passes.
            Dim err As String = ValidSEQFileBrackets(frmScript.FastColoredTextBox1.Text)
            If err <> "" Then
                frmMain.m_Logger.LogOutput("SEQ File Error: " & err, True)
                Return
            End If
            SEQHexToolStripMenuItem.Checked = False
            SEQDecimalToolStripMenuItem.Checked = True

            ' The decimal item was just checked, so FormatSEQFile receives True here.
            frmScript.FastColoredTextBox1.Text = FormatSEQFile(frmScript.FastColoredTextBox1.Text, SEQDecimalToolStripMenuItem.Checked)
        End If

    End Sub

    Private Sub SEQHexToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SEQHexToolStripMenuItem.Click
        If SEQHexToolStripMenuItem.Checked = False Then
            Dim frmScript As frmProgram = frmMain.m_project.CurrentSource

            Dim err As String = ValidSEQFileBrackets(frmScript.FastColoredTextBox1.Text)
            If err <> "" Then
                frmMain.m_Logger.LogOutput("SEQ File Error: " & err, True)
                Return
            End If
            SEQHexToolStripMenuItem.Checked = True
            SEQDecimalToolStripMenuItem.Checked = False

            ' The decimal item was just unchecked, so FormatSEQFile receives False and the text is
            ' formatted for hex.
            frmScript.FastColoredTextBox1.Text = FormatSEQFile(frmScript.FastColoredTextBox1.Text, SEQDecimalToolStripMenuItem.Checked)
        End If
    End Sub

    Private Sub CMSSEQFile_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles CMSSEQFile.Opening
        Dim frmScript As frmProgram = frmMain.m_project.CurrentSource

        ' The copy item and ToolStripMenuItem8 are enabled only while some text is selected.
        If frmScript.FastColoredTextBox1.SelectionLength > 0 Then
            ToolStripMenuItem8.Enabled = True
            SEQCopyToolStripMenuItem.Enabled = True
        Else
            ToolStripMenuItem8.Enabled = False
            SEQCopyToolStripMenuItem.Enabled = False
        End If

    End Sub

    Private Sub CreateLabelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateLabelToolStripMenuItem.Click
        EditCreateLabel()
    End Sub

    Private Sub RemoveLineNumbersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveLineNumbersToolStripMenuItem.Click
        EditRemoveLineNumbers()
    End Sub

    Private Sub ToDecimalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToDecimalToolStripMenuItem.Click
        ConvertToBase(ConversionMode.BaseDecimal)
    End Sub

    Private Sub ToHexToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToHexToolStripMenuItem.Click
        ConvertToBase(ConversionMode.BaseHex)
    End Sub

    Private Sub ToOctalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToOctalToolStripMenuItem.Click
        ConvertToBase(ConversionMode.BaseOctal)
    End Sub

    Private Sub ToBinaryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToBinaryToolStripMenuItem.Click
        ConvertToBase(ConversionMode.BaseBinary)
    End Sub

    Private Sub ConvertToBase(conversion As ConversionMode)
        Dim frmScript As frmProgram = frmMain.m_project.CurrentSource

        Dim szNumber As String = "0"
        Dim szContents As String = frmScript.FastColoredTextBox1.SelectedText
        Dim nValue As Integer = 0

        Try
            ' An empty selection makes Chars(0) throw, which the Catch handles. Replace strips
            ' every occurrence of the prefix, not only the leading one.
            Select Case szContents.Chars(0)
                Case "$"
                    szNumber = szContents.Replace("$", "")
                    nValue = Convert.ToInt32(szNumber, 16)
                Case "@"
                    szNumber = szContents.Replace("@", "")
                    nValue = Convert.ToInt32(szNumber, 8)
                Case "%"
                    szNumber = szContents.Replace("%", "")
                    nValue = Convert.ToInt32(szNumber, 2)
                Case Else
                    szNumber = szContents
                    nValue = Convert.ToInt32(szNumber, 10)
            End Select

            Dim szDecimal As String = nValue.ToString

            Select Case conversion
                Case ConversionMode.BaseHex
                    ' Negative values come out in two's complement, so "-1" converted to hex gives
                    ' "$ffffffff".
                    szNumber = Convert.ToString(nValue, 16)
                    szNumber = "$" & szNumber.PadLeft(2, "0")
                Case ConversionMode.BaseBinary
                    szNumber = Convert.ToString(nValue, 2)
                    szNumber = "%" & szNumber.PadLeft(8, "0")
                Case ConversionMode.BaseOctal
                    szNumber = Convert.ToString(nValue, 8)
                    szNumber = "@" & szNumber.PadLeft(3, "0")
                Case ConversionMode.BaseDecimal
                    szNumber = szDecimal
            End Select

            frmScript.FastColoredTextBox1.SelectedText = szNumber
        Catch ex As Exception
            ' Any parse failure, such as invalid digits or a value outside Int32, writes the
            ' original text back, so the selection is left as it was.
            frmScript.FastColoredTextBox1.SelectedText = szContents
        End Try

    End Sub
    ''' <summary>
    ''' Pairs a constant's name with its value, both kept as raw text.
    ''' </summary>
    Private Structure Constant
        Public szConst As String
        Public szValue As String

        Public Sub New(szConst As String, szValue As String)
            Me.szConst = szConst
            Me.szValue = szValue
        End Sub
    End Structure

    ''' <summary>
    ''' Rebuilds both the list and the name string from scratch on each call. The prefix match
    ''' ignores case.
    ''' </summary>
    Private Sub ScanForConsts()
        m_lConsts.Clear()
        m_szConstsReg = ""

        For Each ln In FastColoredTextBox1.Lines
            If ln.ToLower.StartsWith("!-const") Then
                ' The prefix, in any case, is cut off. The rest is then split on single spaces
                ' after runs of whitespace are collapsed.
                Dim szToken() As String = Trim(MiscFunctions.ReplaceMultipleWhiteSpaces(ln.Substring(7))).Split(" ")

                ' Only lines with exactly a name and a value are kept: "!-CONST  MAX   10" yields
                ' MAX and 10, while lines with fewer or more tokens are skipped without notice.
                If szToken.Count = 2 Then
                    m_lConsts.Add(New Constant(szToken(0), szToken(1)))
                End If

            End If
        Next

        ' Names are joined with a trailing pipe, such as "A|B|". With no constants the string
        ' stays empty, and repeated names appear more than once.
        For Each cConst In m_lConsts
            m_szConstsReg &= cConst.szConst & "|"
        Next
    End Sub

    ''' <summary>
    ''' Adds nothing beyond the base constructor, so a snippet is shown and inserted with the same
    ''' text.
    ''' </summary>
    Private Class DeclarationSnippet
        Inherits AutocompleteItem

        Public Sub New(snippet As String)
            MyBase.New(snippet)
        End Sub
    End Class

End Class
