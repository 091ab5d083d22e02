''' <summary>
''' The debugger's transcript: a line for each action taken (step, run, register and memory
''' changes), kept while Log Actions (cfgDebugLogTransactions) is on.
''' </summary>
Public Class frmTranscript
    Inherits System.Windows.Forms.Form

    Public txtTranscript As New TextBox

    Public Sub New()
        Text = "Transcript"
        FormBorderStyle = FormBorderStyle.SizableToolWindow
        ControlBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        ClientSize = New Size(382, 363)

        txtTranscript.Multiline = True
        txtTranscript.ReadOnly = True
        txtTranscript.ScrollBars = ScrollBars.Both
        txtTranscript.WordWrap = False
        txtTranscript.Font = New Font("Courier New", 9.0!)
        txtTranscript.Dock = DockStyle.Fill
        Controls.Add(txtTranscript)
    End Sub

    ''' <summary>
    ''' Adds one action to the transcript while logging is on.
    ''' </summary>
    Public Sub Log(ByVal szAction As String)
        If Not My.Settings.cfgDebugLogTransactions Then Exit Sub
        txtTranscript.AppendText(szAction & vbCrLf)
    End Sub

End Class
