Imports CBMPrgGen.Debugging
Imports cpu6502

Partial Public Class frmDebugger
    Inherits System.Windows.Forms.Form

    'The emulator instance

    'Watches form

    'Total cycles executed

    Public Sub AddWatchFromTranscript(nWatchAddress As Integer)

        Dim nStart As Integer = 0
        Dim nFinish As Integer = 0

        GetSelectedAddressRange(nStart, nFinish, True)
        oEMU.AddWatch(nWatchAddress, "", "")
        frmWatches.txtWatchList.Text = oEMU.ShowWatchList(My.Settings.cfgDbgShowWatchAsWords)

    End Sub


    Public Sub UpdateCycleCount()

        Me.lblCycles.Text = "Last instruction : " & oEMU.m_nLastInstructionCycles.ToString() & " cycles. "

        If oEMU.m_bPageBoundaryCrossed Then Me.lblCycles.Text &= "(Page Boundary Crossed) "

        Me.lblCycles.Text &= "Total cycles executed : " & m_nCycleCount.ToString()

        ' Keeps the emulator counter matching the displayed total.
        oEMU.CycleCount = m_nCycleCount

        ' SP at $FF means the 6502 stack holds nothing, so there is no return address to show.
        If oEMU.SPReg = &HFF Then
            Me.lblReturn.Text = " "
            Exit Sub
        End If

        Me.lblReturn.Text = "Current return address : $" + oEMU.CurrentReturnAddressAsString

    End Sub

    Private Sub PreLoad()

        Try

            'PRELOADS

            Dim i As Integer = 0

            For i = 0 To My.Settings.cfgExternalFiles.Count - 1

                Try
                ' Entries are "#"-separated: part 0 is the file and part 2 goes to LoadProgram. An
                ' entry with fewer than three parts throws; it is reported and later preloads still run.
                Dim arrFile() As String = My.Settings.cfgExternalFiles.Item(i).Split("#")
                ' "empty" marks an unused slot.
                If arrFile(0) = "empty" Then Continue For

                oEMU.LoadProgram(arrFile(0), arrFile(2))
                Catch ex As Exception
                    System.Windows.Forms.MessageBox.Show("Could not preload external file entry: " & My.Settings.cfgExternalFiles.Item(i) & vbCrLf & ex.Message)
                End Try

            Next


        Catch ex As Exception

        End Try

    End Sub
End Class
