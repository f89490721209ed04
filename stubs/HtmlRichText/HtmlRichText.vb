' Stand-in for the HtmlRichText control library (HtmlRichText.HtmlRichTextBox), which no package
' registry serves. The program uses only the RichTextBox surface of it (New, Rtf, SaveFile), so the
' stand-in is a plain RichTextBox.
Namespace HtmlRichText
    Public Class HtmlRichTextBox
        Inherits System.Windows.Forms.RichTextBox
    End Class
End Namespace
