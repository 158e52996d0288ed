''' <summary>
''' Shows a rich-text document (what's new in this version) that the caller loads into RichTextBox1.
''' </summary>
Public Class RTFPanel
End Class
