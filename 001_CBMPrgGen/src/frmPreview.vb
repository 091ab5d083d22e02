''' <summary>
''' A text preview window: the generated listing in a read-only box the user can select and
''' copy from.
''' </summary>
Public Class frmPreview
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtPreview As New TextBox

    ''' <summary>
    ''' The form is built entirely in code, with no designer: a read-only, fixed-pitch box without
    ''' word wrap fills the window, so columns in the listing stay aligned and long lines scroll
    ''' sideways.
    ''' </summary>
    Public Sub New()
        Text = "Preview"
        ClientSize = New Size(435, 315)
        StartPosition = FormStartPosition.CenterParent

        txtPreview.Multiline = True
        txtPreview.ReadOnly = True
        txtPreview.ScrollBars = ScrollBars.Both
        txtPreview.WordWrap = False
        txtPreview.Font = New Font("Courier New", 9.75!)
        txtPreview.Dock = DockStyle.Fill
        Controls.Add(txtPreview)
    End Sub

    Private Sub frmPreview_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Collapsing the selection to the start keeps the listing from opening highlighted.
        Me.txtPreview.SelectionStart = 0
        Me.txtPreview.SelectionLength = 0
    End Sub

    Private Sub txtPreview_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtPreview.KeyDown
        ' Only Ctrl+A and Ctrl+C are handled here; other keys reach the box unchanged.
        If e.Control Then
            Select Case e.KeyCode
                Case Keys.A
                    Me.txtPreview.SelectAll()
                Case Keys.C
                    Me.txtPreview.Copy()
            End Select
        End If
    End Sub

End Class
