' Groups icon descriptors into nested classes by category, with each icon exposed as a shared
' dbIconInfo property. Callers can write dbIcons.Editor.bold without creating any instance. Editor
' fills its properties in a shared constructor that passes a Font Awesome CSS class string to
' dbIconInfo, so the values exist as soon as any Editor member is first touched. Currency, in this
' part of the partial class, only declares its properties and assigns none of them. The properties
' are shared and writable, so reassigning one changes that icon for every caller in the
' application domain.
Partial Public Class dbIcons
    Partial Public Class Currency
        ''' <summary>
        ''' Each name is its own independent shared property, so setting one, such as euro, leaves
        ''' the similarly named eur untouched, and the same holds for rub, ruble and rouble.
        ''' </summary>
        Public Shared Property btc As dbIconInfo
        Public Shared Property cny As dbIconInfo
        Public Shared Property dollar As dbIconInfo
        Public Shared Property eur As dbIconInfo
        Public Shared Property euro As dbIconInfo
        Public Shared Property gbp As dbIconInfo
        Public Shared Property gg As dbIconInfo
        Public Shared Property ils As dbIconInfo
        Public Shared Property inr As dbIconInfo
        Public Shared Property jpy As dbIconInfo
        Public Shared Property krw As dbIconInfo
        Public Shared Property money As dbIconInfo
        Public Shared Property rmb As dbIconInfo
        Public Shared Property rouble As dbIconInfo
        Public Shared Property rub As dbIconInfo
        Public Shared Property ruble As dbIconInfo
        Public Shared Property rupee As dbIconInfo
        Public Shared Property shekel As dbIconInfo
        Public Shared Property sheqel As dbIconInfo
        ''' <summary>
        ''' Brackets escape try because Try is a reserved Visual Basic keyword and could not
        ''' otherwise name a property.
        ''' </summary>
        Public Shared Property [try] As dbIconInfo
        Public Shared Property usd As dbIconInfo
        Public Shared Property won As dbIconInfo
        Public Shared Property yen As dbIconInfo
    End Class


    Public Class Editor
        ''' <summary>
        ''' Visual Basic runs this constructor once, before the first access to any shared member of
        ''' Editor, so a property read never sees an unassigned value unless code has overwritten
        ''' it. Each string pairs the base class "fa" with one icon class. The property name is that
        ''' icon class with the "fa-" prefix dropped and hyphens turned into underscores, for
        ''' example "fa fa-align-center" becomes align_center.
        ''' </summary>
        Shared Sub New()
            align_center = New dbIconInfo("fa fa-align-center")
            align_justify = New dbIconInfo("fa fa-align-justify")
            align_left = New dbIconInfo("fa fa-align-left")
            align_right = New dbIconInfo("fa fa-align-right")
            bold = New dbIconInfo("fa fa-bold")
            chain = New dbIconInfo("fa fa-chain")
            chain_broken = New dbIconInfo("fa fa-chain-broken")
            clipboard = New dbIconInfo("fa fa-clipboard")
            columns = New dbIconInfo("fa fa-columns")
            copy = New dbIconInfo("fa fa-copy")
            cut = New dbIconInfo("fa fa-cut")
            dedent = New dbIconInfo("fa fa-dedent")
            eraser = New dbIconInfo("fa fa-eraser")
            file = New dbIconInfo("fa fa-file")
            ' Where the icon class ends in the "-o" outline variant and a plain class of the same
            ' stem sits beside it, the property gets a "_2" suffix instead. So "fa fa-file-o" is
            ' file_2 and "fa fa-file-text-o" is file_text_2, while files and floppy keep no
            ' suffix.
            file_2 = New dbIconInfo("fa fa-file-o")
            file_text = New dbIconInfo("fa fa-file-text")
            file_text_2 = New dbIconInfo("fa fa-file-text-o")
            files = New dbIconInfo("fa fa-files-o")
            floppy = New dbIconInfo("fa fa-floppy-o")
            font = New dbIconInfo("fa fa-font")
            header = New dbIconInfo("fa fa-header")
            indent = New dbIconInfo("fa fa-indent")
            italic = New dbIconInfo("fa fa-italic")
            link = New dbIconInfo("fa fa-link")
            list = New dbIconInfo("fa fa-list")
            ' list_2 applies the same suffix rule to the "-alt" class name, keeping it apart from
            ' the plain list property above.
            list_2 = New dbIconInfo("fa fa-list-alt")
            list_ol = New dbIconInfo("fa fa-list-ol")
            list_ul = New dbIconInfo("fa fa-list-ul")
            outdent = New dbIconInfo("fa fa-outdent")
            paperclip = New dbIconInfo("fa fa-paperclip")
            paragraph = New dbIconInfo("fa fa-paragraph")
            paste = New dbIconInfo("fa fa-paste")
            repeat = New dbIconInfo("fa fa-repeat")
            rotate_left = New dbIconInfo("fa fa-rotate-left")
            rotate_right = New dbIconInfo("fa fa-rotate-right")
            save = New dbIconInfo("fa fa-save")
            scissors = New dbIconInfo("fa fa-scissors")
            strikethrough = New dbIconInfo("fa fa-strikethrough")
            subscript = New dbIconInfo("fa fa-subscript")
            superscript = New dbIconInfo("fa fa-superscript")
            table = New dbIconInfo("fa fa-table")
            text_height = New dbIconInfo("fa fa-text-height")
            text_width = New dbIconInfo("fa fa-text-width")
            th = New dbIconInfo("fa fa-th")
            th_large = New dbIconInfo("fa fa-th-large")
            th_list = New dbIconInfo("fa fa-th-list")
            underline = New dbIconInfo("fa fa-underline")
            undo = New dbIconInfo("fa fa-undo")
            unlink = New dbIconInfo("fa fa-unlink")
        End Sub

        ''' <summary>
        ''' These are auto-implemented shared properties with public setters. The shared constructor
        ''' assigns them, but any code may replace an entry later. Because there is one copy per
        ''' application domain, that change is seen by every caller.
        ''' </summary>
        Public Shared Property align_center As dbIconInfo
        Public Shared Property align_justify As dbIconInfo
        Public Shared Property align_left As dbIconInfo
        Public Shared Property align_right As dbIconInfo
        Public Shared Property bold As dbIconInfo
        Public Shared Property chain As dbIconInfo
        Public Shared Property chain_broken As dbIconInfo
        Public Shared Property clipboard As dbIconInfo
        Public Shared Property columns As dbIconInfo
        Public Shared Property copy As dbIconInfo
        Public Shared Property cut As dbIconInfo
        Public Shared Property dedent As dbIconInfo
        Public Shared Property eraser As dbIconInfo
        Public Shared Property file As dbIconInfo
        Public Shared Property file_2 As dbIconInfo
        Public Shared Property file_text As dbIconInfo
        Public Shared Property file_text_2 As dbIconInfo
        Public Shared Property files As dbIconInfo
        Public Shared Property floppy As dbIconInfo
        Public Shared Property font As dbIconInfo
        Public Shared Property header As dbIconInfo
        Public Shared Property indent As dbIconInfo
        Public Shared Property italic As dbIconInfo
        Public Shared Property link As dbIconInfo
        Public Shared Property list As dbIconInfo
        Public Shared Property list_2 As dbIconInfo
        Public Shared Property list_ol As dbIconInfo
        Public Shared Property list_ul As dbIconInfo
        Public Shared Property outdent As dbIconInfo
        Public Shared Property paperclip As dbIconInfo
        Public Shared Property paragraph As dbIconInfo
        Public Shared Property paste As dbIconInfo
        Public Shared Property repeat As dbIconInfo
        Public Shared Property rotate_left As dbIconInfo
        Public Shared Property rotate_right As dbIconInfo
        Public Shared Property save As dbIconInfo
        Public Shared Property scissors As dbIconInfo
        Public Shared Property strikethrough As dbIconInfo
        Public Shared Property subscript As dbIconInfo
        Public Shared Property superscript As dbIconInfo
        Public Shared Property table As dbIconInfo
        Public Shared Property text_height As dbIconInfo
        Public Shared Property text_width As dbIconInfo
        Public Shared Property th As dbIconInfo
        Public Shared Property th_large As dbIconInfo
        Public Shared Property th_list As dbIconInfo
        Public Shared Property underline As dbIconInfo
        Public Shared Property undo As dbIconInfo
        Public Shared Property unlink As dbIconInfo
    End Class
End Class
