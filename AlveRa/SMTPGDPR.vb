' Shows an HTML email editor and sends what the user writes, either over SMTP or through the
' SendGrid API. Three constructors choose the mode: a single address with a template and subject,
' or an EmailItem whose recipient list is expanded at send time (both SMTP), or a single recipient
' with a BusinessComponent (SendGrid). Credentials come from the first row of the "Services"
' custom table with a matching ServiceType. The Shown handler fills the editor with the template
' and an optional signature. The first toolbar button builds and sends the message and closes with
' OK on success, and the second closes with Cancel.
Imports System.Deployment.Application
Imports System.IO
Imports SpiceLogic.WinHTMLEditor.WinForm
Imports System.Net.Mail

Public Class SMTPGDPR
    ''' <summary>
    ''' Only the SendGrid constructor sets this True, and the send button branches on it.
    ''' </summary>
    Private useSendGrid As Boolean = False
    Private sendGridAPI As String
    Private Datasource As BusinessComponent
    Private SMTPClient As SmtpClient
    Private myEMailAddr As String
    Private myName As String
    Private logOnName As String
    Private password As String
    Private serviceProvider As String
    Private recipientEmail As String
    Private recipientName As String
    Private fromEmail As String = ""
    Private RecipientObj As Recipients
    Private EmailItem As EmailItem = Nothing
    Private emailsCount As Integer
    Private mailMessage As System.Net.Mail.MailMessage
    Private index As Integer = 0
    Private isBulkEMail As Boolean
    Private templateFile As String
    Private acceptUrl As String
    Private declineUrl As String
    Private domain As String = ""
    Private siteCode As String
    Private company As String = "DrameNo"
    Private subject1 As String
    Private emailBody As String
    ''' <summary>
    ''' Reset at the start of each SendGrid attempt and set only on an accepted response, so the
    ''' send button knows whether to close the form.
    ''' </summary>
    Private sendGridSent As Boolean = False

    Sub New(ByVal recipient As String, ByVal template As String, ByVal subj As String)

        ' This call is required by the designer.
        InitializeComponent()

        useSendGrid = False
        isBulkEMail = False

        emailBody = template
        recipientEmail = recipient
        subject1 = subj
        ' Both send paths read the subject from TextBox1, so the user's edits replace subj.
        TextBox1.Text = subj

        GetCredentials()
    End Sub

    Sub New(ByRef item As EmailItem, ByVal template As String)

        ' This call is required by the designer.
        InitializeComponent()

        useSendGrid = False
        isBulkEMail = True

        emailBody = template
        Me.EmailItem = item
        ' A non-Nothing RecipientObj later selects list-based addressing; the single-address
        ' constructor leaves it Nothing.
        RecipientObj = Me.EmailItem.RecipientObj

        GetCredentials()
    End Sub

    Sub New(ByVal recipient As String, ByVal name As String, ByRef bedo As BusinessComponent)

        ' This call is required by the designer.
        InitializeComponent()
        Text = "Send E-Mail using SendGrid"

        useSendGrid = True
        recipientEmail = recipient
        recipientName = name
        Datasource = bedo
        ' When the SendGrid settings are missing, the result is set to Abort and the form closes
        ' inside the constructor, after the check has already told the user why.
        If GetSendGridCredentials() = False Then
            Me.DialogResult = DialogResult.Abort
            Me.Close()
        End If
    End Sub

    Private Function GetSendGridCredentials() As Boolean
        Dim dtServices As DataTable = RSObjectModel.Application.CustomTables.Tables("Services")
        ' Only the first matching row is used, and its ConnectionString holds the API key.
        Dim serviceRows As DataRow() = dtServices.Select("ServiceType=39")
        If serviceRows.Length = 0 Then
            MessageBox.Show("There is no Services record for the SendGrid Add In")
            Return False
        End If
        sendGridAPI = serviceRows(0)("ConnectionString").ToString
        If String.IsNullOrEmpty(sendGridAPI) Then
            MessageBox.Show("The Services record must have a SendGrid API key")
            Return False
        End If

        ' The sender address is the Email column of the single user row whose UserId equals the
        ' current RRdata.userId.
        fromEmail = RRdata.dtUsers.Select().SingleOrDefault(Function(p As DataRow) p("UserId") = RRdata.userId)("Email").ToString
        If String.IsNullOrEmpty(fromEmail) Then
            MessageBox.Show("Please add your email address to your user record in Add/Remove Users")
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Reads the first ServiceType 13 row: ConnectionString is the From address, LogonName and
    ''' Password are the SMTP login, and ServiceProvider is the host. With no row it only warns and
    ''' the fields stay Nothing, so a later SMTP send ends in the send handler's Catch.
    ''' </summary>
    Private Sub GetCredentials()

        Dim dtServices As DataTable = RSObjectModel.Application.CustomTables.Tables("Services")
        Dim serviceRows As DataRow() = dtServices.Select("ServiceType=13")
        If serviceRows.Length = 0 Then
            MessageBox.Show("There are no credentials for SMTP emailing.")
        Else
            myEMailAddr = serviceRows(0)("ConnectionString").ToString
            myName = serviceRows(0)("Description").ToString
            logOnName = serviceRows(0)("LogonName").ToString
            password = serviceRows(0)("Password").ToString
            serviceProvider = serviceRows(0)("ServiceProvider").ToString
        End If

    End Sub
    ''' <summary>
    ''' Charset and body style are set before the template is inserted; when a signature exists,
    ''' four line breaks separate it from the template.
    ''' </summary>
    Private Sub SMTPGDPR_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        WinFormHtmlEditor1.Charset = "UTF-8"
        Dim FontFamily As String = "Verdana"
        Dim FontSize = "10" '= 13px
        WinFormHtmlEditor1.BodyStyle = String.Format("FONT-SIZE: {0}pt; CURSOR: default; FONT-FAMILY: '{1}'; BACKGROUND-COLOR: transparent", FontSize, FontFamily)
        WinFormHtmlEditor1.Content.InsertHtml(emailBody, False)

        Dim signature As String = GetSignature()
        If Not String.IsNullOrEmpty(signature) Then
            WinFormHtmlEditor1.Content.InsertHtml("</br> </br> </br> </br>", False)
            WinFormHtmlEditor1.Content.InsertHtml(signature, False)
        End If

    End Sub

    Private Function GetSignature() As String
        ' Returns the text of the first file with a ".html" extension (any case), in the order
        ' GetFiles returns them. It returns an empty string when the folder is missing, empty, or
        ' has no such file.
        If Not Directory.Exists(RRdata.ConfigObject.DataFolder + "\Signatures") Then Return ""
        Dim dInfo As New DirectoryInfo(RRdata.ConfigObject.DataFolder + "\Signatures")
        Dim Files() As FileInfo = dInfo.GetFiles
        If Files.Length = 0 Then
            Return ""
        End If

        For Each file As FileInfo In Files
            If file.Extension.ToLower = ".html" Then
                Dim reader As New StreamReader(file.FullName)
                Dim text As String = reader.ReadToEnd
                reader.Close()
                reader.Dispose()
                Return text
            End If
        Next
        Return ""
    End Function

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click

        ' If the subject was empty or the send failed, the form stays open so the user can retry.
        If useSendGrid Then
            SendGridSendEmail()
            If Not sendGridSent Then Return
            Datasource = Nothing
            DialogResult = DialogResult.OK
            Me.Close()
            Return
        End If

        Try
            ' Builds the message from the editor with local images embedded, so pictures
            ' referenced from disk travel with the mail.
            mailMessage = WinFormHtmlEditor1.Content.GetEmailMessageWithLocalImagesEmbedded
            If RecipientObj Is Nothing Then
                mailMessage.To.Add(recipientEmail)
            Else
                ' EmailItem mode: the screened recipients go to To, CC or BCC as each is marked,
                ' as SMTPMailer sends a shared message.
                Dim mailList = RecipientObj.GetEMailList(EmailItem)
                ' Returning here still runs the Finally block, which disposes the message.
                If mailList Is Nothing Then Return
                For Each it As Recipient In mailList
                    ' Unmarked recipients are skipped. One flagged neither CC nor BCC goes to To,
                    ' and one flagged both is added to both CC and Bcc.
                    If Not it.Send Then Continue For
                    If Not it.CCItem And Not it.BCCItem Then mailMessage.To.Add(it.EmailAddr)
                    If it.CCItem Then mailMessage.CC.Add(it.EmailAddr)
                    If it.BCCItem Then mailMessage.Bcc.Add(it.EmailAddr)
                Next
            End If

            mailMessage.From = New MailAddress(myEMailAddr)
            ' The subject is encoded as UTF-8 so non-ASCII characters in TextBox1 survive.
            mailMessage.SubjectEncoding = System.Text.Encoding.UTF8
            mailMessage.Subject = TextBox1.Text
            SMTPClient = GetSMTPClient()
            If SMTPClient Is Nothing Then
                MessageBox.Show("SMTP error")
                DialogResult = DialogResult.Abort
                Me.Close()
                Return
            End If
            SMTPClient.Send(mailMessage)

            MessageBox.Show("E-Mail sent")
            ' The client is disposed and cleared here, so Finally skips it; mailMessage is
            ' disposed in Finally on every path.
            SMTPClient.Dispose()
            SMTPClient = Nothing
            RecipientObj = Nothing
            WinFormHtmlEditor1 = Nothing
            DialogResult = DialogResult.OK
            Me.Close()
        Catch exc As Exception
            MessageBox.Show(exc.ToString)
            DialogResult = DialogResult.Abort
        Finally
            If mailMessage IsNot Nothing Then
                mailMessage.Dispose()
                mailMessage = Nothing
            End If
            If SMTPClient IsNot Nothing Then
                SMTPClient.Dispose()
                SMTPClient = Nothing
            End If
        End Try

    End Sub

    Private Sub SendGridSendEmail()
        sendGridSent = False
        ' The subject is required only on the SendGrid path.
        If String.IsNullOrEmpty(TextBox1.Text) Then
            MessageBox.Show("Please enter a Subject for the E-Mail")
            Return
        End If

        ' The API host is taken from the SendGridHost app setting.
        Dim client As New SendGrid.SendGridClient(sendGridAPI, System.Configuration.ConfigurationManager.AppSettings("SendGridHost"))
        Dim from = New SendGrid.Helpers.Mail.EmailAddress(fromEmail, RSObjectModel.Application.LoginName)
        Dim [to] = New SendGrid.Helpers.Mail.EmailAddress(recipientEmail, recipientName)
        Dim textContent = WinFormHtmlEditor1.Content.GetBodyHtml(False)

        ' The plain-text part is empty, and the editor's HTML becomes the HTML part.
        Dim singleEmail = SendGrid.Helpers.Mail.MailHelper.CreateSingleEmail(from, [to], TextBox1.Text, "", textContent)
        Dim response As SendGrid.Response
        Try
            ' Task.Run with .Result blocks the calling thread until the async send finishes, and
            ' exceptions from the send land in the Catch.
            response = Task.Run(Async Function() Await client.SendEmailAsync(singleEmail)).Result
        Catch exc As Exception
            MessageBox.Show(exc.ToString)
            Return
        End Try

        ' The status is compared by its enum name. Only Accepted counts as sent and writes a log
        ' entry for the active contact with the subject and plain-text body. BadRequest shows an
        ' error, and any other status returns silently with sendGridSent still False.
        If String.Equals(response.StatusCode.ToString.ToLower, "accepted") Then
            MessageBox.Show("Email Sent")
            sendGridSent = True
            Datasource.CreateLog(0, Datasource.ActiveContact, TextBox1.Text, WinFormHtmlEditor1.Content.GetBodyText, 3, Date.Now, "")
            Return
        End If
        If String.Equals(response.StatusCode.ToString.ToLower, "badrequest") Then
            MessageBox.Show("Error - E-Mail not sent")
            Return
        End If

    End Sub

    ''' <summary>
    ''' Configures a client for the stored host on port 25 with SSL and the stored login, and also
    ''' stores it in the SMTPClient field. An exception while configuring is shown and Nothing is
    ''' returned, which the caller reports as an SMTP error.
    ''' </summary>
    Private Function GetSMTPClient() As SmtpClient
        Try
            SMTPClient = New SmtpClient(serviceProvider, 25)
            With SMTPClient
                .DeliveryMethod = SmtpDeliveryMethod.Network
                .UseDefaultCredentials = False
                .Credentials = New System.Net.NetworkCredential(logOnName, password)
                .EnableSsl = True
            End With
            Return SMTPClient
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try

        Return Nothing

    End Function
    ''' <summary>
    ''' Cancel drops the held references and closes without sending anything.
    ''' </summary>
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click

        SMTPClient = Nothing
        RecipientObj = Nothing
        Datasource = Nothing
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
