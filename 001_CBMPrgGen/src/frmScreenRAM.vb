''' <summary>
''' A debugger video window: the target's screen memory shown as characters, one text line for
''' each screen row (40 x 25, or 22 x 23 on the VIC 20). The address at the top can be changed.
''' </summary>
Public Class frmScreenRAM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter in this box sets the start address; RefreshView then rewrites the box in "$XXXX" form.
    ''' </summary>
    Private WithEvents txtAddress As New TextBox
    Private txtScreen As New TextBox

    Private m_oParent As frmDebugger
    ''' <summary>
    ''' First byte of the shown screen; RefreshView wraps each cell's address past $FFFF back to
    ''' $0000.
    ''' </summary>
    Private m_nAddress As Integer
    Private m_nColumns As Integer = 40
    Private m_nRows As Integer = 25

    Public Sub New(objParent As frmDebugger, ByVal szViewInfo As String)
        m_oParent = objParent
        FormBorderStyle = FormBorderStyle.SizableToolWindow
        ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        Location = New Point(objParent.Location.X + 60, objParent.Location.Y + 60)

        ' Starts at the generator's screen address; a saved view below replaces it.
        m_nAddress = cGenerator.GetScreenAddress()
        Select Case frmMain.m_project.TargetMachineType
            Case Constants.targetMachine.VIC20, Constants.targetMachine.VIC20_3K, Constants.targetMachine.VIC20_8K
                m_nColumns = 22
                m_nRows = 23
        End Select

        txtAddress.Dock = DockStyle.Top
        txtScreen.Multiline = True
        txtScreen.ReadOnly = True
        txtScreen.WordWrap = False
        txtScreen.Font = New Font("Courier New", 10.0!)
        txtScreen.Dock = DockStyle.Fill
        ' txtScreen is added before txtAddress so the top-docked address box is laid out first and
        ' the Fill box takes the space left under it.
        Controls.Add(txtScreen)
        Controls.Add(txtAddress)
        ' About 9 x 16 pixels a character plus margins: 40 x 25 gives 384 x 430, and the VIC 20's
        ' 22 x 23 gives 222 x 398.
        ClientSize = New Size(m_nColumns * 9 + 24, m_nRows * 16 + 30)

        ' Five fields from GetViewInfo (x, y, width, height, address); any other count keeps the
        ' defaults, and a saved size replaces the computed one.
        Dim aszInfo() As String = szViewInfo.Split(","c)
        If aszInfo.Length = 5 Then
            Location = New Point(CInt(aszInfo(0)), CInt(aszInfo(1)))
            Size = New Size(CInt(aszInfo(2)), CInt(aszInfo(3)))
            m_nAddress = CInt(aszInfo(4))
        End If
        RefreshView()
    End Sub

    Public Function GetViewInfo() As String
        Return String.Join(",", Location.X, Location.Y, Size.Width, Size.Height, m_nAddress)
    End Function

    ''' <summary>
    ''' A screen code as the nearest text character: letters, digits and punctuation as they
    ''' look; graphics characters as a dot. Reversed characters (128 up) show as their normal form.
    ''' </summary>
    Private Function ScreenCodeChar(ByVal byCode As Byte) As Char
        ' Bit 7 only marks a reversed character, so $81 and $01 both show as "A".
        Dim nCode As Integer = byCode And &H7F
        Select Case nCode
            Case 0
                Return "@"c
            ' Letters and symbols sit 64 below ASCII: 1 is "A", 26 is "Z".
            Case 1 To 31
                Return ChrW(nCode + 64)
            Case 32 To 63
                Return ChrW(nCode)
            Case Else
                Return "."c
        End Select
    End Function

    Public Sub RefreshView()
        Dim abyMemory() As Byte = m_oParent.oEMU.GetMemBuffer()
        Dim sbScreen As New System.Text.StringBuilder
        For nRow As Integer = 0 To m_nRows - 1
            For nColumn As Integer = 0 To m_nColumns - 1
                ' Row-major: on a 40-column screen row 1 starts 40 bytes in; with the start at
                ' $FFF0, row 0 column 20 reads $0004.
                Dim nAddress As Integer = (m_nAddress + nRow * m_nColumns + nColumn) And &HFFFF
                sbScreen.Append(ScreenCodeChar(abyMemory(nAddress)))
            Next
            sbScreen.AppendLine()
        Next
        txtScreen.Text = sbScreen.ToString
        txtAddress.Text = "$" & m_nAddress.ToString("X4")
        Text = "Screen RAM $" & m_nAddress.ToString("X4")
    End Sub

    Private Sub txtAddress_KeyDown(sender As Object, e As KeyEventArgs) Handles txtAddress.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        Try
            ' Text ParseAddress rejects leaves the old address, which RefreshView puts back in the
            ' box.
            m_nAddress = ParseAddress(txtAddress.Text) And &HFFFF
        Catch ex As Exception
        End Try
        RefreshView()
        ' Keeps the Enter key from reaching the single-line box.
        e.SuppressKeyPress = True
    End Sub

End Class
