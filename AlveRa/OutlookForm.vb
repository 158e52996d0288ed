' Holds the body of an e-mail in a rich edit control, filled from text, a file or a server
' template, and sends it. Send saves the body to a temporary RTF file, adds GDPR settings when
' they are needed and missing, and has OutlookMailer3 send personal mails or copies. When any mail
' went, the Recipients3 object writes logs, journals and call-backs, and the attachments object
' journals its files against the same recipients. CloseDown deletes attachment temp files and
' disposes the editor, so it comes after any Send.
Imports System.IO
Imports DevExpress.XtraRichEdit

''' <summary>
''' Emailer3's document-mode content: the body is edited here and sent through Outlook
''' (OutlookMailer3) as a Word-type content file; sent recipients are then logged and journalled.
''' </summary>
Public Class OutlookForm
    Private RecipObj As Recipients3
    Private AttachmentsObj As EmailAttachments

    Public Sub New(ByVal bedo As BusinessComponent, ByVal recips As Recipients3, ByVal attachments As EmailAttachments)
        InitializeComponent()
        RecipObj = recips
        AttachmentsObj = attachments
    End Sub

    Public Sub AddBody(ByVal text As String)
        RichEditControl1.Text &= text
    End Sub

    Public Sub AddBodyFromFile(ByVal fileName As String)
        ' Undefined leaves the format for the control to work out from the file.
        RichEditControl1.Document.LoadDocument(fileName, DocumentFormat.Undefined)
    End Sub

    Public Sub ClearContent()
        RichEditControl1.Text = ""
    End Sub

    Public Sub AddSalutation(ByVal salute As String)
        ' The caret's own document is edited inside an update block, so the salutation lands at
        ' the cursor.
        Dim caret = RichEditControl1.Document.CaretPosition
        Dim doc = caret.BeginUpdateDocument()
        doc.InsertText(caret, salute)
        caret.EndUpdateDocument(doc)
    End Sub

    Public Sub TemplateSelected(ByVal templateName As String)
        Dim tempFile As String = RRdata.FileServer.ToTempFile("Templates\Emails\" & templateName)
        ' A Nothing path from the file server is taken as a missing template.
        If tempFile Is Nothing Then
            MessageBox.Show("Template file not found")
            Return
        End If
        AddBodyFromFile(tempFile)
        ' The temporary copy is deleted once its content is loaded.
        File.Delete(tempFile)
    End Sub

    ''' <summary>
    ''' Saves the content as a new e-mail template (managers only) and returns its file name, or
    ''' Nothing when none was saved.
    ''' </summary>
    Public Function NewTemplate() As String
        If Not CType(RSObjectModel.Application.Settings, Settings).IsManager() Then
            MessageBox.Show("You must be logged in as a Manager to create email templates")
            Return Nothing
        End If
        Dim name As String = InputBox("Enter file name for new Email Template file", "Add Template")
        ' A cancelled or empty input returns "" and nothing is saved.
        If name = "" Then Return Nothing
        ' The same name forms the server path and the return value, e.g. "Welcome" gives
        ' Templates\Emails\Welcome.rtf and returns "Welcome.rtf".
        Dim tempFile As String = Path.Combine(Path.GetTempPath, name & ".rtf")
        RichEditControl1.Document.SaveDocument(tempFile, DocumentFormat.Rtf)
        Dim saved As Boolean = RRdata.FileServer.SaveToFileServer(tempFile, "Templates\Emails\" & name & ".rtf")
        File.Delete(tempFile)
        Return If(saved, name & ".rtf", Nothing)
    End Function

    Public Sub Send(ByVal mailInfo As MailData)
        ' A GUID name keeps the content files of separate sends apart.
        Dim contentFile As String = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString & ".rtf")
        RichEditControl1.Document.SaveDocument(contentFile, DocumentFormat.Rtf)
        mailInfo.ContentFile = contentFile
        ' Credentials are fetched only for a GDPR mail without settings; if none come back,
        ' GDPRObj stays Nothing.
        If mailInfo.IsGDPR AndAlso mailInfo.GDPRObj Is Nothing Then
            Dim g As EmailItem = New GetGDPRCredentials().GetCredentials()
            If g IsNot Nothing Then mailInfo.GDPRObj = New GDPRSettings With {.SiteCode = g.SiteCode, .CompanyName = g.CompanyName, .AcceptUrl = g.AcceptUrl, .DeclineUrl = g.DeclineUrl, .UnsubscribeUrl = g.UnsubscribeUrl, .Domain = g.Domain}
        End If
        Dim mailer As New OutlookMailer3
        ' IndividualEmails picks one mail per recipient over copies; count is the number the
        ' mailer reports as sent.
        Dim count As Integer = If(mailInfo.IndividualEmails, mailer.SendPersonal(mailInfo), mailer.SendCopies(mailInfo))
        mailer.Close()
        If count = 0 Then
            MessageBox.Show("There were no E-Mails sent")
            Return
        End If
        ' A non-empty LogSubject replaces the mail subject in logs and call-backs.
        Dim subject As String = If(String.IsNullOrEmpty(mailInfo.LogSubject), mailInfo.Subject, mailInfo.LogSubject)
        ' Logs get the plain text of the body, not the RTF.
        RecipObj.CreateLogs(subject, RichEditControl1.Text)
        RecipObj.CreateJournals()
        AttachmentsObj.CreateAttachedJournalRecords(RecipObj)
        If mailInfo.CreateCallBacks Then RecipObj.CreateCallBacks(subject)
        MessageBox.Show(count.ToString & " E-Mails sent")
    End Sub

    Public Sub CloseDown()
        AttachmentsObj.DeleteAllTempFiles()
        RichEditControl1.Dispose()
    End Sub

End Class
