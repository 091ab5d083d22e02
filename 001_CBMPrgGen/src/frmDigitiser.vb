''' <summary>
''' Digitiser of the screen editor: loads a sprite file and lays one of its sprites, optionally
''' expanded, over the screen as the mouse cursor. Closing it returns the editor to drawing.
''' </summary>
Public Class frmDigitiser
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The screen designer this window works for; every button and option passes its request to it,
    ''' and this form keeps no sprite data of its own.
    ''' </summary>
    Private m_oSD As frmScreenDesigner

    Private WithEvents btnLoad As New Button
    Private WithEvents udSprite As New NumericUpDown
    Private WithEvents chkExpandX As New CheckBox
    Private WithEvents chkExpandY As New CheckBox
    Private WithEvents btnDigitise As New Button

    Public Sub New(ByVal oSD As frmScreenDesigner)
        m_oSD = oSD

        Text = "Digitiser"
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ShowInTaskbar = False
        TopMost = True
        ClientSize = New Size(230, 120)

        btnLoad.Text = "Load sprites..."
        btnLoad.SetBounds(10, 10, 100, 23)
        Controls.Add(btnLoad)
        Controls.Add(New Label With {.Text = "Sprite", .Location = New Point(10, 45), .AutoSize = True})
        udSprite.SetBounds(60, 42, 60, 20)
        ' Minimum and Maximum both start at 1 and the control stays disabled until a sprite file
        ' with at least one sprite has been loaded, so the numbers run from 1 to the sprite count.
        udSprite.Minimum = 1
        udSprite.Maximum = 1
        udSprite.Enabled = False
        Controls.Add(udSprite)
        chkExpandX.Text = "Expand X"
        chkExpandX.SetBounds(130, 35, 90, 20)
        Controls.Add(chkExpandX)
        chkExpandY.Text = "Expand Y"
        chkExpandY.SetBounds(130, 57, 90, 20)
        Controls.Add(chkExpandY)
        btnDigitise.Text = "Digitise"
        btnDigitise.SetBounds(10, 85, 100, 23)
        Controls.Add(btnDigitise)
    End Sub

    Private Sub btnLoad_Click(sender As Object, e As EventArgs) Handles btnLoad.Click
        Dim dlg As New OpenFileDialog
        dlg.InitialDirectory = frmMain.m_project.Location
        dlg.Filter = "Sprite Data Files (*.spt)|*.spt"
        ' On Cancel nothing changes, and if the chosen file yields no sprites the up-down keeps
        ' its earlier range and enabled state.
        If dlg.ShowDialog() = DialogResult.OK Then
            m_oSD.LoadSpriteSet(dlg.FileName)
            If m_oSD.GetSpriteCount() > 0 Then
                ' Lowering Maximum below the current value makes NumericUpDown clamp the value,
                ' which can already call ShowSprite through ValueChanged. The explicit call below
                ' also covers an unchanged value.
                udSprite.Maximum = m_oSD.GetSpriteCount()
                udSprite.Enabled = True
                ShowSprite()
            End If
        End If
    End Sub

    Private Sub ShowSprite()
        ' The guard matters because both expand check boxes are usable before any sprite set is
        ' loaded, and their events arrive here too.
        If m_oSD.GetSpriteCount() > 0 Then
            m_oSD.SetSprite(CInt(udSprite.Value), chkExpandX.Checked, chkExpandY.Checked)
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all three controls, so any change resends the sprite number and both
    ''' expand flags together.
    ''' </summary>
    Private Sub udSprite_ValueChanged(sender As Object, e As EventArgs) Handles udSprite.ValueChanged, chkExpandX.CheckedChanged, chkExpandY.CheckedChanged
        ShowSprite()
    End Sub

    Private Sub btnDigitise_Click(sender As Object, e As EventArgs) Handles btnDigitise.Click
        m_oSD.DigitCallback()
    End Sub

    ''' <summary>
    ''' This runs on every way the window can close, so the designer is always told.
    ''' </summary>
    Private Sub frmDigitiser_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        m_oSD.DigitiserClosed()
    End Sub

End Class
