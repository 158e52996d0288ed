' Wraps a DevExpress rich-edit control that callers can reach directly. OpenFile loads a document
' with its format left Undefined for the control to work out, and GetBodyText returns the plain
' text. The two Get...File helpers write the current content to a new temp file and return its
' path.
Imports System.IO
Imports DevExpress.XtraRichEdit

''' <summary>
''' The e-mailer's word-type content editor. Saved copies go to the temp folder; the caller
''' deletes them.
''' </summary>
Public Class RichTextEditor

    Public ReadOnly Property RichEditControl As RichEditControl
        Get
            Return RichEditControl1
        End Get
    End Property

    Public Sub OpenFile(ByVal fileName As String)
        RichEditControl1.Document.LoadDocument(fileName, DocumentFormat.Undefined)
    End Sub

    Public Function GetBodyText() As String
        Return RichEditControl1.Text
    End Function

    Public Function GetSavedDocFile() As String
        Dim fileName As String = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString & ".rtf")
        RichEditControl1.Document.SaveDocument(fileName, DocumentFormat.Rtf)
        Return fileName
    End Function

    Public Function GetContentTextFile() As String
        ' GetTempFileName creates an empty temp file, which the plain text then overwrites, so no
        ' formatting is kept.
        Dim fileName As String = Path.GetTempFileName
        File.WriteAllText(fileName, RichEditControl1.Text)
        Return fileName
    End Function

End Class
