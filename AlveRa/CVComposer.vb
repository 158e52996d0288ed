' Shows a contact's CV from the file server in a rich-edit control and can write edits back when
' the tab closes. ShowCV loads a temporary copy of the file and remembers its reference.
' CloseQuery uses that reference to choose both the save format and the target file, so ShowCV
' must run first.
Imports DevExpress.XtraRichEdit

''' <summary>
''' CV Composer tab: shows a contact's CV from the file store for editing.
''' </summary>
Public Class CVComposer

    Public Property ContactId As String
    Private cvFile As String

    Public Property DisplayName As String
        Get
            Return Label1.Text
        End Get
        Set(value As String)
            Label1.Text = value
        End Set
    End Property

    Public Sub ShowCV(ByVal fileRef As String)
        cvFile = fileRef
        Dim tempFile As String = RRdata.FileServer.ToTempFile(fileRef)
        If tempFile Is Nothing Then
            MessageBox.Show("CV file not found")
            Return
        End If
        Try
            ' With Undefined, the control works out the format itself. The temporary copy is
            ' deleted even if loading throws, and the exception still reaches the caller.
            RichEditControl1.Document.LoadDocument(tempFile, DocumentFormat.Undefined)
        Finally
            IO.File.Delete(tempFile)
        End Try
    End Sub

    ''' <summary>
    ''' True when the tab may close: a changed CV is written back to its file after asking.
    ''' </summary>
    Public Function CloseQuery() As Boolean
        If Not RichEditControl1.Modified Then Return True
        Dim answer As DialogResult = MessageBox.Show("Do you want to save changes to the CV ?", "Close CV Composer", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        ' Cancel keeps the tab open, while No lets it close and drops the edits.
        If answer = DialogResult.Cancel Then Return False
        If answer = DialogResult.No Then Return True
        Dim format As DocumentFormat = DocumentFormat.Rtf
        ' The format follows the stored file's extension: cv.docx is saved as OpenXml and cv.txt
        ' as plain text, and every other extension is saved as RTF.
        Select Case IO.Path.GetExtension(cvFile).ToLower
            Case ".txt" : format = DocumentFormat.PlainText
            Case ".docx" : format = DocumentFormat.OpenXml
        End Select
        Dim tempFile As String = IO.Path.GetTempFileName()
        RichEditControl1.Document.SaveDocument(tempFile, format)
        Dim saved As Boolean = RRdata.FileServer.SaveToFileServer(tempFile, cvFile)
        IO.File.Delete(tempFile)
        ' A failed save returns False, so the tab stays open.
        Return saved
    End Function

End Class
