' Sends HTML email over SMTP, using credentials from the site's Services row or, if there is none,
' from a dialog. SendOneEmail builds one message for all selected recipients and sends it
' synchronously. SendMultiEmails prepares a shared message, then SendMessage and OnSendCompleted
' alternate: each SendAsync completion advances index and calls SendMessage again for the next
' selected recipient, whose body gets its own salutation. The message, resource, view, index,
' countEMails and mailInfo fields carry state across these asynchronous steps. When a run ends,
' the handler is detached, MailComplete is raised with the success count and each Recipient's
' EmailSent/SentStatus reflects its outcome.
Imports RSObjectModel.Application
Imports System.ComponentModel
Imports System.Text

Public Class SMTPMailer3

    ''' <summary>
    ''' Created only in the constructor, so it stays Nothing when no credentials were obtained;
    ''' CloseDown disposes and clears it.
    ''' </summary>
    Private SmtpClient As System.Net.Mail.SmtpClient
    ''' <summary>
    ''' The multi-email path reuses this one message for every recipient, clearing its addresses and
    ''' views on each pass.
    ''' </summary>
    Private message As System.Net.Mail.MailMessage
    Private view As System.Net.Mail.AlternateView
    ''' <summary>
    ''' The signature image is created once per multi-email run and added to each recipient's new
    ''' view.
    ''' </summary>
    Private resource As System.Net.Mail.LinkedResource
    Private emailCount As Integer
    Private mailInfo As MailData
    ''' <summary>
    ''' In SendOneEmail this counts addresses added, including the sender's Bcc copy; in the
    ''' multi-email path it counts only successful asynchronous sends.
    ''' </summary>
    Private countEMails As Integer = 0
    ''' <summary>
    ''' bccEmailAddress stays empty unless BCCSenderSMTP is on and the user row has an Email;
    ''' usersEmailAddr falls back to myEMailAddr, which comes from the credentials'
    ''' ConnectionString, and myName comes from Description.
    ''' </summary>
    Private bccEmailAddress, usersEmailAddr, myEMailAddr, myName As String
    ''' <summary>
    ''' Position in RecipientsList of the recipient being handled; SendMessage advances it past
    ''' skipped rows and OnSendCompleted advances it after each finished send.
    ''' </summary>
    Private index As Integer
    Private logDataText As StringBuilder = New StringBuilder
    ''' <summary>
    ''' When non-empty, bodies go into an HTML alternate view that shows this file inline through
    ''' cid:sigImage; when empty, the plain Body is used.
    ''' </summary>
    Private signatureImageTempFile As String = String.Empty
    Public Property Subject As String
    Public Property SignatureFile As String
    Public Property IndividualEMails As Boolean
    Public Property RecipientsObj As Recipients
    Public Property AttachmentsObj As EmailAttachments
    Public Property Body As String
    Public Property SendBCC As Boolean
    Public Property SendCC As Boolean

    Public Event MailingError(msg As String)
    Public Event MailComplete(count As Integer, ByRef mailInfo As MailData)

    ''' <summary>
    ''' If no credentials are found or entered, the constructor returns early without a client.
    ''' </summary>
    Public Sub New()

        Try
            Dim smtpcred = GetSMTPCredentials()
            If smtpcred Is Nothing Then
                Exit Sub
            End If
            myEMailAddr = smtpcred.ConnectionString
            myName = smtpcred.Description
            ' Port 25 is used unless the provider name contains "gmail" in any case; for example,
            ' "smtp.Gmail.com" gets 587.
            Dim portNumber As Integer = 25
            If smtpcred.ServiceProvider.ToLower.Contains("gmail") Then
                portNumber = 587
            End If
            SmtpClient = New System.Net.Mail.SmtpClient(smtpcred.ServiceProvider, portNumber)
            SmtpClient.DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.Network
            ' Explicit network credentials replace the Windows defaults for authentication.
            SmtpClient.UseDefaultCredentials = False
            SmtpClient.Credentials = New System.Net.NetworkCredential(smtpcred.LogonName, smtpcred.Password)

            If smtpcred.ServiceProvider.ToLower.Contains("gmail") Then
                SmtpClient.EnableSsl = True
            End If
            ' SSL is turned on for every provider, not only gmail.
            SmtpClient.EnableSsl = True
            ' Send e-mail to user specified email address - CC or BCC
            Dim datarow = dtUsers.Rows.Find(userId)
            If datarow IsNot Nothing Then
                usersEmailAddr = datarow.Item("Email").ToString
            Else
                ' Falling back to the sender address keeps usersEmailAddr set when the current
                ' user has no row.
                usersEmailAddr = myEMailAddr
            End If
        Catch ex As Exception
            ' Any failure is shown and swallowed, which can leave the instance without a client.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the first Services row with ServiceType 13 for the current user's UserId; doubling
    ''' single quotes keeps a quote in the id inside the SQL literal. With no row, the
    ''' SMTPCredentialsV2 dialog is shown: OK returns its Credentials, Cancel raises MailingError
    ''' and returns Nothing, and any other result falls through to the final Return Nothing.
    ''' </summary>
    Private Function GetSMTPCredentials() As Credentials

        Dim siteCode As String = CType(RSObjectModel.Application.Factory.GetUserRecord(), DataRow)("UserId").ToString
        Dim dt As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery($"Select * From Services Where ServiceType=13 AND SiteCode ='{siteCode.Replace("'", "''")}'")

        If dt.Rows.Count = 0 Then
            Dim smtpcredFrm As New SMTPCredentialsV2()
            Select Case smtpcredFrm.ShowDialog()
                Case DialogResult.OK
                    Dim smtpcred = smtpcredFrm.Credentials
                    smtpcredFrm.Dispose()
                    Return smtpcred
                Case DialogResult.Cancel
                    smtpcredFrm.Dispose()
                    RaiseEvent MailingError("No SMTP credentials")
                    Return Nothing
            End Select
        Else
            Dim smtpRow = dt.Rows(0)
            Dim smtpcred = New Credentials
            smtpcred.ConnectionString = smtpRow("ConnectionString").ToString
            smtpcred.LogonName = smtpRow("LogonName").ToString
            smtpcred.Password = smtpRow("Password").ToString
            smtpcred.Description = smtpRow("Description").ToString
            smtpcred.ServiceProvider = smtpRow("ServiceProvider").ToString
            Return smtpcred
        End If
        Return Nothing

    End Function

    Public Sub SendOneEmail(ByRef mailInfo As MailData)
        'Sends one email with CC, BCC and attachments without multi-email salutations

        countEMails = 0
        If mailInfo.RecipientsList.Count = 0 Then Exit Sub
        ' Body text containing "name]" in any case marks a per-recipient salutation, which one
        ' shared message cannot fill in.
        If mailInfo.HTMLEditor.Content.GetBodyText.ToLower().Contains("name]") Then
            MessageBox.Show("This email contains a salutation - you must use Individual E-Mails")
            Exit Sub
        End If

        Dim message = New System.Net.Mail.MailMessage
        Try
            Dim lst = mailInfo.RecipientsList
            If lst Is Nothing Then Exit Sub
            For Each row As Recipient In lst
                If row.Send Then
                    If (Not mailInfo.CC) And (Not mailInfo.BCC) Then
                        message.To.Add(row.EmailAddr)
                    Else
                        If mailInfo.CC Then message.CC.Add(row.EmailAddr)
                        If mailInfo.BCC Then message.Bcc.Add(row.EmailAddr)
                    End If
                    countEMails += 1
                End If
            Next
            ' When BCCSenderSMTP is on, the current user's own address is added as a Bcc copy and
            ' counted.
            If CType(RSObjectModel.Application.Settings, Settings).BCCSenderSMTP Then
                ' Send e-mail to user specified email address - CC or BCC
                Dim dtrow = dtUsers.Rows.Find(userId)
                If dtrow IsNot Nothing AndAlso (Not String.IsNullOrEmpty(dtrow("Email").ToString)) Then
                    message.Bcc.Add(dtrow.Item("Email").ToString)
                    countEMails += 1
                End If
            End If

            If countEMails = 0 Then Exit Sub
            If message.To.Count = 0 Then message.To.Add(myEMailAddr)
            message.From = New System.Net.Mail.MailAddress(myEMailAddr, myName)
            message.IsBodyHtml = True
            message.SubjectEncoding = System.Text.Encoding.UTF8
            message.BodyEncoding = System.Text.Encoding.UTF8
            message.Subject = mailInfo.Subject

            If mailInfo.AttachmentsObj IsNot Nothing Then
                Dim attachments = mailInfo.AttachmentsObj
                For Each row As EmailAttachment In attachments.AttachedFiles
                    ' Attachment opens the file by its path, so a missing file throws into the
                    ' Catch below and the send is abandoned.
                    Dim attachmt As New System.Net.Mail.Attachment(row.Filename)
                    message.Attachments.Add(attachmt)
                Next
            End If

            If mailInfo.HTMLEditor IsNot Nothing Then
                If Not String.IsNullOrEmpty(signatureImageTempFile) Then
                    ' The HTML body plus an img tag referencing cid:sigImage goes into an
                    ' alternate view, and the image is linked by the matching ContentId
                    ' "sigImage".
                    view = System.Net.Mail.AlternateView.CreateAlternateViewFromString(mailInfo.RecipientsObj.BodyPlusEscapeChars(mailInfo.HTMLEditor.BodyHtml) + " <img src=cid:sigImage>", Nothing, System.Net.Mime.MediaTypeNames.Text.Html)
                    resource = New System.Net.Mail.LinkedResource(signatureImageTempFile)
                    resource.ContentId = "sigImage"
                    view.LinkedResources.Add(resource)
                    message.AlternateViews.Add(view)
                Else
                    message.Body = mailInfo.RecipientsObj.BodyPlusEscapeChars(mailInfo.HTMLEditor.BodyHtml)
                End If
            Else
                message.Body = ""
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            message.Dispose()
            Exit Sub
        End Try
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Send blocks until the server answers; the wait cursor stays until Finally restores
            ' it.
            SmtpClient.Send(message)
            ' Every row marked Send is flagged sent together, because one message carried them
            ' all.
            For Each row In mailInfo.RecipientsList
                If row.Send Then
                    row.EmailSent = True
                    row.SentStatus = "sent"
                End If
            Next

            message.Dispose()
            ' Clearing the variable stops Finally from disposing the message a second time.
            message = Nothing
            If view IsNot Nothing Then
                view.Dispose()
            End If
            RaiseEvent MailComplete(countEMails, mailInfo)

        Catch ex As Net.Mail.SmtpFailedRecipientsException
            ' If any failed recipient was MailboxBusy or MailboxUnavailable, the retry-shortly
            ' message is shown and Exit Try skips the generic one; Finally still runs.
            For i = 0 To ex.InnerExceptions.Length - 1
                Dim Status As Net.Mail.SmtpStatusCode = ex.InnerExceptions(i).StatusCode
                If Status = Net.Mail.SmtpStatusCode.MailboxBusy Or Status = Net.Mail.SmtpStatusCode.MailboxUnavailable Then
                    MessageBox.Show(ex.ToString & "Mail delivery failed - please try again shortly")
                    Exit Try
                End If
            Next
            MessageBox.Show("Mail delivery failed - please try again " + ex.ToString)
        Catch ex As Exception
            MessageBox.Show("Mail delivery failed - please try again " + ex.ToString)
            Exit Sub
        Finally
            If message IsNot Nothing Then message.Dispose()
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Copies the MailData into a field so the asynchronous callbacks can reach it, builds the
    ''' parts shared by every recipient once, then attaches OnSendCompleted and starts SendMessage
    ''' at index 0.
    ''' </summary>
    Public Sub SendMultiEmails(ByRef mailInfo1 As MailData)
        'Sends multiple emails with CC, BCC and attachments with multi-email salutations

        countEMails = 0
        mailInfo = mailInfo1
        If mailInfo.RecipientsList.Count = 0 Then Exit Sub
        If mailInfo.RecipientsObj.GetEmailList Is Nothing Then Exit Sub
        message = New System.Net.Mail.MailMessage
        message.From = New System.Net.Mail.MailAddress(myEMailAddr, myName)
        message.IsBodyHtml = True
        message.SubjectEncoding = System.Text.Encoding.UTF8
        message.BodyEncoding = System.Text.Encoding.UTF8
        message.Subject = mailInfo.Subject
        If Not String.IsNullOrEmpty(signatureImageTempFile) Then
            resource = New System.Net.Mail.LinkedResource(signatureImageTempFile)
            resource.ContentId = "sigImage"
        Else
            ' This body is replaced per recipient in SendMessage once the salutation is applied.
            message.Body = mailInfo.RecipientsObj.BodyPlusEscapeChars(mailInfo.HTMLEditor.BodyHtml)
        End If

        Dim attachments As EmailAttachments = mailInfo.AttachmentsObj
        For Each row As EmailAttachment In attachments.AttachedFiles
            Dim attachmt As New System.Net.Mail.Attachment(row.Filename)
            message.Attachments.Add(attachmt)
        Next
        bccEmailAddress = String.Empty
        If CType(RSObjectModel.Application.Settings, Settings).BCCSenderSMTP Then
            ' Send e-mail to user specified email address - CC or BCC
            Dim dtrow = dtUsers.Rows.Find(userId)
            If dtrow IsNot Nothing AndAlso (Not String.IsNullOrEmpty(dtrow("Email").ToString)) Then
                bccEmailAddress = dtrow.Item("Email").ToString
            End If
        End If

        RSObjectModel.Application.ShowStatus(Me, "Emails being sent")
        ' SendMessage removes this handler on each path that ends the run, so later runs do not
        ' stack handlers.
        AddHandler SmtpClient.SendCompleted, AddressOf OnSendCompleted
        emailCount = 0
        index = 0
        SendMessage()
    End Sub

    ''' <summary>
    ''' Sends at most one message per call and returns; OnSendCompleted calls it again. For example,
    ''' with Send flags [True, False, True], call 1 sends row 0, call 2 skips row 1 and sends row 2,
    ''' and call 3 finds the list exhausted, cleans up and raises MailComplete.
    ''' </summary>
    Private Sub SendMessage()
        Try
            While index < mailInfo.RecipientsObj.RecipientsList.Count
                ' Because the message object is reused, the previous recipient's addresses and
                ' view would carry over without these clears.
                message.To.Clear()
                message.CC.Clear()
                message.Bcc.Clear()
                message.AlternateViews.Clear()
                Dim user = mailInfo.RecipientsObj.RecipientsList(index)
                If Not user.Send Then
                    index += 1
                    Continue While
                End If

                Dim emailaddr As String

                Dim body As String
                message.Subject = mailInfo.Subject
                Try
                    emailaddr = (mailInfo.RecipientsObj.RecipientsList(index).EmailAddr)
                    If (Not mailInfo.CC) And (Not mailInfo.BCC) Then
                        message.To.Add(emailaddr)
                    Else
                        ' In CC/BCC mode the user's own address is the To recipient and the list
                        ' member receives a copy.
                        message.To.Add(usersEmailAddr)
                        If mailInfo.CC Then message.CC.Add(emailaddr)
                        If mailInfo.BCC Then message.Bcc.Add(emailaddr)
                    End If
                    If Not String.IsNullOrEmpty(bccEmailAddress) Then
                        message.Bcc.Add(bccEmailAddress)
                    End If
                Catch ex As Exception
                    ' MailAddressCollection.Add throws on a malformed address; Cancel ends the run
                    ' and reports the count so far, while OK skips this recipient.
                    If MessageBox.Show("Email address " + mailInfo.RecipientsObj.RecipientsList(index).EmailAddr + " is not in correct format - OK to continue emailing", "Invalid EMail Address", MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
                        message.Dispose()
                        message = Nothing
                        RemoveHandler SmtpClient.SendCompleted, AddressOf OnSendCompleted
                        RaiseEvent MailComplete(countEMails, mailInfo)
                        Exit Sub
                    End If
                    index += 1
                    Continue While
                End Try
                ' SetSalutation returns an empty string when the recipient lacks the needed
                ' details, so that recipient is skipped without any status change.
                body = mailInfo.RecipientsObj.SetSalutation(mailInfo.RecipientsObj.RecipientsList(index).ItemId, mailInfo.HTMLEditor.BodyHtml)
                If String.IsNullOrEmpty(body) Then
                    'not all details exist
                    index += 1
                Else
                    message.Body = body
                    If Not String.IsNullOrEmpty(signatureImageTempFile) Then
                        ' The personalised body and the signature tag go into a fresh view that
                        ' shares the one linked resource, and Body is cleared so the view carries
                        ' the content.
                        view = System.Net.Mail.AlternateView.CreateAlternateViewFromString(message.Body + " <img src=cid:sigImage>", Nothing, System.Net.Mime.MediaTypeNames.Text.Html)
                        view.LinkedResources.Add(resource)
                        message.AlternateViews.Add(view)
                        message.Body = ""
                    End If
                    ' The Recipient row is passed as UserState so OnSendCompleted can record its
                    ' outcome; returning here leaves the UI free until the send completes.
                    SmtpClient.SendAsync(message, mailInfo.RecipientsObj.RecipientsList(index))
                    Exit Sub
                End If
            End While
            message.Dispose()
            message = Nothing
            RemoveHandler SmtpClient.SendCompleted, AddressOf OnSendCompleted

            RaiseEvent MailComplete(countEMails, mailInfo)
            ' CloseDown disposes the client, so this instance cannot send again afterwards.
            CloseDown()
        Catch ex As Exception
            If message IsNot Nothing Then message.Dispose()
            message = Nothing
            If SmtpClient IsNot Nothing Then RemoveHandler SmtpClient.SendCompleted, AddressOf OnSendCompleted
            MessageBox.Show(ex.ToString)
            MessageBox.Show("Mail delivery failed to " + mailInfo.RecipientsObj.RecipientsList(index).EmailAddr)
        Finally
            ' The message is still set after a SendAsync is started, so the status returns to
            ' "Ready" only once the run has ended.
            If message Is Nothing Then RSObjectModel.Application.ShowStatus(Me, "Ready")
        End Try

    End Sub
    ''' <summary>
    ''' Records an error message, "cancelled" or "sent" on the recipient row passed as UserState,
    ''' counts only successes, then advances index and sends to the next recipient.
    ''' </summary>
    Private Sub OnSendCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        Try
            Dim row As Recipient = CType(e.UserState, Recipient)
            If e.Error IsNot Nothing Then
                row.EmailSent = False
                row.SentStatus = e.Error.Message
            ElseIf e.Cancelled Then
                row.EmailSent = False
                row.SentStatus = "cancelled"
            Else
                row.SentStatus = "sent"
                row.EmailSent = True
                countEMails += 1
            End If
            index += 1
            SendMessage()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            MessageBox.Show("Mail delivery failed - please try again")
        End Try

    End Sub
    ''' <summary>
    ''' Only the client is disposed; the message, view and resource references are just released.
    ''' </summary>
    Public Sub CloseDown()
        If SmtpClient IsNot Nothing Then SmtpClient.Dispose()
        SmtpClient = Nothing
        resource = Nothing
        view = Nothing
        message = Nothing
    End Sub

End Class
