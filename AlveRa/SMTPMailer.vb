' Sends email over SMTP using the sender credentials found in the Services table. It sends either
' one shared message to all selected recipients, or a separate message to each recipient. For the
' separate messages, one reused MailMessage is sent asynchronously to one recipient at a time.
' SendMessage sends the next message and OnSendCompleted records its result, advances the shared
' index and posts SendMessage back to the form's thread. Both paths end in CloseDown, which
' disposes the message and client, so each instance sends only one batch.
Imports System.ComponentModel
Imports System.Net
Imports System.Net.Mail
Imports RSDatasave2
Imports RSFunctions2
Imports RSObjectModel

Public Class SMTPMailer

    Dim SmtpClient As SmtpClient
    Dim message As MailMessage
    Dim view As AlternateView
    Dim resource As LinkedResource
    Private emailCount As Integer
    Private signatureImageTempFile As String = ""
    Private myEMailAddr As String
    Private myName As String
    Private index As Integer
    Private logDataText As New System.Text.StringBuilder
    Private sbSubject As New System.Text.StringBuilder
    Private RecipientObj As Recipients
    Private recipientsList As BindingList(Of Recipient)
    Private EmailItem1 As EmailItem
    Private countEMails As Integer = 0

    Private bccEmailAddress As String = ""

    Public Event MailComplete(count As Integer)

    Public Sub New(ByRef item As EmailItem)
        EmailItem1 = item
        RecipientObj = EmailItem1.RecipientObj

        ' The first row that matches supplies the address, display name, host, logon and password.
        ' A ServiceType 13 row must belong to the current user's SiteCode, while a ServiceType 27
        ' row matches for any user.
        Dim dr = RSObjectModel.Application.CustomTables.Tables("Services").Select(String.Format("(ServiceType=13 AND SiteCode ='{0}') OR ServiceType=27", RRdata.userId))  'look for zoom/Gmail type connections by user or both
        ' Returning here leaves the client and sender fields unset.
        If dr.Length = 0 Then
            MessageBox.Show("There are no credentials for your user for SMTP emailing in Services table")
            Exit Sub
        End If

        myEMailAddr = dr(0)("ConnectionString").ToString   'email address
        myName = dr(0)("Description").ToString 'name

        ' The port is 25 unless the host name contains "gmail" in any case. For example,
        ' "smtp.gmail.com" gives port 587, and SSL is also switched on below.
        Dim port = 25
        If dr(0)("ServiceProvider").ToString.ToLower.Contains("gmail") Then port = 587


        SmtpClient = New SmtpClient(dr(0)("ServiceProvider").ToString, port) 'add gmail/ zoom / whererver

        SmtpClient.DeliveryMethod = SmtpDeliveryMethod.Network
        SmtpClient.UseDefaultCredentials = False
        SmtpClient.Credentials = New NetworkCredential(dr(0)("LogonName").ToString, dr(0)("Password").ToString)

        If dr(0)("ServiceProvider").ToString.ToLower.Contains("gmail") Then
            SmtpClient.EnableSsl = True
        End If

        ' The signature image is copied to a local temp file, and the item's SMTPSignatureFile is
        ' changed to point at that copy.
        If Not String.IsNullOrEmpty(EmailItem1.SMTPSignatureFile) Then
            signatureImageTempFile = RRdata.FileServer.ToTempFile("Templates\Images\" & EmailItem1.SMTPSignatureFile) 'move image to temp
            EmailItem1.SMTPSignatureFile = signatureImageTempFile
        End If
    End Sub

    Public Sub Send()

        If EmailItem1.IndividualEmails = True Then
            SendMultiEmails()
        Else
            SendOneEmail()
        End If

    End Sub

    ''' <summary>
    ''' Builds one message for every selected recipient at once. Because all recipients share the
    ''' body, a per-recipient salutation cannot be filled in here.
    ''' </summary>
    Private Sub SendOneEmail()
        If RecipientObj.TotalToSend = 0 Then Exit Sub

        If EmailItem1.HTMLEditor IsNot Nothing Then
            ' The check is case-insensitive, so any placeholder ending in "name]", such as
            ' "[FirstName]", blocks a shared send.
            If EmailItem1.HTMLEditor.Content.GetBodyText.ToLower.Contains("name]") Then
                MessageBox.Show("This email contains a salutation - you must use Individual E-Mails")
                Exit Sub
            End If
        End If

        Dim mailList = RecipientObj.GetEMailList(EmailItem1)

        If mailList Is Nothing Then Exit Sub

        Dim message = New MailMessage

        For Each it As Recipient In mailList
            If it.Send = True Then
                ' A recipient with neither flag goes to To. A recipient flagged as both CC and BCC
                ' is added to both lists.
                If (it.CCItem = False) And (it.BCCItem = False) Then message.To.Add(it.EmailAddr)
                If it.CCItem Then message.CC.Add(it.EmailAddr)
                If it.BCCItem Then message.Bcc.Add(it.EmailAddr)
                countEMails += 1
            End If
        Next


        ' When the setting is on, the current user's own address from dtUsers is blind-copied and
        ' counted, provided it is not blank.
        If RSObjectModel.Application.Settings.BCCSenderSMTP Then
            Dim dr = RRdata.dtUsers.Rows.Find(RRdata.userId)
            If dr IsNot Nothing Then
                If Not String.IsNullOrEmpty(dr("Email").ToString) Then
                    message.Bcc.Add(dr("Email").ToString)
                    countEMails += 1
                End If
            End If
        End If

        If countEMails = 0 Then Exit Sub

        If message.To.Count = 0 Then 'if all cc's or bcc's then have to add a to
            message.To.Add(myEMailAddr) 'send to myself if no ToCount
        End If

        message.From = New MailAddress(myEMailAddr, myName)
        message.IsBodyHtml = True
        message.SubjectEncoding = System.Text.Encoding.UTF8
        message.BodyEncoding = System.Text.Encoding.UTF8
        ' The literal "[DisplayName]" placeholder becomes "Mail Message", because no single
        ' recipient name applies.
        message.Subject = EmailItem1.Subject.Replace("[DisplayName]", "Mail Message")

        AttachFiles(message)

        If EmailItem1.HTMLEditor IsNot Nothing Then

            ' With a signature, the HTML goes into an alternate view that ends in an img tag
            ' referring to content id "sigImage". The image file is linked to the view under that
            ' same id.
            If Not String.IsNullOrEmpty(signatureImageTempFile) Then
                view = AlternateView.CreateAlternateViewFromString(
                    RecipientObj.BodyPlusEscapeChars(EmailItem1.HTMLEditor.BodyHtml) & " <img src=cid:sigImage>", Nothing, "text/html")
                resource = New LinkedResource(signatureImageTempFile)
                resource.ContentId = "sigImage"
                view.LinkedResources.Add(resource)
                message.AlternateViews.Add(view)
            Else
                message.Body = RecipientObj.BodyPlusEscapeChars(EmailItem1.HTMLEditor.BodyHtml)
            End If
        Else
            message.Body = ""
        End If

        Try
            Cursor.Current = Cursors.WaitCursor

            SmtpClient.Send(message)
            Dim recipient As Recipient

            ' After a successful send, every entry in RecipientsList with Send set is marked as
            ' sent, not only those returned in mailList.
            For Each recipient In RecipientObj.RecipientsList  'marked as sent
                If recipient.Send Then
                    recipient.EmailSent = True
                    recipient.SentStatus = "sent"
                End If
            Next


            message.Dispose()
            message = Nothing
            RaiseEvent MailComplete(countEMails)

        Catch ex As SmtpFailedRecipientsException
            'check if any SMPT recipients failed
            'spin thru Inner Exceptions array to get StatusCodes
            For i As Integer = 0 To ex.InnerExceptions.Length - 1
                Dim status As SmtpStatusCode = ex.InnerExceptions(i).StatusCode

                ' Busy or unavailable mailboxes show a retry-shortly message. Other failed-recipient
                ' codes show a general failure message after the loop. No recipient is marked.
                If status = SmtpStatusCode.MailboxBusy Or status = SmtpStatusCode.MailboxUnavailable Then
                    MessageBox.Show(ex.ToString & "Mail delivery failed - please try again shortly")
                    Exit Sub
                End If
            Next
            MessageBox.Show("Mail delivery failed - please try again " & ex.ToString)
            Exit Sub
        Catch ex As Exception
            MessageBox.Show("Mail delivery failed - please try again " & ex.ToString)
            Exit Sub
        Finally
            ' CloseDown runs on success and on failure alike, so this instance cannot send again
            ' afterwards.
            Cursor.Current = Cursors.Default
            CloseDown()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the item's attached files to mail.
    ''' </summary>
    Private Sub AttachFiles(mail As MailMessage)
        If EmailItem1.AttachmentsObj IsNot Nothing Then
            With EmailItem1.AttachmentsObj
                For Each item As EmailAttachment In .AttachedFiles
                    Dim attachObj As System.Net.Mail.Attachment
                    attachObj = New System.Net.Mail.Attachment(item.Filename)
                    mail.Attachments.Add(attachObj)
                Next item
            End With
        End If
    End Sub

    ''' <summary>
    ''' Cuts a string to at most len characters. For example, ("abcdef", 3) gives "abc" and ("ab",
    ''' 3) gives "ab". Nothing compares equal to "" in VB, so it returns "".
    ''' </summary>
    Private Function StringLimit(ByVal str As String, ByVal len As Integer) As String
        If str = "" Then
            Return ""
        ElseIf str.Length <= len Then
            Return str
        Else
            Return str.Substring(0, len)
        End If
    End Function

    ''' <summary>
    ''' Prepares the shared message, then starts the send chain. countEMails is reset here and
    ''' afterwards counts only the sends that succeeded.
    ''' </summary>
    Private Sub SendMultiEmails() 'use to be threaded but we stopped that as it was buggy
        countEMails = 0
        If RecipientObj.TotalToSend = 0 Then Exit Sub

        Dim mailList = RecipientObj.GetEMailList(EmailItem1)
        If mailList Is Nothing Then Exit Sub

        message = New System.Net.Mail.MailMessage()
        message.From = New System.Net.Mail.MailAddress(myEMailAddr, myName)
        message.IsBodyHtml = True
        message.SubjectEncoding = System.Text.Encoding.UTF8
        message.BodyEncoding = System.Text.Encoding.UTF8
        message.Subject = EmailItem1.Subject

        ' The linked resource is created once and reused in every recipient's view. The body is
        ' left unset here because SendMessage sets it for each recipient.
        If Not String.IsNullOrEmpty(signatureImageTempFile) Then
            resource = New LinkedResource(signatureImageTempFile)
            resource.ContentId = "sigImage"
        ElseIf EmailItem1.HTMLEditor IsNot Nothing Then
            message.Body = RecipientObj.BodyPlusEscapeChars(EmailItem1.HTMLEditor.BodyHtml)
        End If

        AttachFiles(message)

        ' The address is cleared first so that a blank or missing user email adds no BCC.
        bccEmailAddress = String.Empty

        If RSObjectModel.Application.Settings.BCCSenderSMTP Then
            Dim dr = RRdata.dtUsers.Rows.Find(RRdata.userId)
            If dr IsNot Nothing Then
                If Not String.IsNullOrEmpty(dr("Email").ToString) Then
                    bccEmailAddress = dr("Email").ToString
                End If
            End If
        End If

        RSObjectModel.Application.ShowStatus(Me, "Emails being sent")

        ' The handler is added once for the whole run. It is removed when the list is exhausted or
        ' in CloseDown.
        AddHandler SmtpClient.SendCompleted, AddressOf OnSendCompleted

        emailCount = 0

        ' The progress bar's maximum is TotalToSend, and it advances one step per message handed
        ' to SendAsync.
        With Form1.FormObj.ToolStripProgressBar1
            .Enabled = True
            .Visible = True
            .Minimum = 0
            .Maximum = RecipientObj.TotalToSend
            .Value = 0
            .Step = 1
        End With
        ' index is shared with OnSendCompleted, which moves it past each recipient once that send
        ' finishes.
        index = 0
        SendMessage()
        Exit Sub

    End Sub

    Private Sub SendMessage()
        ' The message is reused, so the previous recipient's addresses and view are cleared before
        ' the next recipient is added.
        message.To.Clear()
        message.Bcc.Clear()
        message.AlternateViews.Clear()
        Try
            While index < RecipientObj.RecipientsList.Count 'get next non-send email
                If RecipientObj.RecipientsList(index).Send = False Then
                    index += 1
                Else
                    ' When the recipient has an ItemId, RecipientObj builds a subject for it from
                    ' the item's subject. Otherwise the plain subject is used.
                    message.Subject = If(String.IsNullOrEmpty(RecipientObj.RecipientsList(index).ItemId), EmailItem1.Subject, RecipientObj.SetSubject(RecipientObj.RecipientsList(index).ItemId, EmailItem1.Subject))

                    Try
                        message.To.Add(RecipientObj.RecipientsList(index).EmailAddr)
                        If Not String.IsNullOrEmpty(bccEmailAddress) Then
                            message.Bcc.Add(bccEmailAddress)
                        End If
                    Catch ex As Exception
                        ' A bad address makes the add throw. Choosing Cancel ends the run and
                        ' reports emailCount, the number handed to SendAsync so far. Choosing OK
                        ' skips this recipient.
                        If MessageBox.Show("Email address " & RecipientObj.RecipientsList(index).EmailAddr &
                                           " is not in correct format - OK to continue emailing", "Invalid EMail Address", MessageBoxButtons.OKCancel) _
                                           = System.Windows.Forms.DialogResult.Cancel Then
                            RaiseEvent MailComplete(emailCount)
                            CloseDown()
                            Exit Sub
                        Else
                            index += 1
                            Continue While
                        End If
                    End Try

                    ' An empty body skips the recipient without sending, counting it or changing
                    ' its status.
                    Dim body = RecipientObj.SetSalutation(RecipientObj.RecipientsList(index).ItemId, EmailItem1)

                    If String.IsNullOrEmpty(body) Then
                        message.To.Clear()
                        message.Bcc.Clear()
                        index += 1
                        Continue While
                    End If

                    message.Body = body


                    ' The body moves into an HTML view that carries the signature, and the plain
                    ' Body is blanked so the view supplies the content.
                    If Not String.IsNullOrEmpty(signatureImageTempFile) Then
                        view = AlternateView.CreateAlternateViewFromString(
               message.Body & " <img src=cid:sigImage>", Nothing, "text/html")

                        view.LinkedResources.Add(resource)
                        message.AlternateViews.Add(view)
                        message.Body = ""
                    End If

                    ' Mono leaves a sent attachment's stream at its end, so each is rewound for the next send.
                    For Each att As System.Net.Mail.Attachment In message.Attachments
                        att.ContentStream.Position = 0
                    Next
                    If resource IsNot Nothing Then resource.ContentStream.Position = 0
                    ' The Recipient is passed as user state so that OnSendCompleted can record the
                    ' outcome on it.
                    SmtpClient.SendAsync(message, RecipientObj.RecipientsList(index))
                    emailCount += 1

                    Form1.FormObj.ToolStripProgressBar1.PerformStep()
                    ' Returns here and waits for OnSendCompleted. The message is still set, so the
                    ' Finally block leaves the status as it is.
                    Exit Sub
                End If
            End While

            ' The loop has gone past the last recipient. Unlike the Cancel path, MailComplete here
            ' reports only the successful sends.
            message.Dispose()
            message = Nothing
            RemoveHandler SmtpClient.SendCompleted, AddressOf OnSendCompleted
            RaiseEvent MailComplete(countEMails)
            CloseDown()
            Exit Sub

        Catch ex As Exception
            ' CloseDown sets message to Nothing, so the Finally block then resets the status to
            ' "Ready".
            MessageBox.Show(ex.ToString)
            MessageBox.Show("Mail delivery failed to " & RecipientObj.RecipientsList(index).EmailAddr)
            CloseDown()
            Exit Sub
        Finally
            If message Is Nothing Then RSObjectModel.Application.ShowStatus(Me, "Ready")
        End Try
    End Sub

    ''' <summary>
    ''' Records the result of one asynchronous send on its Recipient, storing either an error
    ''' message, "cancelled" or "sent". Only successes add to countEMails. The chain then continues
    ''' with the next recipient whatever the result.
    ''' </summary>
    Private Sub OnSendCompleted(sender As Object, e As AsyncCompletedEventArgs) 'send email has finished

        Try
            Dim recipient As Recipient = DirectCast(e.UserState, Recipient)
            If e.Error IsNot Nothing Then
                recipient.EmailSent = False
                recipient.SentStatus = e.Error.Message
            ElseIf e.Cancelled Then
                recipient.EmailSent = False
                recipient.SentStatus = "cancelled"
            Else
                recipient.SentStatus = "sent"
                recipient.EmailSent = True
                countEMails += 1
            End If
            index += 1 'get next
            ' Mono's client is still busy while it raises SendCompleted, so the next send is posted.
            Form1.FormObj.BeginInvoke(New MethodInvoker(AddressOf SendMessage))

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            MessageBox.Show("Mail delivery failed - please try again")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Creates a LogHandler and saves it. Any exception is shown in a message box instead of being
    ''' passed on.
    ''' </summary>
    Private Sub MakeLogs()
        Try
            Dim lh = New LogHandler
            lh.Save()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Looks up one field of a record in the "Contacts" table by its Id, through the application's
    ''' data server.
    ''' </summary>
    Private Function GetItem(ByVal Id As String, ByVal item As String) As String
        Return RSObjectModel.Application.DataService.DataServer.GetItem("Contacts", Id, item)
    End Function

    ''' <summary>
    ''' Leaves the instance unable to send again, because every working field is cleared. The
    ''' message is disposed and the client's completion handler removed first.
    ''' </summary>
    Public Sub CloseDown()
        If message IsNot Nothing Then message.Dispose()
        If SmtpClient IsNot Nothing Then RemoveHandler SmtpClient.SendCompleted, AddressOf OnSendCompleted
        If SmtpClient IsNot Nothing Then SmtpClient.Dispose()
        RecipientObj = Nothing
        EmailItem1 = Nothing
        SmtpClient = Nothing
        resource = Nothing
        view = Nothing
        message = Nothing
    End Sub


End Class
