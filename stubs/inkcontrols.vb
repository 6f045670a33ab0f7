' Stand-in for the pen-input edit boxes. The real ones need the Windows-only Tablet PC ink
' library; here each is a plain RichTextBox that takes typed input in place of ink.
Namespace Global.inkcontrols

    Public Class swInkEdit
        Inherits RichTextBox
    End Class

    Public Class swInkEditNumbers
        Inherits RichTextBox
    End Class

End Namespace
