''' <summary>
''' Hosts an HTML editor for composing an email and then either sends it through an SMTP mailer or,
''' when the Outlook export setting is on, writes the content and recipients out for export. Load
''' sets the editor's default font and chooses the FTP target for images from a service row, falling
''' back to fixed values. Callers insert the signature, salutation or template text, upload images
''' and then call Send. Send creates the mailer on demand and subscribes OnMailComplete, which
''' unsubscribes, discards the mailer and, if anything was sent, writes records through the shared
''' recipients and attachments objects.
''' </summary>
Public Class SMTPForm
    Private RecipObj As Recipients3
    Private AttachmentObj As EmailAttachments
    Private SMTPMailer As SMTPMailer3
    ''' <summary>
    ''' Set by GetSignatureFromWeb, which clears it when no setting row exists, and handed to the
    ''' mailer in Send as mailInfo.WebSignature.
    ''' </summary>
    Private webSignatureFile As String = "" 'path to file local copy
    ''' <summary>
    ''' The recipients and attachments objects are kept for CreateRecords after sending; the bedo
    ''' argument is not stored.
    ''' </summary>
    Public Sub New(bedo As BusinessComponent, recip As Recipients3, Attach As EmailAttachments)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        RecipObj = recip
        AttachmentObj = Attach
    End Sub
    ''' <summary>
    ''' Raised when the editor's image button is clicked, so the owner of the form decides how to
    ''' react.
    ''' </summary>
    Public Event ImageAdded()
    Private Sub SMTPForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim sFontFamily As String = "Calibri" '<-- a "web-safe" font-family 
        Dim sFontSize As Object = "11"
        WinFormHtmlEditor1.Charset = "UTF-8"
        ' With the values above, this yields "FONT-SIZE: 11pt; ... FONT-FAMILY: 'Calibri'", so new
        ' or loaded content starts in 11pt Calibri.
        WinFormHtmlEditor1.BodyStyle = String.Format("FONT-SIZE: {0}pt; CURSOR: default; FONT-FAMILY: '{1}'; BACKGROUND-COLOR: transparent", sFontSize, sFontFamily)
        '<-- set default font-style for loading/new files
        Dim varr() As DataRow = RRdata.dtServices.Select("ServiceType=45")
        ' Only the first service row of type 45 is used; if there is none, the fixed base URL and
        ' FTP values below apply.
        If varr.Length = 0 Then
            WinFormHtmlEditor1.Content.UpdateBaseUrl("https://images.example/db/Images")
            With WinFormHtmlEditor1.Options
                .FTPSettingsForRemoteResources.Host = "ftp.images.example"
                .FTPSettingsForRemoteResources.Password = "FTP_PASSWORD_PLACEHOLDER"
                .FTPSettingsForRemoteResources.Port = 21
                .FTPSettingsForRemoteResources.RemoteFolderPath = "db/images"
                .FTPSettingsForRemoteResources.UrlOfTheRemoteFolderPath = "https://images.example/db/images"
                .FTPSettingsForRemoteResources.UserName = "FTP_USERNAME_PLACEHOLDER"
            End With
        Else
            ' Service columns are reused: Description gives both the base URL and the remote
            ' folder URL, ConnectionString the host, UsersLicenced the port, Status the folder and
            ' LogonName the user. CInt throws if UsersLicenced is not numeric.
            WinFormHtmlEditor1.Content.UpdateBaseUrl(varr(0)("Description").ToString)
            With WinFormHtmlEditor1.Options
                .FTPSettingsForRemoteResources.Host = varr(0)("ConnectionString").ToString
                .FTPSettingsForRemoteResources.Password = varr(0)("Password").ToString
                .FTPSettingsForRemoteResources.Port = CInt(varr(0)("UsersLicenced"))
                .FTPSettingsForRemoteResources.RemoteFolderPath = varr(0)("Status").ToString
                .FTPSettingsForRemoteResources.UrlOfTheRemoteFolderPath = varr(0)("Description").ToString
                .FTPSettingsForRemoteResources.UserName = varr(0)("LogonName").ToString
            End With
        End If
    End Sub

    Private Sub WinFormHtmlEditor1_StatusChanged(sender As Object, e As SpiceLogic.HtmlEditorControl.Domain.BOs.EditorEventArgs.StatusChangedEventArgs) Handles WinFormHtmlEditor1.StatusChanged
        ' The check ignores case. Messages starting with "starting" are skipped, and only those
        ' starting with "success" show the prompt.
        If Not e.StatusMessage.ToLower.StartsWith("starting") Then
            If e.StatusMessage.ToLower.StartsWith("success") Then
                MessageBox.Show("Images uploaded to web site - you can now Send")
            End If
        End If
    End Sub
    Public Sub UpLoadImages()
        Try
            ' The asynchronous call is not awaited, so the Catch sees only errors raised while
            ' starting it; a success status is reported through the StatusChanged handler.
            WinFormHtmlEditor1.Content.FTPUploadLocalImagesAndUpdateHtmlWithAbsoluteUrlsAsync()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Public Sub GetSignatureFromWeb()

        ' The settings row with Id 214 holds the signature path in StrValue1.
        Dim varr() As DataRow = DirectCast(RSObjectModel.Application.CustomTables, System.Data.DataSet).Tables("Settings").Select("Id=214")
        If varr.Length = 0 Then
            webSignatureFile = ""
            Exit Sub
        End If
        webSignatureFile = varr(0)("StrValue1").ToString 'path to file local copy
        ' The extension test is case-sensitive, so "sig.doc" is skipped but "sig.DOCX" would be
        ' inserted as an image at the end of the content.
        If Not (webSignatureFile.EndsWith("docx") Or webSignatureFile.EndsWith("doc")) Then
            WinFormHtmlEditor1.Caret.SetCaretAtEnd()
            ' Each "!" becomes a double quote, so the path C:\sig.png gives <img alt=""
            ' src="C:\sig.png" />.
            Dim tempStr As String = String.Format("<img alt=!! src=!{0}! />", webSignatureFile).Replace("!", Chr(34))
            WinFormHtmlEditor1.Content.InsertHtml(tempStr, False)
        End If
    End Sub
    Public Sub AddSalutation(salute As String)
        WinFormHtmlEditor1.Content.InsertText(salute)
    End Sub
    Public Sub TemplateSelected(filename As String)
        ' Extensions match regardless of case, and files are read from the Templates\Emails
        ' folder. A .txt file goes in as plain text and a .html or .htm file as HTML.
        If filename.ToLower.EndsWith(".txt") Then
            WinFormHtmlEditor1.Content.InsertText(RRdata.DataFiles.GetFileAsString("Templates\Emails\" & filename))
        ElseIf filename.ToLower.EndsWith(".html") Or filename.ToLower.EndsWith(".htm") Then
            WinFormHtmlEditor1.Content.InsertHtml(RRdata.DataFiles.GetFileAsString("Templates\Emails\" & filename), False)
        Else
            MessageBox.Show("Template file must be of type html for SMTP")
        End If
    End Sub
    Public Sub Send(ByRef mailInfo As MailData)
        ' In export mode the body text is saved first and no SMTP mailer or log records are
        ' involved.
        If DirectCast(RSObjectModel.Application.Settings, Settings).ExportEmailsForOutlook Then
            Dim tempFileForContent = IO.Path.GetTempFileName()
            'need to save content as it cannot be obtained when called on completion of the save
            Dim content As String = WinFormHtmlEditor1.Content.GetBodyText
            IO.File.WriteAllText(tempFileForContent, content)
            mailInfo.ContentTextFile = tempFileForContent
            ExportEmails(mailInfo)
            Exit Sub
        End If
        mailInfo.WebSignature = webSignatureFile
        If SMTPMailer Is Nothing Then SMTPMailer = New SMTPMailer3
        mailInfo.HTMLEditor = WinFormHtmlEditor1
        Try
            ' The handler is subscribed in each branch before sending, so the completion event
            ' reaches OnMailComplete whichever method runs.
            If mailInfo.IndividualEmails Then
                AddHandler SMTPMailer.MailComplete, AddressOf OnMailComplete
                SMTPMailer.SendMultiEmails(mailInfo)
            Else
                AddHandler SMTPMailer.MailComplete, AddressOf OnMailComplete
                SMTPMailer.SendOneEmail(mailInfo)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub ExportEmails(ByRef mailinfo As MailData)
        Try
            Dim userLogon As DataRow = RRdata.dtUsers.Rows.Find(RRdata.userId)

            ' If any settings row has Id 239, the export needs the add-in and quietly stops when
            ' the add-in is absent.
            If RRdata.dtSettings.Select().Count(Function(x) x("Id") = 239) > 0 Then
                If Not (New CheckAddIn).IsAddInPresent() Then
                    Exit Sub
                End If
            End If

            ' SendAs starts as "Ind". BCC is checked after CC, so it wins when both are set.
            Dim outlookExportmailer As New EMailExporter With {.Account = userLogon("Email").ToString, .Preview = mailinfo.Preview, .SendAs = "Ind", .Subject = mailinfo.Subject, .ContentTextFilePath = mailinfo.ContentTextFile}
            If mailinfo.CC Then
                outlookExportmailer.SendAs = "CC"
            End If
            If mailinfo.BCC Then
                outlookExportmailer.SendAs = "BCC"
            End If

            ' The full document HTML goes to a second temp file, separate from the body-text file
            ' written in Send.
            Dim exporttempfile As String = IO.Path.GetTempFileName()
            WinFormHtmlEditor1.Content.SaveDocumentHtmlToFile(exporttempfile)
            outlookExportmailer.ContentFilePath = exporttempfile
            outlookExportmailer.LiteRecipients(mailinfo.RecipientsList)

            outlookExportmailer.Attachments(mailinfo.AttachmentsObj.AttachedFiles)

            ' Green dots appear only when the JSON file is created successfully.
            If outlookExportmailer.CreateJsonFile() Then RecipObj.ShowGreenDots()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub OnMailComplete(count As Integer, ByRef mailinfo As MailData)
        ' The handler is removed and the mailer dropped before any records are written, so the
        ' next Send builds a fresh mailer.
        RemoveHandler SMTPMailer.MailComplete, AddressOf OnMailComplete
        SMTPMailer.CloseDown()
        SMTPMailer = Nothing
        ' Records are written only for a positive count, but the message always shows, e.g. "0
        ' E-Mails sent".
        If count > 0 Then CreateRecords(mailinfo)
        MessageBox.Show(count.ToString & " E-Mails sent")
    End Sub
    ''' <summary>
    ''' Records are written in this order: logs with subject and body, attachment journals for the
    ''' recipients, journals, then callbacks when requested.
    ''' </summary>
    Private Sub CreateRecords(mailInfo As MailData)
        '*** Create Log records instance and core log record
        Me.RecipObj.CreateLogs(mailInfo.Subject, WinFormHtmlEditor1.Content.GetBodyText)

        '*** Attachment Journal records
        AttachmentObj.CreateAttachedJournalRecords(RecipObj)

        '*** Create Journal
        RecipObj.CreateJournals()

        '*** creates any call backs required by email senders
        If mailInfo.CreateCallBacks Then
            RecipObj.CreateCallBacks(mailInfo.Subject)
        End If
    End Sub
    ''' <summary>
    ''' Always returns True. The editor is disposed, so the form cannot compose again after this
    ''' call.
    ''' </summary>
    Public Function CloseDown() As Boolean
        RecipObj = Nothing
        AttachmentObj = Nothing
        SMTPMailer = Nothing
        Me.WinFormHtmlEditor1.Dispose()
        Return True
    End Function

    Private Sub WinFormHtmlEditor1_BtnImage_Click(sender As Object, e As EventArgs) Handles WinFormHtmlEditor1.BtnImage.Click
        RaiseEvent ImageAdded()
    End Sub
End Class
