' Searches the 64K address space held by frmMain.m_oMemory for a byte pattern, entered either as
' quoted text or as a list of decimal or $-prefixed hex values. The Find handler first checks that
' the start address is within 0 to 65535. It then builds a byte array with one of two parsers,
' asks FindBytes for a match and scrolls frmMain.m_frmMemory to show it. The caller sets
' m_nStartAddress before the dialog loads. When the use-result box is checked, the start field
' moves past each hit, so repeated clicks find successive matches.
Option Explicit On
Imports System.Windows.Forms

Public Class dlgFindMemory
    ''' <summary>
    ''' A value of -1 means there is no prior address, and the start field then shows only the "$"
    ''' prefix.
    ''' </summary>
    Public m_nStartAddress As Integer

    Private Sub dlgFindMemory_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If m_nStartAddress = -1 Then
            txtStartAddr.Text = "$"
        Else
            ' The address is shown as four hex digits, so 49152 appears as $C000.
            txtStartAddr.Text = "$" & m_nStartAddress.ToString("X4")
        End If
    End Sub

    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        Dim szConvert As String = Trim(txtStartAddr.Text)
        Dim nAddress As Integer = 0
        If Trim(txtFind.Text) = "" Then
            MessageBox.Show("Enter a string or byte sequence to find.", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If szConvert = "" Then
            MessageBox.Show("Enter a valid start address (0-65535)", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            ' A leading "$" selects hex parsing, so "$C000" gives 49152, while "49152" is read as
            ' decimal. Non-numeric text throws and is reported by the Catch.
            If szConvert(0) = "$" Then
                szConvert = Microsoft.VisualBasic.Right(szConvert, szConvert.Length - 1)
                nAddress = Convert.ToInt32(szConvert, 16)
            Else
                nAddress = Convert.ToInt32(szConvert, 10)
            End If
        Catch ex As Exception
            MessageBox.Show("Enter a valid start address (0-65535)", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try

        If (nAddress < 0) Or (nAddress > 65535) Then
            MessageBox.Show("Enter a valid start address (0-65535)", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim byBytesToFind(1) As Byte
        Dim bOK As Boolean = True
        ' Input that starts with a double quote is treated as text, and anything else as a list of
        ' numbers.
        If txtFind.Text.StartsWith(ControlChars.Quote) Then
            bOK = GetByteSequenceFromString(txtFind.Text, byBytesToFind)
        Else
            bOK = GetByteSequence(txtFind.Text, byBytesToFind)
        End If

        If bOK Then
            ' A result of -1 means no match was found from nAddress onward, and nothing is
            ' scrolled or updated.
            nAddress = frmMain.m_oMemory.FindBytes(nAddress, byBytesToFind)
            If nAddress > -1 Then
                If frmMain.m_frmMemory IsNot Nothing Then
                    frmMain.m_frmMemory.ScrollToView(nAddress, byBytesToFind.Count)

                    If chkUseResult.Checked Then
                        ' The start moves just past the match so the next Find continues after it.
                        ' For example, a 3-byte hit at $1000 sets the field to $1003.
                        nAddress += byBytesToFind.Count
                        If txtStartAddr.Text.StartsWith("$") Then
                            txtStartAddr.Text = "$" & nAddress.ToString("X2")
                        Else
                            txtStartAddr.Text = nAddress.ToString
                        End If
                    End If
                End If

            End If
        End If

    End Sub

    Private Function GetByteSequence(szToFind As String, ByRef byBytesToFind() As Byte) As Boolean
        Try
            Dim oBytes As New Collection
            Dim bOK As Boolean = True
            Dim nVal As Integer
            Dim szVals() As String
            ' If the input has any comma, only commas separate values; otherwise single spaces do.
            ' An empty item, such as one from two adjacent spaces, throws on szVal(0) and is
            ' reported by the Catch.
            If szToFind.Contains(",") Then
                szVals = Split(Trim(szToFind), ",")
            Else
                szVals = Split(Trim(szToFind), " ")
            End If

            For Each szVal As String In szVals
                If szVal(0) = "$" Then
                    szVal = Microsoft.VisualBasic.Right(szVal, szVal.Length - 1)
                    nVal = Convert.ToInt32(szVal, 16)
                Else
                    nVal = Convert.ToInt32(szVal, 10)
                End If

                ' Each value must fit in a byte. The first out-of-range value stops parsing and
                ' leaves the caller's array unchanged.
                If (nVal < 0) Or (nVal > 255) Then
                    MessageBox.Show("Invalid search value (" & nVal.ToString & ")", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    bOK = False
                    Exit For
                End If

                'add to collection
                oBytes.Add(nVal)
            Next

            If bOK Then
                ' The array is resized only when every value passed, and its length equals the
                ' number of values parsed.
                ReDim byBytesToFind(oBytes.Count - 1)
                Dim nBytes As Integer = 0
                For Each byValue As Byte In oBytes
                    byBytesToFind(nBytes) = byValue
                    nBytes += 1
                Next
            End If

            GetByteSequence = bOK

        Catch ex As Exception
            MessageBox.Show("Invalid search value (" & ex.Message & ")", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            GetByteSequence = False
        End Try

    End Function

    Private Function GetByteSequenceFromString(szToFind As String, ByRef byBytesToFind() As Byte) As Boolean
        Try
            Dim szData As String = Trim(szToFind)
            ' Every quote character is removed, including any inside the text. Each remaining
            ' character then maps to one byte through GetByteFromPETASCII.
            szData = szData.Replace(ControlChars.Quote, "")
            ReDim byBytesToFind(szData.Length - 1)
            For nIdx As Integer = 0 To szData.Length - 1
                byBytesToFind(nIdx) = GetByteFromPETASCII(szData(nIdx))
            Next
            ' If a conversion throws, the empty Catch leaves the result unset, so the function
            ' returns its default False.
            GetByteSequenceFromString = True
        Catch ex As Exception

        End Try
    End Function

End Class
