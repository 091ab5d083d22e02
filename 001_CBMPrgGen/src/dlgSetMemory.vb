''' <summary>
''' Collects a start address and one or more byte values for setting memory. OK parses the address
''' (0-65535) and the space-separated values (0-255), each in decimal or as hexadecimal after a
''' leading $. The dialog closes with OK only when all of them pass, and the caller then reads
''' StartAddress and Values. m_nStartAddr is set by the caller before showing, and -1 gives a bare
''' "$" prompt on load.
''' </summary>
Public Class dlgSetMemory
    ''' <summary>
    ''' Read on load to prefill the address box, and overwritten with the parsed address on a
    ''' successful OK.
    ''' </summary>
    Public m_nStartAddr As Integer
    Private m_cValues As Collection

    Public ReadOnly Property StartAddress() As Integer
        Get
            StartAddress = m_nStartAddr
        End Get
    End Property

    Public ReadOnly Property Values() As Collection
        Get
            Values = m_cValues
        End Get
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim bOK As Boolean = True
        Dim nStartAddress As Integer = 0
        Dim nValue As Integer = 0
        Dim nIndex As Integer = 0
        Dim sAddr As String = ""
        Dim szCollectionValues() As String
        Dim szScanValues As String

        sAddr = Trim(txtStartAddr.Text)
        Try
            ' No address
            If sAddr = "" Then
                MessageBox.Show("Enter a valid start address (0-65535)", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                bOK = False
                Exit Try
            End If

            ' Decode Start Address for continuous blank block
            If sAddr(0) = "$" Then
                ' Drops the $ and parses the rest as base 16, so "$C000" becomes 49152; without a
                ' $ the text is read as base 10.
                sAddr = Microsoft.VisualBasic.Right(sAddr, sAddr.Length - 1)
                nStartAddress = Convert.ToInt32(sAddr, 16)
            Else
                nStartAddress = Convert.ToInt32(sAddr, 10)
            End If

            ' Address validation
            If nStartAddress < 0 Or nStartAddress > 65535 Then
                MessageBox.Show("Enter a valid start address (0-65535)", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                bOK = False
                Exit Try
            End If

            ' No value
            If Trim(txtValue.Text) = "" Then
                MessageBox.Show("Enter a valid 'Set' value (0-255)", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                bOK = False
                Exit Try
            End If

            ' Values are split on single spaces, so "$FF 10" yields 255 and 10; two spaces in a
            ' row give an empty item whose first-character lookup throws IndexOutOfRangeException,
            ' handled below.
            szCollectionValues = Split(Trim(txtValue.Text), " ")
            ' The collection is rebuilt on every OK attempt, even one that later fails, so Values
            ' can hold a partial list after a rejected entry.
            m_cValues = New Collection
            For Each szScanValues In szCollectionValues
                If szScanValues(0) = "$" Then
                    szScanValues = Microsoft.VisualBasic.Right(szScanValues, szScanValues.Length - 1)
                    nValue = Convert.ToInt32(szScanValues, 16)
                Else
                    nValue = Convert.ToInt32(szScanValues, 10)
                End If
                If nValue < 0 Or nValue > 255 Then
                    MessageBox.Show("Invalid 'Set' value (" & nValue.ToString & ")", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    bOK = False
                    Exit Try
                End If
                m_cValues.Add(nValue)
            Next
        Catch exCast As System.InvalidCastException
            bOK = False
        Catch exIndex As System.IndexOutOfRangeException
            bOK = False
        Catch exRange As System.ArgumentOutOfRangeException
            bOK = False
        Catch exFormat As System.FormatException
            bOK = False
        Catch exOverflow As System.OverflowException
            bOK = False
        End Try

        If bOK Then
            m_nStartAddr = nStartAddress
            DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            ' Also shown after each of the specific messages above, since each of them clears bOK
            ' as well.
            MessageBox.Show("Enter valid address/value(s).", My.Settings.cfgAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If


    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgSetMemory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If m_nStartAddr = -1 Then
            txtStartAddr.Text = "$"
        Else
            ' X4 pads to four hex digits, so 4096 appears as "$1000", matching the $ form that OK
            ' parses.
            txtStartAddr.Text = "$" & m_nStartAddr.ToString("X4")
        End If
    End Sub
End Class
