' Describes one file to a Windows Forms PropertyGrid and offers a fixed list of file actions for
' the grid to choose from. FileProperties holds name, path, dates, size, file type and project or
' build membership. The caller fills these properties and the grid shows them read-only under
' "File Information". Type is the only property that changes its value on the way out: it stores a
' numeric code as text and returns a readable label. ActionStringConverter supplies the four
' action choices as a closed drop-down list.
Imports FctbAddOn
Imports System.IO
Imports System.ComponentModel
Imports AutocompleteMenuNS
Imports CustomControls
Imports WeifenLuo.WinFormsUI.Docking
Imports System.ComponentModel.Design
Imports LibGit2Sharp

<DefaultProperty("File")>
Public Class FileProperties
    Private _szFileAction As String = ""
    Private _Filename As String
    Private _Fullname As String
    Private _DateModified As String
    Private _DateCreated As String
    Private _Size As Integer
    ''' <summary>
    ''' Holds the file-type code as text, such as "2", rather than a label. Type translates it when
    ''' read.
    ''' </summary>
    Private _Type As String = ""
    Private _szFileInProject As String
    Private _szFileInBuild As String

    ''' <summary>
    ''' ReadOnly(True) stops edits only in the grid. Code can still assign through the setters.
    ''' </summary>
    <Category("File Information"), Browsable(True), [ReadOnly](True), Bindable(False), DefaultValue(""), DesignOnly(False), DisplayName("File Name"), Description("File name")>
    Public Property File_Name() As String
        Get
            Return _Filename
        End Get
        Set(ByVal Value As String)
            _Filename = Value
        End Set
    End Property
    <Category("File Information"), Browsable(True), [ReadOnly](True), Bindable(False), DefaultValue(""), DesignOnly(False), DisplayName("Full Path"), Description("Full Path")>
    Public Property Full_Name() As String
        Get
            Return _Fullname
        End Get
        Set(ByVal Value As String)
            _Fullname = Value
        End Set
    End Property
    <Category("File Information"), Browsable(True), [ReadOnly](True), Bindable(False), DefaultValue(""), DesignOnly(False), Description("Date modified")>
    Public Property Modified() As String
        Get
            Return _DateModified
        End Get
        Set(ByVal Value As String)
            _DateModified = Value
        End Set
    End Property
    <Category("File Information"), Browsable(True), [ReadOnly](True), Bindable(False), DefaultValue(""), DesignOnly(False), Description("Date created")>
    Public Property Created() As String
        Get
            Return _DateCreated
        End Get
        Set(ByVal Value As String)
            _DateCreated = Value
        End Set
    End Property
    <Category("File Information"), Browsable(True), [ReadOnly](True), Bindable(False), DefaultValue(""), DesignOnly(False), DisplayName("File size (bytes)"), Description("File size (bytes)")>
    Public Property Size() As Integer
        Get
            Return _Size
        End Get
        Set(ByVal Value As Integer)
            _Size = Value
        End Set
    End Property
    <Category("File Information"), Browsable(True), [ReadOnly](True), Bindable(False), DefaultValue(""), DesignOnly(False), DisplayName("File Type"), Description("File Type")>
    Public Property Type() As String
        Get
            ' The getter returns a label, not the stored text. Setting "1" reads back as "BASIC
            ' Source". Writing that label back would store text that no longer parses, so it would
            ' then read as "unknown".
            Dim szType As String = ""
            Dim FileIndex As Integer = 0
            ' TryParse leaves FileIndex at 0 when the text is empty, Nothing or not an integer.
            ' For example, "abc" falls to Case 0 and gives "unknown".
            Integer.TryParse(_Type, FileIndex)
            ' Cases are matched by value, not by their order in the list. So "15" gives "pBASIC
            ' Source" even though that case sits near the top.
            Select Case (FileIndex)
                Case 0
                    szType = "unknown"
                Case 1
                    szType = "BASIC Source"
                Case 15
                    szType = "pBASIC Source"
                Case 2
                    szType = "Assembly Source"
                Case 3
                    szType = "Library File"
                Case 4
                    szType = "Binary"
                Case 5
                    szType = "Text File"
                Case 6
                    szType = "Character editor file"
                Case 7
                    szType = "Sprite editor file"
                Case 8
                    szType = "Memory dump"
                Case 9
                    szType = "Screen designer file"
                Case 10
                    szType = "Assembly source (65816)"
                Case 11
                    szType = "SID Settings file"
                Case 12
                    szType = "Kick Assembler source"
                Case 13
                    szType = "SEQ file"
                ' Code 16 gives the same "unknown" label as code 0.
                Case 16
                    szType = "unknown"
                Case 14
                    szType = "Disk Image"
                ' Any integer without a case, such as "17" or "-1", returns an empty string rather
                ' than "unknown".
                Case Else
                    szType = ""
            End Select
            Return szType
        End Get
        Set(ByVal Value As String)
            _Type = Value
        End Set
    End Property
    ''' <summary>
    ''' Membership is kept as free text, not as a Boolean. The grid shows whatever string the caller
    ''' assigned.
    ''' </summary>
    <Category("File Information"), Browsable(True), [ReadOnly](True), DefaultValue(""), DisplayName("In project?"), Description("Is the file in the project.")>
    Public Property FileInProject() As String
        Get
            Return _szFileInProject
        End Get
        Set(ByVal Value As String)
            _szFileInProject = Value
        End Set
    End Property
    <Category("File Information"), Browsable(True), [ReadOnly](True), DefaultValue(""), DisplayName("In build?"), Description("Is the file in the build list.")>
    Public Property FileInBuild() As String
        Get
            Return _szFileInBuild
        End Get
        Set(ByVal Value As String)
            _szFileInBuild = Value
        End Set
    End Property
End Class
''' <summary>
''' A PropertyGrid string property that uses this converter shows a drop-down of fixed action names.
''' </summary>
Public Class ActionStringConverter
    Inherits StringConverter

    Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As [Boolean]
        Return True
    End Function

    ''' <summary>
    ''' Returning True makes the list exclusive. The grid rejects typed text that is not one of the
    ''' standard values.
    ''' </summary>
    Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As [Boolean]
        Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
        ' A new collection is built on every call, and the choices appear in this order, with "No
        ' Action" first.
        Return New StandardValuesCollection(New String() {"No Action", "Build", "Copy to Disk Image", "Copy to Output"})
    End Function
End Class
