' Handles the side-menu labels for three configuration pages of the dialog: disk images, PBASIC
' and files. Clicking a label calls DeSelectLabels and then marks that label as selected. It shows
' white text on the highlight colour and sets the label's own boolean flag. It then borrows
' GroupBox1 from the matching settings form's default instance, places it at xPos/yPos with size
' GBSIZEX by GBSIZEY, and records the page in m_eCurrentPage. The hover handlers check the same
' flag, so hovering only changes colours on labels that are not selected.
Partial Public Class DlgConfig : Inherits System.Windows.Forms.Form

    'Group label selected states

    Private Enum ConfigPages As Integer
        ''' <summary>
        ''' These are the page identifiers stored in m_eCurrentPage; the values run from 0 to 19
        ''' without gaps, so each page has a distinct integer.
        ''' </summary>
        Project = 0
        General = 1
        Assembler = 2
        Tools = 3
        Fonts = 4
        Constants = 5
        Emulator = 6
        Import = 7
        CodeGen = 8
        Colouring = 9
        Debugger = 10
        ScreenDesigner = 11
        Palette = 12
        IDE = 13
        Git = 14
        KickAssembler = 15
        BinaryEditor = 16
        DiskImages = 17
        PBASIC = 18
        Files = 19
    End Enum

    Private Sub lblDiskImages_Click(sender As Object, e As EventArgs) Handles lblDiskImages.Click
        'Select the specific pages and "Deselect" all other labels
        DeSelectLabels()
        Me.lblDiskImages.ForeColor = Color.White
        Me.lblDiskImages.BackColor = m_cBackHighlightColour
        Me.blblDiskImages = True
        ' Controls.Add reparents the group box from frmCfgDiskImage into this dialog, since a
        ' WinForms control has only one parent; repeated clicks add the same instance again.
        Me.Controls.Add(My.Forms.frmCfgDiskImage.GroupBox1)


        My.Forms.frmCfgDiskImage.GroupBox1.Location = New System.Drawing.Point(xPos, yPos)
        My.Forms.frmCfgDiskImage.GroupBox1.Size = New System.Drawing.Size(GBSIZEX, GBSIZEY)
        ' BringToFront raises this page above any other page group boxes placed at the same
        ' position by earlier clicks.
        My.Forms.frmCfgDiskImage.GroupBox1.BringToFront()
        Me.m_eCurrentPage = ConfigPages.DiskImages
    End Sub

    Private Sub lblDiskImages_MouseEnter(sender As Object, e As EventArgs) Handles lblDiskImages.MouseEnter
        ' A selected label keeps its highlight, so hover colouring applies only while
        ' blblDiskImages is False.
        If Not Me.blblDiskImages Then
            Me.lblDiskImages.ForeColor = Color.White
            Me.lblDiskImages.BackColor = m_cBackHighlightColour
        End If
    End Sub

    Private Sub lblDiskImages_MouseLeave(sender As Object, e As EventArgs) Handles lblDiskImages.MouseLeave
        ' Without this check, moving the pointer off the selected label would reset it to black on
        ' white while its page is still shown.
        If Not Me.blblDiskImages Then
            Me.lblDiskImages.Image = Nothing
            Me.lblDiskImages.ForeColor = Color.Black
            Me.lblDiskImages.BackColor = Color.White
        End If
    End Sub

    Private Sub OK_Button_DockChanged(sender As Object, e As EventArgs) Handles OK_Button.DockChanged

    End Sub

    Private Sub lblPBASIC_Click(sender As Object, e As EventArgs) Handles lblPBASIC.Click
        'Select the specific pages and "Deselect" all other labels
        DeSelectLabels()
        Me.lblPBASIC.ForeColor = Color.White
        Me.lblPBASIC.BackColor = m_cBackHighlightColour
        Me.blblPBASIC = True
        ' This follows the same steps as the disk images page, using the group box owned by
        ' frmCfgPBASIC.
        Me.Controls.Add(My.Forms.frmCfgPBASIC.GroupBox1)


        My.Forms.frmCfgPBASIC.GroupBox1.Location = New System.Drawing.Point(xPos, yPos)
        My.Forms.frmCfgPBASIC.GroupBox1.Size = New System.Drawing.Size(GBSIZEX, GBSIZEY)
        My.Forms.frmCfgPBASIC.GroupBox1.BringToFront()
        Me.m_eCurrentPage = ConfigPages.PBASIC
    End Sub

    Private Sub lblPBASIC_MouseEnter(sender As Object, e As EventArgs) Handles lblPBASIC.MouseEnter
        If Not Me.blblPBASIC Then
            Me.lblPBASIC.ForeColor = Color.White
            Me.lblPBASIC.BackColor = m_cBackHighlightColour
        End If
    End Sub

    Private Sub lblPBASIC_MouseLeave(sender As Object, e As EventArgs) Handles lblPBASIC.MouseLeave
        If Not Me.blblPBASIC Then
            Me.lblPBASIC.Image = Nothing
            Me.lblPBASIC.ForeColor = Color.Black
            Me.lblPBASIC.BackColor = Color.White
        End If
    End Sub

    Private Sub lblFiles_Click(sender As Object, e As EventArgs) Handles lblFiles.Click
        'Select the specific pages and "Deselect" all other labels
        DeSelectLabels()
        Me.lblFiles.ForeColor = Color.White
        Me.lblFiles.BackColor = m_cBackHighlightColour
        Me.blblFiles = True
        ' The location and size that follow are set after adding, so the box borrowed from
        ' frmCfgFiles lands in the dialog's page area.
        Me.Controls.Add(My.Forms.frmCfgFiles.GroupBox1)


        My.Forms.frmCfgFiles.GroupBox1.Location = New System.Drawing.Point(xPos, yPos)
        My.Forms.frmCfgFiles.GroupBox1.Size = New System.Drawing.Size(GBSIZEX, GBSIZEY)
        My.Forms.frmCfgFiles.GroupBox1.BringToFront()
        Me.m_eCurrentPage = ConfigPages.Files
    End Sub

    Private Sub lblFiles_MouseEnter(sender As Object, e As EventArgs) Handles lblFiles.MouseEnter
        If Not Me.blblFiles Then
            Me.lblFiles.ForeColor = Color.White
            Me.lblFiles.BackColor = m_cBackHighlightColour
        End If
    End Sub

    Private Sub lblFiles_MouseLeave(sender As Object, e As EventArgs) Handles lblFiles.MouseLeave
        If Not Me.blblFiles Then
            Me.lblFiles.Image = Nothing
            Me.lblFiles.ForeColor = Color.Black
            Me.lblFiles.BackColor = Color.White
        End If
    End Sub

End Class
