' Builds the keyword sets used for autocompletion of two BASIC dialects, returning each set as a
' list of autocomplete items that an editor popup can offer. Each function constructs a fresh list
' from a fixed literal and hands it back, so the two functions share no state and can be called in
' any order, any number of times. The lists differ in content. One holds a larger vocabulary that
' includes graphics, sound and structured-loop words. The other holds a smaller core plus
' disk-command words such as concat, dopen, dclose, record, append and catalog, which the first
' list lacks.
Imports System.IO
Imports WeifenLuo.WinFormsUI.Docking
Imports System.Threading

Imports FastColoredTextBoxNS
Imports SIDELib
Imports System.Text.Encoding
Imports CustomControls

Partial Public Class frmProgram
    Inherits DockContent

#Region "Autocomplete lists"
    ''' <summary>
    ''' Produces the larger keyword set, wrapping each keyword in a DeclarationSnippet so it can sit
    ''' in a list typed as the AutocompleteItem base class. Nothing is read from the form or the
    ''' editor, so the result depends only on the literal below.
    ''' </summary>
    Private Function CreateBASICV35KeywordList() As List(Of AutocompleteItem)
        ' Keywords are stored in lowercase and without trailing "$" or "(", so chr, left, mid,
        ' right and str are offered as bare names. The file-channel forms get#, input# and print#
        ' are separate entries next to their plain forms, because they are different strings. The
        ' order is mostly alphabetical, but a few entries sit out of place, for example cos before
        ' collect and copy, status before st, time before ti, and tron before troff. Any code that
        ' expects sorted input cannot rely on this list. A keyword written twice would be stored
        ' as a second, separate item, so check the list before adding one.
        Dim snippets As New List(Of AutocompleteItem)() From
        {
            New DeclarationSnippet("abs"),
            New DeclarationSnippet("and"),
            New DeclarationSnippet("asc"),
            New DeclarationSnippet("atn"),
            New DeclarationSnippet("auto"),
            New DeclarationSnippet("backup"),
            New DeclarationSnippet("box"),
            New DeclarationSnippet("char"),
            New DeclarationSnippet("chr"),
            New DeclarationSnippet("circle"),
            New DeclarationSnippet("close"),
            New DeclarationSnippet("clr"),
            New DeclarationSnippet("color"),
            New DeclarationSnippet("cmd"),
            New DeclarationSnippet("cont"),
            New DeclarationSnippet("cos"),
            New DeclarationSnippet("collect"),
            New DeclarationSnippet("copy"),
            New DeclarationSnippet("dec"),
            New DeclarationSnippet("def"),
            New DeclarationSnippet("delete"),
            New DeclarationSnippet("dim"),
            New DeclarationSnippet("directory"),
            New DeclarationSnippet("dload"),
            New DeclarationSnippet("do"),
            New DeclarationSnippet("draw"),
            New DeclarationSnippet("dsave"),
            New DeclarationSnippet("else"),
            New DeclarationSnippet("end"),
            New DeclarationSnippet("err"),
            New DeclarationSnippet("exit"),
            New DeclarationSnippet("exp"),
            New DeclarationSnippet("fn"),
            New DeclarationSnippet("for"),
            New DeclarationSnippet("fre"),
            New DeclarationSnippet("get"),
            New DeclarationSnippet("get#"),
            New DeclarationSnippet("gosub"),
            New DeclarationSnippet("goto"),
            New DeclarationSnippet("gshape"),
            New DeclarationSnippet("graphic"),
            New DeclarationSnippet("header"),
            New DeclarationSnippet("help"),
            New DeclarationSnippet("hex"),
            New DeclarationSnippet("if"),
            New DeclarationSnippet("input"),
            New DeclarationSnippet("input#"),
            New DeclarationSnippet("instr"),
            New DeclarationSnippet("int"),
            New DeclarationSnippet("joy"),
            New DeclarationSnippet("key"),
            New DeclarationSnippet("left"),
            New DeclarationSnippet("len"),
            New DeclarationSnippet("let"),
            New DeclarationSnippet("list"),
            New DeclarationSnippet("load"),
            New DeclarationSnippet("locate"),
            New DeclarationSnippet("log"),
            New DeclarationSnippet("loop"),
            New DeclarationSnippet("mid"),
            New DeclarationSnippet("monitor"),
            New DeclarationSnippet("new"),
            New DeclarationSnippet("next"),
            New DeclarationSnippet("not"),
            New DeclarationSnippet("on"),
            New DeclarationSnippet("open"),
            New DeclarationSnippet("or"),
            New DeclarationSnippet("paint"),
            New DeclarationSnippet("peek"),
            New DeclarationSnippet("poke"),
            New DeclarationSnippet("pos"),
            New DeclarationSnippet("print"),
            New DeclarationSnippet("print#"),
            New DeclarationSnippet("pudef"),
            New DeclarationSnippet("rclr"),
            New DeclarationSnippet("rdot"),
            New DeclarationSnippet("read"),
            New DeclarationSnippet("rename"),
            New DeclarationSnippet("renumber"),
            New DeclarationSnippet("rem"),
            New DeclarationSnippet("restore"),
            New DeclarationSnippet("resume"),
            New DeclarationSnippet("return"),
            New DeclarationSnippet("rgr"),
            New DeclarationSnippet("right"),
            New DeclarationSnippet("rlum"),
            New DeclarationSnippet("rnd"),
            New DeclarationSnippet("run"),
            New DeclarationSnippet("save"),
            New DeclarationSnippet("scale"),
            New DeclarationSnippet("scnclr"),
            New DeclarationSnippet("scratch"),
            New DeclarationSnippet("sgn"),
            New DeclarationSnippet("sin"),
            New DeclarationSnippet("sound"),
            New DeclarationSnippet("spc"),
            New DeclarationSnippet("sqr"),
            New DeclarationSnippet("sshape"),
            New DeclarationSnippet("status"),
            New DeclarationSnippet("st"),
            New DeclarationSnippet("step"),
            New DeclarationSnippet("stop"),
            New DeclarationSnippet("str"),
            New DeclarationSnippet("sys"),
            New DeclarationSnippet("tab"),
            New DeclarationSnippet("tan"),
            New DeclarationSnippet("then"),
            New DeclarationSnippet("time"),
            New DeclarationSnippet("ti"),
            New DeclarationSnippet("to"),
            New DeclarationSnippet("trap"),
            New DeclarationSnippet("tron"),
            New DeclarationSnippet("troff"),
            New DeclarationSnippet("until"),
            New DeclarationSnippet("using"),
            New DeclarationSnippet("usr"),
            New DeclarationSnippet("val"),
            New DeclarationSnippet("verify"),
            New DeclarationSnippet("vol"),
            New DeclarationSnippet("wait"),
            New DeclarationSnippet("while")
        }

        ' The list was created inside this call, so the caller receives its own instance. Adding
        ' or removing items in it does not change what later calls return.
        Return snippets

    End Function

    ''' <summary>
    ''' Produces the smaller keyword set, built the same way as the larger one and returned as a new
    ''' list on each call. It keeps the core statements and functions common to both sets, omits
    ''' words such as auto, box, circle, do, loop, sound, trap and while, and adds disk-handling
    ''' words near the end.
    ''' </summary>
    Private Function CreateBASICV4KeywordList() As List(Of AutocompleteItem)
        ' Entries from abs through wait follow alphabetical order, with status placed before st
        ' and time before ti. After wait comes an unsorted block of disk-related words, starting
        ' with concat and ending with directory. Several of those words, such as header, collect,
        ' backup, copy, dsave, dload, rename, scratch and directory, also appear in the larger
        ' set, but only once in this list. When adding a keyword here, search the whole literal
        ' first, because the unsorted tail makes an accidental duplicate easy to miss. As with the
        ' other set, names are lowercase and carry no "$" suffix, and the "#" forms are entries of
        ' their own.
        Dim snippets As New List(Of AutocompleteItem)() From
        {
            New DeclarationSnippet("abs"),
            New DeclarationSnippet("and"),
            New DeclarationSnippet("asc"),
            New DeclarationSnippet("atn"),
            New DeclarationSnippet("chr"),
            New DeclarationSnippet("close"),
            New DeclarationSnippet("clr"),
            New DeclarationSnippet("cmd"),
            New DeclarationSnippet("cont"),
            New DeclarationSnippet("cos"),
            New DeclarationSnippet("def"),
            New DeclarationSnippet("dim"),
            New DeclarationSnippet("end"),
            New DeclarationSnippet("exp"),
            New DeclarationSnippet("fn"),
            New DeclarationSnippet("for"),
            New DeclarationSnippet("fre"),
            New DeclarationSnippet("get"),
            New DeclarationSnippet("get#"),
            New DeclarationSnippet("gosub"),
            New DeclarationSnippet("goto"),
            New DeclarationSnippet("if"),
            New DeclarationSnippet("input"),
            New DeclarationSnippet("input#"),
            New DeclarationSnippet("int"),
            New DeclarationSnippet("left"),
            New DeclarationSnippet("len"),
            New DeclarationSnippet("let"),
            New DeclarationSnippet("list"),
            New DeclarationSnippet("load"),
            New DeclarationSnippet("log"),
            New DeclarationSnippet("mid"),
            New DeclarationSnippet("new"),
            New DeclarationSnippet("next"),
            New DeclarationSnippet("not"),
            New DeclarationSnippet("on"),
            New DeclarationSnippet("open"),
            New DeclarationSnippet("or"),
            New DeclarationSnippet("peek"),
            New DeclarationSnippet("poke"),
            New DeclarationSnippet("pos"),
            New DeclarationSnippet("print"),
            New DeclarationSnippet("print#"),
            New DeclarationSnippet("read"),
            New DeclarationSnippet("rem"),
            New DeclarationSnippet("restore"),
            New DeclarationSnippet("return"),
            New DeclarationSnippet("right"),
            New DeclarationSnippet("rnd"),
            New DeclarationSnippet("run"),
            New DeclarationSnippet("save"),
            New DeclarationSnippet("sgn"),
            New DeclarationSnippet("sin"),
            New DeclarationSnippet("spc"),
            New DeclarationSnippet("sqr"),
            New DeclarationSnippet("status"),
            New DeclarationSnippet("st"),
            New DeclarationSnippet("step"),
            New DeclarationSnippet("stop"),
            New DeclarationSnippet("str"),
            New DeclarationSnippet("sys"),
            New DeclarationSnippet("tab"),
            New DeclarationSnippet("tan"),
            New DeclarationSnippet("then"),
            New DeclarationSnippet("time"),
            New DeclarationSnippet("ti"),
            New DeclarationSnippet("to"),
            New DeclarationSnippet("usr"),
            New DeclarationSnippet("val"),
            New DeclarationSnippet("verify"),
            New DeclarationSnippet("wait"),
            New DeclarationSnippet("concat"),
            New DeclarationSnippet("dopen"),
            New DeclarationSnippet("dclose"),
            New DeclarationSnippet("record"),
            New DeclarationSnippet("header"),
            New DeclarationSnippet("collect"),
            New DeclarationSnippet("backup"),
            New DeclarationSnippet("copy"),
            New DeclarationSnippet("append"),
            New DeclarationSnippet("dsave"),
            New DeclarationSnippet("dload"),
            New DeclarationSnippet("catalog"),
            New DeclarationSnippet("rename"),
            New DeclarationSnippet("scratch"),
            New DeclarationSnippet("directory")
        }

        ' Returns the newly built list. The caller owns it and may modify it without affecting the
        ' larger set or later calls to this function.
        Return snippets

    End Function

#End Region

End Class
