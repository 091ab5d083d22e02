Option Strict On
Option Explicit On

Namespace My.Resources

    'The images that menus, toolbars and the screen-code tables show (blank placeholders).
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("CBMPrgGen.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Private Function GetBitmap(ByVal name As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(name), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property _New() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("_New")
            End Get
        End Property

        Friend ReadOnly Property AutoNumber() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("AutoNumber")
            End Get
        End Property

        Friend ReadOnly Property BookmarkToggle() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("BookmarkToggle")
            End Get
        End Property

        Friend ReadOnly Property cbmpet05ur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet05ur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet12ur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet12ur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet1cr() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet1cr")
            End Get
        End Property

        Friend ReadOnly Property cbmpet1dr() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet1dr")
            End Get
        End Property

        Friend ReadOnly Property cbmpet1er() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet1er")
            End Get
        End Property

        Friend ReadOnly Property cbmpet1fr() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet1fr")
            End Get
        End Property

        Friend ReadOnly Property cbmpet20() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet20")
            End Get
        End Property

        Friend ReadOnly Property cbmpet21() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet21")
            End Get
        End Property

        Friend ReadOnly Property cbmpet22() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet22")
            End Get
        End Property

        Friend ReadOnly Property cbmpet23() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet23")
            End Get
        End Property

        Friend ReadOnly Property cbmpet24() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet24")
            End Get
        End Property

        Friend ReadOnly Property cbmpet25() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet25")
            End Get
        End Property

        Friend ReadOnly Property cbmpet26() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet26")
            End Get
        End Property

        Friend ReadOnly Property cbmpet27() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet27")
            End Get
        End Property

        Friend ReadOnly Property cbmpet28() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet28")
            End Get
        End Property

        Friend ReadOnly Property cbmpet29() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet29")
            End Get
        End Property

        Friend ReadOnly Property cbmpet2a() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet2a")
            End Get
        End Property

        Friend ReadOnly Property cbmpet2b() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet2b")
            End Get
        End Property

        Friend ReadOnly Property cbmpet2c() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet2c")
            End Get
        End Property

        Friend ReadOnly Property cbmpet2d() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet2d")
            End Get
        End Property

        Friend ReadOnly Property cbmpet2e() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet2e")
            End Get
        End Property

        Friend ReadOnly Property cbmpet2f() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet2f")
            End Get
        End Property

        Friend ReadOnly Property cbmpet30() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet30")
            End Get
        End Property

        Friend ReadOnly Property cbmpet31() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet31")
            End Get
        End Property

        Friend ReadOnly Property cbmpet32() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet32")
            End Get
        End Property

        Friend ReadOnly Property cbmpet33() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet33")
            End Get
        End Property

        Friend ReadOnly Property cbmpet34() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet34")
            End Get
        End Property

        Friend ReadOnly Property cbmpet35() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet35")
            End Get
        End Property

        Friend ReadOnly Property cbmpet36() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet36")
            End Get
        End Property

        Friend ReadOnly Property cbmpet37() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet37")
            End Get
        End Property

        Friend ReadOnly Property cbmpet38() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet38")
            End Get
        End Property

        Friend ReadOnly Property cbmpet39() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet39")
            End Get
        End Property

        Friend ReadOnly Property cbmpet3a() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet3a")
            End Get
        End Property

        Friend ReadOnly Property cbmpet3b() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet3b")
            End Get
        End Property

        Friend ReadOnly Property cbmpet3c() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet3c")
            End Get
        End Property

        Friend ReadOnly Property cbmpet3d() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet3d")
            End Get
        End Property

        Friend ReadOnly Property cbmpet3e() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet3e")
            End Get
        End Property

        Friend ReadOnly Property cbmpet3f() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet3f")
            End Get
        End Property

        Friend ReadOnly Property cbmpet40() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet40")
            End Get
        End Property

        Friend ReadOnly Property cbmpet41u() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet41u")
            End Get
        End Property

        Friend ReadOnly Property cbmpet42u() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet42u")
            End Get
        End Property

        Friend ReadOnly Property cbmpet43u() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet43u")
            End Get
        End Property

        Friend ReadOnly Property cbmpet44u() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet44u")
            End Get
        End Property

        Friend ReadOnly Property cbmpet45u() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet45u")
            End Get
        End Property

        Friend ReadOnly Property cbmpet46u() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet46u")
            End Get
        End Property

        Friend ReadOnly Property cbmpet47u() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet47u")
            End Get
        End Property

        Friend ReadOnly Property cbmpet48u() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet48u")
            End Get
        End Property

        Friend ReadOnly Property cbmpet49u() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet49u")
            End Get
        End Property

        Friend ReadOnly Property cbmpet4au() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet4au")
            End Get
        End Property

        Friend ReadOnly Property cbmpet4bu() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet4bu")
            End Get
        End Property

        Friend ReadOnly Property cbmpet4cu() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet4cu")
            End Get
        End Property

        Friend ReadOnly Property cbmpet4du() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet4du")
            End Get
        End Property

        Friend ReadOnly Property cbmpet4eu() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet4eu")
            End Get
        End Property

        Friend ReadOnly Property cbmpet4fu() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet4fu")
            End Get
        End Property

        Friend ReadOnly Property cbmpet50u() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet50u")
            End Get
        End Property

        Friend ReadOnly Property cbmpet51u() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet51u")
            End Get
        End Property

        Friend ReadOnly Property cbmpet52u() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet52u")
            End Get
        End Property

        Friend ReadOnly Property cbmpet53u() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet53u")
            End Get
        End Property

        Friend ReadOnly Property cbmpet54u() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet54u")
            End Get
        End Property

        Friend ReadOnly Property cbmpet55u() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet55u")
            End Get
        End Property

        Friend ReadOnly Property cbmpet56u() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet56u")
            End Get
        End Property

        Friend ReadOnly Property cbmpet57u() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet57u")
            End Get
        End Property

        Friend ReadOnly Property cbmpet58u() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet58u")
            End Get
        End Property

        Friend ReadOnly Property cbmpet59u() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet59u")
            End Get
        End Property

        Friend ReadOnly Property cbmpet5au() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet5au")
            End Get
        End Property

        Friend ReadOnly Property cbmpet5b() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet5b")
            End Get
        End Property

        Friend ReadOnly Property cbmpet5c() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet5c")
            End Get
        End Property

        Friend ReadOnly Property cbmpet5d() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet5d")
            End Get
        End Property

        Friend ReadOnly Property cbmpet5e() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet5e")
            End Get
        End Property

        Friend ReadOnly Property cbmpet5f() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet5f")
            End Get
        End Property

        Friend ReadOnly Property cbmpet81ur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet81ur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet85lr() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet85lr")
            End Get
        End Property

        Friend ReadOnly Property cbmpet85ur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet85ur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet86ur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet86ur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet87ur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet87ur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet88ur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet88ur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet89ur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet89ur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet8aur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet8aur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet8bur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet8bur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet8elr() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet8elr")
            End Get
        End Property

        Friend ReadOnly Property cbmpet8eur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet8eur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet8fur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet8fur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet91lr() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet91lr")
            End Get
        End Property

        Friend ReadOnly Property cbmpet91ur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet91ur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet92ur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet92ur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet93lr() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet93lr")
            End Get
        End Property

        Friend ReadOnly Property cbmpet93ur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet93ur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet94lr() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet94lr")
            End Get
        End Property

        Friend ReadOnly Property cbmpet94ur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet94ur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet95ur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet95ur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet96ur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet96ur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet97ur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet97ur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet98ur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet98ur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet99ur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet99ur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet9aur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet9aur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet9br() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet9br")
            End Get
        End Property

        Friend ReadOnly Property cbmpet9cr() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet9cr")
            End Get
        End Property

        Friend ReadOnly Property cbmpet9eur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet9eur")
            End Get
        End Property

        Friend ReadOnly Property cbmpet9fur() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpet9fur")
            End Get
        End Property

        Friend ReadOnly Property cbmpeta1() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpeta1")
            End Get
        End Property

        Friend ReadOnly Property cbmpeta2() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpeta2")
            End Get
        End Property

        Friend ReadOnly Property cbmpeta3() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpeta3")
            End Get
        End Property

        Friend ReadOnly Property cbmpeta4() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpeta4")
            End Get
        End Property

        Friend ReadOnly Property cbmpeta5() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpeta5")
            End Get
        End Property

        Friend ReadOnly Property cbmpeta6() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpeta6")
            End Get
        End Property

        Friend ReadOnly Property cbmpeta7() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpeta7")
            End Get
        End Property

        Friend ReadOnly Property cbmpeta8() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpeta8")
            End Get
        End Property

        Friend ReadOnly Property cbmpeta9u() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpeta9u")
            End Get
        End Property

        Friend ReadOnly Property cbmpetaa() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetaa")
            End Get
        End Property

        Friend ReadOnly Property cbmpetab() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetab")
            End Get
        End Property

        Friend ReadOnly Property cbmpetac() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetac")
            End Get
        End Property

        Friend ReadOnly Property cbmpetad() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetad")
            End Get
        End Property

        Friend ReadOnly Property cbmpetae() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetae")
            End Get
        End Property

        Friend ReadOnly Property cbmpetaf() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetaf")
            End Get
        End Property

        Friend ReadOnly Property cbmpetb0() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetb0")
            End Get
        End Property

        Friend ReadOnly Property cbmpetb1() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetb1")
            End Get
        End Property

        Friend ReadOnly Property cbmpetb2() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetb2")
            End Get
        End Property

        Friend ReadOnly Property cbmpetb3() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetb3")
            End Get
        End Property

        Friend ReadOnly Property cbmpetb4() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetb4")
            End Get
        End Property

        Friend ReadOnly Property cbmpetb5() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetb5")
            End Get
        End Property

        Friend ReadOnly Property cbmpetb6() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetb6")
            End Get
        End Property

        Friend ReadOnly Property cbmpetb7() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetb7")
            End Get
        End Property

        Friend ReadOnly Property cbmpetb8() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetb8")
            End Get
        End Property

        Friend ReadOnly Property cbmpetb9() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetb9")
            End Get
        End Property

        Friend ReadOnly Property cbmpetbau() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetbau")
            End Get
        End Property

        Friend ReadOnly Property cbmpetbb() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetbb")
            End Get
        End Property

        Friend ReadOnly Property cbmpetbc() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetbc")
            End Get
        End Property

        Friend ReadOnly Property cbmpetbd() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetbd")
            End Get
        End Property

        Friend ReadOnly Property cbmpetbe() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetbe")
            End Get
        End Property

        Friend ReadOnly Property cbmpetbf() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetbf")
            End Get
        End Property

        Friend ReadOnly Property cbmpetc0() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetc0")
            End Get
        End Property

        Friend ReadOnly Property cbmpetc1() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetc1")
            End Get
        End Property

        Friend ReadOnly Property cbmpetc2() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetc2")
            End Get
        End Property

        Friend ReadOnly Property cbmpetc3() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetc3")
            End Get
        End Property

        Friend ReadOnly Property cbmpetc4() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetc4")
            End Get
        End Property

        Friend ReadOnly Property cbmpetc5() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetc5")
            End Get
        End Property

        Friend ReadOnly Property cbmpetc6() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetc6")
            End Get
        End Property

        Friend ReadOnly Property cbmpetc7() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetc7")
            End Get
        End Property

        Friend ReadOnly Property cbmpetc8() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetc8")
            End Get
        End Property

        Friend ReadOnly Property cbmpetc9() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetc9")
            End Get
        End Property

        Friend ReadOnly Property cbmpetca() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetca")
            End Get
        End Property

        Friend ReadOnly Property cbmpetcb() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetcb")
            End Get
        End Property

        Friend ReadOnly Property cbmpetcc() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetcc")
            End Get
        End Property

        Friend ReadOnly Property cbmpetcd() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetcd")
            End Get
        End Property

        Friend ReadOnly Property cbmpetce() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetce")
            End Get
        End Property

        Friend ReadOnly Property cbmpetcf() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetcf")
            End Get
        End Property

        Friend ReadOnly Property cbmpetd0() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetd0")
            End Get
        End Property

        Friend ReadOnly Property cbmpetd0r() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetd0r")
            End Get
        End Property

        Friend ReadOnly Property cbmpetd1() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetd1")
            End Get
        End Property

        Friend ReadOnly Property cbmpetd2() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetd2")
            End Get
        End Property

        Friend ReadOnly Property cbmpetd3() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetd3")
            End Get
        End Property

        Friend ReadOnly Property cbmpetd4() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetd4")
            End Get
        End Property

        Friend ReadOnly Property cbmpetd5() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetd5")
            End Get
        End Property

        Friend ReadOnly Property cbmpetd6() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetd6")
            End Get
        End Property

        Friend ReadOnly Property cbmpetd7() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetd7")
            End Get
        End Property

        Friend ReadOnly Property cbmpetd8() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetd8")
            End Get
        End Property

        Friend ReadOnly Property cbmpetd9() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetd9")
            End Get
        End Property

        Friend ReadOnly Property cbmpetda() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetda")
            End Get
        End Property

        Friend ReadOnly Property cbmpetdb() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetdb")
            End Get
        End Property

        Friend ReadOnly Property cbmpetdc() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetdc")
            End Get
        End Property

        Friend ReadOnly Property cbmpetdd() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetdd")
            End Get
        End Property

        Friend ReadOnly Property cbmpetdeu() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetdeu")
            End Get
        End Property

        Friend ReadOnly Property cbmpetdfu() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("cbmpetdfu")
            End Get
        End Property

        Friend ReadOnly Property CharEdit() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("CharEdit")
            End Get
        End Property

        Friend ReadOnly Property CloseProject() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("CloseProject")
            End Get
        End Property

        Friend ReadOnly Property CodeSnippet() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("CodeSnippet")
            End Get
        End Property

        Friend ReadOnly Property collapse() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("collapse")
            End Get
        End Property

        Friend ReadOnly Property comment() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("comment")
            End Get
        End Property

        Friend ReadOnly Property CopyHS() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("CopyHS")
            End Get
        End Property

        Friend ReadOnly Property CutHS() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("CutHS")
            End Get
        End Property

        Friend ReadOnly Property D64() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("D64")
            End Get
        End Property

        Friend ReadOnly Property DeleteHS() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("DeleteHS")
            End Get
        End Property

        Friend ReadOnly Property Edit_RedoHS() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Edit_RedoHS")
            End Get
        End Property

        Friend ReadOnly Property Edit_UndoHS() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Edit_UndoHS")
            End Get
        End Property

        Friend ReadOnly Property EditTableHS() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("EditTableHS")
            End Get
        End Property

        Friend ReadOnly Property Existing() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Existing")
            End Get
        End Property

        Friend ReadOnly Property expand() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("expand")
            End Get
        End Property

        Friend ReadOnly Property FindHS() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("FindHS")
            End Get
        End Property

        Friend ReadOnly Property findinfiles1() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("findinfiles1")
            End Get
        End Property

        Friend ReadOnly Property GenAndLaunch() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("GenAndLaunch")
            End Get
        End Property

        Friend ReadOnly Property GenBASICLoader() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("GenBASICLoader")
            End Get
        End Property

        Friend ReadOnly Property GenCancel() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("GenCancel")
            End Get
        End Property

        Friend ReadOnly Property GenP00() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("GenP00")
            End Get
        End Property

        Friend ReadOnly Property GenPrg() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("GenPrg")
            End Get
        End Property

        Friend ReadOnly Property GenSYS() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("GenSYS")
            End Get
        End Property

        Friend ReadOnly Property GoToNextHS() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("GoToNextHS")
            End Get
        End Property

        Friend ReadOnly Property GoToPrevious() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("GoToPrevious")
            End Get
        End Property

        Friend ReadOnly Property Help() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Help")
            End Get
        End Property

        Friend ReadOnly Property HomeNet() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("HomeNet")
            End Get
        End Property

        Friend ReadOnly Property ImportBas() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("ImportBas")
            End Get
        End Property

        Friend ReadOnly Property ImportBin() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("ImportBin")
            End Get
        End Property

        Friend ReadOnly Property ImportSEQ() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("ImportSEQ")
            End Get
        End Property

        Friend ReadOnly Property Indent() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Indent")
            End Get
        End Property

        Friend ReadOnly Property MacroPlay() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("MacroPlay")
            End Get
        End Property

        Friend ReadOnly Property MacroRecord() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("MacroRecord")
            End Get
        End Property

        Friend ReadOnly Property memory() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("memory")
            End Get
        End Property

        Friend ReadOnly Property NewAsm() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("NewAsm")
            End Get
        End Property

        Friend ReadOnly Property NewBas() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("NewBas")
            End Get
        End Property

        Friend ReadOnly Property newitem() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("newitem")
            End Get
        End Property

        Friend ReadOnly Property openc128() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("openc128")
            End Get
        End Property

        Friend ReadOnly Property openc16() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("openc16")
            End Get
        End Property

        Friend ReadOnly Property openc64() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("openc64")
            End Get
        End Property

        Friend ReadOnly Property openHS() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("openHS")
            End Get
        End Property

        Friend ReadOnly Property openp4() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("openp4")
            End Get
        End Property

        Friend ReadOnly Property openPET() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("openPET")
            End Get
        End Property

        Friend ReadOnly Property openv20() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("openv20")
            End Get
        End Property

        Friend ReadOnly Property Options() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Options")
            End Get
        End Property

        Friend ReadOnly Property Outdent() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Outdent")
            End Get
        End Property

        Friend ReadOnly Property PasteHS() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("PasteHS")
            End Get
        End Property

        Friend ReadOnly Property PrintHS() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("PrintHS")
            End Get
        End Property

        Friend ReadOnly Property PrintPreviewHS() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("PrintPreviewHS")
            End Get
        End Property

        Friend ReadOnly Property properties() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("properties")
            End Get
        End Property

        Friend ReadOnly Property puzzle() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("puzzle")
            End Get
        End Property

        Friend ReadOnly Property ReformatCode() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("ReformatCode")
            End Get
        End Property

        Friend ReadOnly Property ReNumber() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("ReNumber")
            End Get
        End Property

        Friend ReadOnly Property replace() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("replace")
            End Get
        End Property

        Friend ReadOnly Property SaveAllHS() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("SaveAllHS")
            End Get
        End Property

        Friend ReadOnly Property saveHS() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("saveHS")
            End Get
        End Property

        Friend ReadOnly Property ScreenCodes() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("ScreenCodes")
            End Get
        End Property

        Friend ReadOnly Property SearchHelpHS() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("SearchHelpHS")
            End Get
        End Property

        Friend ReadOnly Property SID() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("SID")
            End Get
        End Property

        Friend ReadOnly Property SpriteEdit() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("SpriteEdit")
            End Get
        End Property

        Friend ReadOnly Property Tasklist() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Tasklist")
            End Get
        End Property

        Friend ReadOnly Property ToLower() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("ToLower")
            End Get
        End Property

        Friend ReadOnly Property ToUpper() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("ToUpper")
            End Get
        End Property

        Friend ReadOnly Property uncomment() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("uncomment")
            End Get
        End Property
    End Module
End Namespace
