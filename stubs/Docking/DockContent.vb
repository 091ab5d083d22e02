' Stands in for WeifenLuo.WinFormsUI.Docking (the DockPanel docking library): DockContent, the form
' that a DockPanel shows, and its DockContentHandler. Written for this project because the library
' can't be had here. A docked content is the form itself, made a borderless child of a tab page.
Namespace WeifenLuo.WinFormsUI.Docking

    Public Class DockContent
        Inherits Form
        Implements IDockContent

        Private ReadOnly m_dockHandler As DockContentHandler

        Public Sub New()
            m_dockHandler = New DockContentHandler(Me)
        End Sub

        Public ReadOnly Property DockHandler As DockContentHandler Implements IDockContent.DockHandler
            Get
                Return m_dockHandler
            End Get
        End Property

        ''' <summary>
        ''' Where Show(DockPanel) puts the content; Unknown shows it as a document.
        ''' </summary>
        Public Property ShowHint As DockState = DockState.Unknown

        Public Property DockState As DockState
            Get
                Return m_dockHandler.DockState
            End Get
            Set(ByVal value As DockState)
                m_dockHandler.DockState = value
            End Set
        End Property

        Public Overloads Sub Show(ByVal dockPanel As DockPanel)
            m_dockHandler.Show(dockPanel)
        End Sub

        ''' <summary>
        ''' What SaveAsXml writes for this content and LoadFromXml hands back to the callback.
        ''' </summary>
        Protected Overridable Function GetPersistString() As String
            Return [GetType]().ToString()
        End Function

        Friend Function PersistString() As String
            Return GetPersistString()
        End Function

        ' Hide() on a docked content takes its tab away; Show(DockPanel) docks it again.
        Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
            MyBase.SetVisibleCore(value)
            If Not value Then m_dockHandler.OnHidden()
        End Sub

        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            MyBase.OnFormClosed(e)
            m_dockHandler.OnClosed()
        End Sub

    End Class

    Public Class DockContentHandler

        Private ReadOnly m_content As DockContent
        Private m_dockPanel As DockPanel
        Private m_nDockState As DockState = DockState.Unknown

        ' The pane and tab page that show the content; Nothing while floating, hidden or not shown.
        Friend m_pane As DockPane
        Friend m_tabPage As TabPage
        ' The form's own border, given back when it floats.
        Friend m_nBorderStyle As FormBorderStyle
        Friend m_bBorderSaved As Boolean
        ' Set while the DockPanel moves the form, so that its own Hide is not taken for the user's.
        Friend m_bMoving As Boolean

        Friend Sub New(ByVal content As DockContent)
            m_content = content
        End Sub

        Friend ReadOnly Property Content As DockContent
            Get
                Return m_content
            End Get
        End Property

        Public Property DockState As DockState
            Get
                Return m_nDockState
            End Get
            Set(ByVal value As DockState)
                m_dockPanel.Place(Me, value)
            End Set
        End Property

        Friend Sub SetDockState(ByVal nState As DockState)
            m_nDockState = nState
        End Sub

        Friend ReadOnly Property PersistString As String
            Get
                Return m_content.PersistString()
            End Get
        End Property

        Public Sub Show(ByVal dockPanel As DockPanel)
            ShowAt(dockPanel, If(m_content.ShowHint = DockState.Unknown, DockState.Document, m_content.ShowHint))
        End Sub

        ''' <summary>
        ''' Docks at the panel's edge that the style names; Fill makes it a document. The panel has no
        ''' top area, so Top (and None) also give a document.
        ''' </summary>
        Public Sub DockTo(ByVal panel As DockPanel, ByVal dockStyle As DockStyle)
            Select Case dockStyle
                Case DockStyle.Left
                    ShowAt(panel, DockState.DockLeft)
                Case DockStyle.Right
                    ShowAt(panel, DockState.DockRight)
                Case DockStyle.Bottom
                    ShowAt(panel, DockState.DockBottom)
                Case Else
                    ShowAt(panel, DockState.Document)
            End Select
        End Sub

        Friend Sub ShowAt(ByVal panel As DockPanel, ByVal nState As DockState)
            m_dockPanel = panel
            panel.Place(Me, nState)
        End Sub

        Public Sub Close()
            m_content.Close()
        End Sub

        Friend Sub OnHidden()
            If Not m_bMoving AndAlso m_pane IsNot Nothing Then m_dockPanel.Detach(Me)
        End Sub

        Friend Sub OnClosed()
            If m_dockPanel IsNot Nothing Then m_dockPanel.Remove(Me)
        End Sub

    End Class

End Namespace
