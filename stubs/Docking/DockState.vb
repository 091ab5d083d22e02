' Stands in for WeifenLuo.WinFormsUI.Docking (the DockPanel docking library): the dock states, the
' content interface and the layout-loading callback. Written for this project because the library
' can't be had here (the served 3.x needs a theme that Mono can't be given, and the code uses 2.x).
Namespace WeifenLuo.WinFormsUI.Docking

    ''' <summary>
    ''' Where a content is shown. Unknown is a content not yet shown; Float is a window of its own.
    ''' </summary>
    Public Enum DockState
        Unknown
        Float
        Document
        DockLeft
        DockRight
        DockBottom
    End Enum

    ''' <summary>
    ''' Anything the DockPanel can show: a form that carries its DockContentHandler.
    ''' </summary>
    Public Interface IDockContent
        ReadOnly Property DockHandler As DockContentHandler
    End Interface

    ''' <summary>
    ''' Turns a persist string saved by SaveAsXml back into a content for LoadFromXml; Nothing skips it.
    ''' </summary>
    Public Delegate Function DeserializeDockContent(ByVal persistString As String) As IDockContent

End Namespace
