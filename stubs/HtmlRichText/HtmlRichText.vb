' Stand-in for the HtmlRichText control library (HtmlRichText.HtmlRichTextBox), which no package
' registry serves. The program uses only the RichTextBox surface of it (New, Rtf, SaveFile), so the
' stand-in is a RichTextBox. Mono's RichTextBox writes letters beyond Latin-1 (Greek) as escapes no
' reader understands, so the stand-in saves the document it was given.
Namespace HtmlRichText
    Public Class HtmlRichTextBox
        Inherits System.Windows.Forms.RichTextBox

        Private Given As String

        Public Shadows Property Rtf As String
            Get
                Return MyBase.Rtf
            End Get
            Set(ByVal value As String)
                Given = value
                MyBase.Rtf = value
            End Set
        End Property

        Public Shadows Sub SaveFile(ByVal Path As String)
            If Given Is Nothing Then MyBase.SaveFile(Path) Else IO.File.WriteAllText(Path, Given)
        End Sub
    End Class
End Namespace
