''' <summary>
''' A debugger memory window: 16 lines of 16 bytes from the emulator's memory, in hex and as
''' text, from the address typed at the top or scrolled to.
''' </summary>
Public Class frmDBGMemory
    Inherits System.Windows.Forms.Form

    Private Const BYTES_PER_LINE As Integer = 16
    Private Const LINES_SHOWN As Integer = 16

    Private WithEvents txtAddress As New TextBox
    Private txtMemory As New TextBox
    Private WithEvents vsbMemory As New VScrollBar

    Private m_oParent As frmDebugger
    Private m_nStartAddress As Integer

    ''' <summary>
    ''' A window from nStartAddress, or placed and started as szViewInfo says ("x,y,width,height,
    ''' start", from GetViewInfo).
    ''' </summary>
    Public Sub New(objParent As frmDebugger, ByVal nStartAddress As Integer, ByVal szViewInfo As String)
        m_oParent = objParent
        FormBorderStyle = FormBorderStyle.SizableToolWindow
        ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        ClientSize = New Size(560, 260)
        Location = New Point(objParent.Location.X + 40, objParent.Location.Y + 40)

        txtAddress.Dock = DockStyle.Top
        txtMemory.Multiline = True
        txtMemory.ReadOnly = True
        txtMemory.WordWrap = False
        txtMemory.Font = If(My.Settings.cfgMemFontName, New Font("Courier New", 9.0!))
        txtMemory.Dock = DockStyle.Fill
        vsbMemory.Dock = DockStyle.Right
        vsbMemory.Maximum = (65536 \ BYTES_PER_LINE) - 1
        vsbMemory.LargeChange = LINES_SHOWN
        Controls.Add(txtMemory)
        Controls.Add(vsbMemory)
        Controls.Add(txtAddress)

        Dim aszInfo() As String = szViewInfo.Split(","c)
        If aszInfo.Length = 5 Then
            Location = New Point(CInt(aszInfo(0)), CInt(aszInfo(1)))
            Size = New Size(CInt(aszInfo(2)), CInt(aszInfo(3)))
            nStartAddress = CInt(aszInfo(4))
        End If
        ShowFrom(nStartAddress)
    End Sub

    ''' <summary>
    ''' Where the window is and what it shows, for opening it again next time.
    ''' </summary>
    Public Function GetViewInfo() As String
        Return String.Join(",", Location.X, Location.Y, Size.Width, Size.Height, m_nStartAddress)
    End Function

    Public Sub ShowFrom(ByVal nAddress As Integer)
        m_nStartAddress = nAddress - (nAddress Mod BYTES_PER_LINE)
        vsbMemory.Value = Math.Min(vsbMemory.Maximum, (m_nStartAddress And &HFFFF) \ BYTES_PER_LINE)
        RefreshView()
    End Sub

    Public Sub RefreshView()
        Dim abyMemory() As Byte = m_oParent.oEMU.GetMemBuffer()
        Dim sbView As New System.Text.StringBuilder
        For nLine As Integer = 0 To LINES_SHOWN - 1
            Dim nAddress As Integer = m_nStartAddress + nLine * BYTES_PER_LINE
            If nAddress + BYTES_PER_LINE > abyMemory.Length Then Exit For
            sbView.AppendLine(MiscFunctions.FormatMemoryLine(abyMemory, nAddress, BYTES_PER_LINE))
        Next
        txtMemory.Text = sbView.ToString
        txtAddress.Text = "$" & m_nStartAddress.ToString("X4")
    End Sub

    Private Sub vsbMemory_Scroll(sender As Object, e As ScrollEventArgs) Handles vsbMemory.Scroll
        m_nStartAddress = (m_nStartAddress And &HFF0000) + e.NewValue * BYTES_PER_LINE
        RefreshView()
    End Sub

    ''' <summary>
    ''' Enter moves the window to the address typed ($ for hex).
    ''' </summary>
    Private Sub txtAddress_KeyDown(sender As Object, e As KeyEventArgs) Handles txtAddress.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        Try
            ShowFrom(MiscFunctions.ParseAddress(txtAddress.Text))
        Catch ex As Exception
            RefreshView()
        End Try
        e.SuppressKeyPress = True
    End Sub

End Class
