''' <summary>
''' The program's name for the library's rich text box (FullScreenNew's Designer names it
''' CytaLio.RichTextBoxPrintCtrl): one class serves both parts, so a box made here can be handed
''' to TextToPictureBox.
''' </summary>
Public Class RichTextBoxPrintCtrl
    Inherits pmlink.ExtendedRichTextBox.RichTextBoxPrintCtrl
End Class
