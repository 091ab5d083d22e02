' Keeps a sorted list of label names from the current source up to date. The timer starts on load
' and stops on closing, and on every tick it rescans the source lines and replaces the list box
' text. A label is the first word of a line that starts in column zero, once comments are removed,
' and lines holding "=" are ignored. Double-clicking a selected name finds the first line that
' begins with it as a whole word and selects that name in the source's editor.
Imports System.Text

Public Class frmLabels

    Private Sub frmLabels_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Timer1.Stop()
    End Sub

    Private Sub frmLabels_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        ScanForLabels()
    End Sub

    Public Sub ScanForLabels()

        Dim prglines() As String = GetActiveText(frmMain.m_project.CurrentSource)

        Dim szLabel As String = ""

        Dim szAllLabels As New StringBuilder("")
        Dim listOfLabels As List(Of String) = New List(Of String)
        Dim iIndex As Integer
        For Each strLine In prglines

            ' get rid of any comments:
            iIndex = InStr(strLine, ";")
            If iIndex <> 0 Then
                strLine = Microsoft.VisualBasic.Left(strLine, iIndex - 1)
            End If

            If strLine <> "" And Not strLine.StartsWith("!", True, Nothing) And Not strLine.StartsWith("#", True, Nothing) Then

                strLine = strLine.Replace(vbTab, " ")

                ' Tabs are spaces by now, so indented lines and "*" lines are skipped and only
                ' column-zero text can be a label.
                If strLine(0) = " " = False And strLine(0) = "*" = False Then

                    iIndex = InStr(strLine, "=")
                    ' Any line containing "=" is left out.
                    If iIndex = 0 Then

                        iIndex = InStr(strLine, " ")
                        If iIndex > 0 Then
                            ' The label is the text before the first space: "loop lda" gives InStr
                            ' 5, Left gives "loop ", and Trim gives "loop".
                            szLabel = Trim(Microsoft.VisualBasic.Left(strLine, iIndex))
                        Else
                            szLabel = Trim(strLine)
                        End If

                        If szLabel <> "" Then

                            listOfLabels.Add(szLabel)
                        End If
                    End If
                End If
            End If
        Next

        ' Duplicate labels stay in the list.
        listOfLabels.Sort()

        For Each s As String In listOfLabels

            szAllLabels.AppendLine(s)
        Next

        txtLabels.Text = szAllLabels.ToString

    End Sub

    Private Sub txtLabels_DoubleClick(sender As Object, e As EventArgs) Handles txtLabels.DoubleClick


        Dim strLabel As String = txtLabels.SelectedText
        Dim frm As frmProgram = frmMain.m_project.CurrentSource
        Dim prglines() As String = GetActiveText(frm)

        Dim iLine As Integer = 1
        For Each strLine In prglines

            ' RTrim lets a label with trailing blanks match, and the whole-word test keeps "loop"
            ' from matching "loop2". An empty selection never matches.
            If CustomStartsWith(RTrim(strLine), strLabel) Then

                Dim StartPoint As FastColoredTextBoxNS.Place

                ' iLine counts from 1, while Place lines count from 0.
                StartPoint.iLine = iLine - 1
                StartPoint.iChar = 0

                frm.FastColoredTextBox1.Selection.Start = StartPoint
                frm.FastColoredTextBox1.SelectionLength = strLabel.Length
                frm.FastColoredTextBox1.DoCaretVisible()
                frm.FastColoredTextBox1.Refresh()

                Exit For
            End If

            iLine += 1
        Next

    End Sub

    ''' <summary>
    ''' True when the line begins with the label as a whole word: the label ends the line or a
    ''' space, tab, colon or "=" follows it.
    ''' </summary>
    Private Function CustomStartsWith(ByVal szLine As String, ByVal szLabel As String) As Boolean
        If szLabel = "" OrElse Not szLine.StartsWith(szLabel) Then Return False
        Return szLine.Length = szLabel.Length OrElse (" " & vbTab & ":=").IndexOf(szLine(szLabel.Length)) >= 0
    End Function
End Class
