' Stand-in written for this project for the outside FastColoredTextBox editor control, which is
' not served here. It holds only the members that CBMPrgGen calls, written from those callers.

Namespace FastColoredTextBoxNS

    ''' <summary>
    ''' What a hotkey of the editor does. frmProgram binds Ctrl+R to the raw number 49 in place of
    ''' the Ctrl+M binding it removes (Ctrl+M is its Comment command) beside its Keystroke Macros
    ''' menu, so 49 is the macro recorder's start/stop.
    ''' </summary>
    Public Enum FCTBAction
        None = 0
        Copy = 1
        Cut = 2
        Paste = 3
        SelectAll = 4
        MacroRecord = 49
        MacroExecute = 50
    End Enum

    ''' <summary>
    ''' The editor's hotkeys: a key with its modifiers and the action it runs.
    ''' </summary>
    Public Class HotkeysMapping
        Inherits Dictionary(Of Keys, FCTBAction)

        Friend Sub New()
            Me(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C) = FCTBAction.Copy
            Me(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X) = FCTBAction.Cut
            Me(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V) = FCTBAction.Paste
            Me(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A) = FCTBAction.SelectAll
            Me(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M) = FCTBAction.MacroRecord
            Me(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E) = FCTBAction.MacroExecute
        End Sub
    End Class

    ''' <summary>
    ''' Records the keys typed into the editor while IsRecording is set and plays them back.
    ''' Macros is the recording as text: entries "k" and a Keys value or "c" and a character
    ''' code, separated by ";".
    ''' </summary>
    Public Class MacrosManager
        Private ReadOnly m_oTB As FastColoredTextBox
        Private ReadOnly m_lKeys As New List(Of String)
        Private m_bRecording As Boolean

        Friend Sub New(ByVal oTB As FastColoredTextBox)
            m_oTB = oTB
        End Sub

        ''' <summary>Starting a recording drops the previous one.</summary>
        Public Property IsRecording As Boolean
            Get
                Return m_bRecording
            End Get
            Set(value As Boolean)
                If value AndAlso Not m_bRecording Then m_lKeys.Clear()
                m_bRecording = value
            End Set
        End Property

        Public Property Macros As String
            Get
                Return String.Join(";", m_lKeys)
            End Get
            Set(value As String)
                m_lKeys.Clear()
                If Not String.IsNullOrEmpty(value) Then m_lKeys.AddRange(value.Split(";"c))
            End Set
        End Property

        Friend Sub Record(ByVal szEntry As String)
            If m_bRecording Then m_lKeys.Add(szEntry)
        End Sub

        ''' <summary>Plays the recording back into the editor, unless it is still recording.</summary>
        Public Sub ExecuteMacros()
            If m_bRecording Then Return
            For Each szEntry As String In m_lKeys.ToArray()
                Dim nValue As Integer = Integer.Parse(szEntry.Substring(1))
                If szEntry(0) = "k"c Then
                    m_oTB.HandleKey(CType(nValue, Keys))
                Else
                    m_oTB.ProcessChar(ChrW(nValue))
                End If
            Next
        End Sub
    End Class

    ''' <summary>
    ''' The bookmarked lines. The mark sits on the line itself, so it moves with the line as text
    ''' is inserted or removed above it.
    ''' </summary>
    Public Class Bookmarks
        Private ReadOnly m_oTB As FastColoredTextBox

        Friend Sub New(ByVal oTB As FastColoredTextBox)
            m_oTB = oTB
        End Sub

        ''' <summary>Bookmarks line iLine; a line the text does not hold has nothing to mark.</summary>
        Public Sub Add(ByVal iLine As Integer)
            If iLine < 0 OrElse iLine >= m_oTB.LinesCount Then Return
            m_oTB(iLine).m_bBookmark = True
            m_oTB.Invalidate()
        End Sub

        Public Function Contains(ByVal iLine As Integer) As Boolean
            Return iLine >= 0 AndAlso iLine < m_oTB.LinesCount AndAlso m_oTB(iLine).m_bBookmark
        End Function

        Public Sub Clear()
            For i As Integer = 0 To m_oTB.LinesCount - 1
                m_oTB(i).m_bBookmark = False
            Next
            m_oTB.Invalidate()
        End Sub
    End Class

End Namespace
