''' <summary>
''' The build log of frmMain: output lines, and errors, warnings and information with the file and
''' line they belong to. Everything logged is kept here as well, so it can be read back while the
''' output panel is closed (frmMain.OutputPanelForm is Nothing).
''' </summary>
Public Class Logger

    ''' <summary>
    ''' One error, warning or information entry. nLine counts from 1; below 1 it names no line.
    ''' </summary>
    Public Class LogEntry
        Public szKind As String
        Public szMessage As String
        Public szFile As String
        Public nLine As Integer

        Public Sub New(ByVal szKind As String, ByVal szMessage As String, ByVal szFile As String, ByVal nLine As Integer)
            Me.szKind = szKind
            Me.szMessage = szMessage
            Me.szFile = szFile
            Me.nLine = nLine
        End Sub
    End Class

    Private m_sbOutput As New System.Text.StringBuilder
    Private m_lEntries As New List(Of LogEntry)

    ''' <summary>
    ''' Everything written to the output since it was last cleared.
    ''' </summary>
    Public ReadOnly Property OutputText As String
        Get
            Return m_sbOutput.ToString
        End Get
    End Property

    ''' <summary>
    ''' The errors, warnings and information since the error log was last cleared, in the order
    ''' they were logged.
    ''' </summary>
    Public ReadOnly Property Entries As List(Of LogEntry)
        Get
            Return m_lEntries
        End Get
    End Property

    ''' <summary>
    ''' Writes a line to the output. With cfgShowTimeInOutput a non-empty line starts with the time.
    ''' A highlighted line brings the output panel to the front.
    ''' </summary>
    Public Sub LogOutput(ByVal szText As String, Optional ByVal bHighlight As Boolean = False)
        If szText <> "" And My.Settings.cfgShowTimeInOutput Then
            szText = Now.ToLongTimeString & " " & szText
        End If

        m_sbOutput.Append(szText & vbCrLf)

        If frmMain.OutputPanelForm IsNot Nothing Then
            frmMain.OutputPanelForm.AppendOutput(szText)
            If bHighlight Then frmMain.OutputPanelForm.Activate()
        End If
    End Sub

    Public Sub LogError(ByVal szMessage As String, ByVal szFile As String, ByVal nLine As Integer)
        AddEntry("Error", szMessage, szFile, nLine)
    End Sub

    Public Sub LogWarning(ByVal szMessage As String, ByVal szFile As String, ByVal nLine As Integer)
        AddEntry("Warning", szMessage, szFile, nLine)
    End Sub

    Public Sub LogInfo(ByVal szMessage As String, ByVal szFile As String, ByVal nLine As Integer)
        AddEntry("Info", szMessage, szFile, nLine)
    End Sub

    ''' <summary>
    ''' Whether the panel lists entries of a kind: errors with cfgShowErrors, warnings with
    ''' cfgShowWarnings, information with cfgShowInfo.
    ''' </summary>
    Public Shared Function IsShown(ByVal szKind As String) As Boolean
        Select Case szKind
            Case "Error"
                Return My.Settings.cfgShowErrors
            Case "Warning"
                Return My.Settings.cfgShowWarnings
            Case Else
                Return My.Settings.cfgShowInfo
        End Select
    End Function

    ''' <summary>
    ''' Every entry is kept; the panel lists only the kinds the settings show.
    ''' </summary>
    Private Sub AddEntry(ByVal szKind As String, ByVal szMessage As String, ByVal szFile As String, ByVal nLine As Integer)
        m_lEntries.Add(New LogEntry(szKind, szMessage, szFile, nLine))

        If IsShown(szKind) And frmMain.OutputPanelForm IsNot Nothing Then
            frmMain.OutputPanelForm.AddError(szKind, szMessage, szFile, nLine)
        End If
    End Sub

    Public Sub ClearErrorLog()
        m_lEntries.Clear()
        If frmMain.OutputPanelForm IsNot Nothing Then frmMain.OutputPanelForm.ClearErrors()
    End Sub

    Public Sub ClearOutputLog()
        m_sbOutput.Clear()
        If frmMain.OutputPanelForm IsNot Nothing Then frmMain.OutputPanelForm.ClearOutput()
    End Sub

End Class
