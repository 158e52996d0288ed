''' <summary>
''' The candidate's CV summary: the rich-text copy of its CV (attachment type 4) from the file
''' server. It is read-only unless the settings allow editing CVs; edits are written back to the
''' summary file when the data object ends its edits.
''' </summary>
Public Class C2Summary
    Private Datasource As BusinessComponent
    Private contactId As String

    Public Property SummaryFile As String

    Public Sub New(ByVal Id As String)
        InitializeComponent()
        contactId = Id
        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        Datasource.EditStart(Me)
        RichTextBox1.ReadOnly = Not CType(RSObjectModel.Application.Settings, Settings).AllowEditCV
    End Sub

    ''' <summary>
    ''' Shows the contact's latest summary from the data object's attachments, or nothing.
    ''' </summary>
    Public Sub OpenContact(ByVal Id As String)
        contactId = Id
        SummaryFile = Nothing
        RichTextBox1.Clear()
        Dim summaries() As DataRow = Datasource.AttachmentsTable.Select(String.Format("Id = '{0}' AND AttachmentType = 4", Id.Replace("'", "''")), "DateAttached DESC")
        If summaries.Length = 0 Then Exit Sub
        Dim tempFile As String = RRdata.FileServer.ToTempFile(summaries(0)("Ref").ToString)
        If tempFile Is Nothing Then Exit Sub
        Datasource.AddToDeleteList(tempFile)
        If LoadCV(RichTextBox1, tempFile) Then SummaryFile = summaries(0)("Ref").ToString
        RichTextBox1.Modified = False
    End Sub

    ''' <summary>
    ''' Shows a CV file in the box: RTF as it is, Word, text and HTML files converted to RTF first.
    ''' False when the file is of another kind or cannot be read.
    ''' </summary>
    Friend Shared Function LoadCV(ByVal box As RichTextBox, ByVal file As String) As Boolean
        Dim format As DevExpress.XtraRichEdit.DocumentFormat
        Select Case IO.Path.GetExtension(file).ToLower
            Case ".rtf"
                format = DevExpress.XtraRichEdit.DocumentFormat.Rtf
            Case ".docx"
                format = DevExpress.XtraRichEdit.DocumentFormat.OpenXml
            Case ".doc"
                format = DevExpress.XtraRichEdit.DocumentFormat.Doc
            Case ".txt"
                format = DevExpress.XtraRichEdit.DocumentFormat.PlainText
            Case ".htm", ".html"
                format = DevExpress.XtraRichEdit.DocumentFormat.Html
            Case Else
                Return False
        End Select
        Dim rtfFile As String = IO.Path.GetTempFileName()
        Try
            Using rsd As New DevExpress.XtraRichEdit.RichEditDocumentServer
                rsd.Document.LoadDocument(file, format)
                rsd.Document.SaveDocument(rtfFile, DevExpress.XtraRichEdit.DocumentFormat.Rtf)
            End Using
            box.LoadFile(rtfFile)
            Return True
        Catch
            Return False
        Finally
            IO.File.Delete(rtfFile)
        End Try
    End Function

    Public Sub EndEdit()
        If Not RichTextBox1.Modified OrElse String.IsNullOrEmpty(SummaryFile) Then Exit Sub
        RRdata.DataFiles.SaveStringToFile(RichTextBox1.Rtf, SummaryFile)
        RichTextBox1.Modified = False
    End Sub
End Class
