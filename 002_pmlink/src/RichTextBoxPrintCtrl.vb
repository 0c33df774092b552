Namespace ExtendedRichTextBox
    ''' <summary>
    ''' The rich text box that chord sheets and notes are kept in and read from.
    ''' </summary>
    Public Class RichTextBoxPrintCtrl
        Inherits RichTextBox
    End Class
End Namespace
