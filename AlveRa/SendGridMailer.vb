' Sends email through the SendGrid API, either a single plain-text lead notice to one address or a
' bulk mailing of an EmailItem to its recipient list. Both constructors run Startup, which loads
' the API key from the Services table and the current user's name and address, and both send paths
' stop unless that setup succeeded. Bulk sending builds one shared message per batch, adds one
' personalization with placeholder substitutions for each eligible recipient, and hands each batch
' to Send, which attaches files and posts it. Send keeps the running total of accepted recipients
' in emailsSent, and MailComplete reports that total.
Imports System.Net.Mail
Imports System.Threading
Imports SendGrid
Imports SendGrid.Helpers.Mail

Public Class SendGridMailer
    ''' <summary>
    ''' Carries the number of recipients in batches SendGrid accepted; it is also raised after a
    ''' failed batch, but not when no recipient was eligible.
    ''' </summary>
    Public Event MailComplete(count As Integer)
    Dim SendGridAPI As String = Nothing

    ''' <summary>
    ''' Set separately from goodToGo, because Startup returns True even when no API key was found,
    ''' so the send methods check both flags.
    ''' </summary>
    Dim credentials As Boolean = False
    Dim EmailItem1 As EmailItem
    Dim sender As String
    Dim senderEmail As String
    ''' <summary>
    ''' Reset at the start of SendEmails and increased only by Send after an accepted batch.
    ''' </summary>
    Dim emailsSent As Integer
    Dim batchId As String
    Dim goodToGo As Boolean = False
    Dim directRecipientEmail As String
    Dim textMessage As String

    ''' <summary>
    ''' EmailItem1 is needed by SendEmails and NewMessage; the parameterless form suits DirectSend,
    ''' which never reads it.
    ''' </summary>
    Public Sub New(ByRef item As EmailItem)
        EmailItem1 = item
        goodToGo = Startup()
    End Sub

    Public Sub New()
        goodToGo = Startup()
    End Sub


    Private Function Startup() As Boolean
        credentials = GetCredentials()
        Dim dr As DataRow = RRdata.dtUsers.Rows.Find(RRdata.userId)
        sender = dr("Username").ToString
        senderEmail = dr("Email").ToString
        If String.IsNullOrEmpty(senderEmail) Then
            MessageBox.Show("Sender E-Mail address not set in Add/Remove Users")
            Return False
        End If
        batchId = RSObjectModel.Application.Factory.GetStringKey.ToString.Substring(0, 6)
        Return True
    End Function

    Public Function GetCredentials() As Boolean
        ' Only the first row with ServiceType 39 is used if several match.
        Dim drA As DataRow() = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Services").Select("ServiceType=39")
        If drA.Length = 0 Then
            MessageBox.Show("There is no Services record for the SendGrid Service")
            Return False
        End If
        SendGridAPI = drA(0)("ConnectionString").ToString
        If String.IsNullOrEmpty(SendGridAPI) Then
            MessageBox.Show("The Services record must have a SendGrid API key")
            Return False
        End If
        Return True
    End Function


    ''' <summary>
    ''' Each batch message is addressed to the sender, and the real recipients go in as
    ''' personalizations, so the message body is shared by everyone in the batch.
    ''' </summary>
    Private Function NewMessage(client As SendGridClient) As SendGridMessage
        Try
            Dim msg As New SendGridMessage With {
                .From = New EmailAddress(senderEmail, sender),
                .Subject = EmailItem1.Subject,
                .PlainTextContent = EmailItem1.HTMLEditor.Content.GetBodyText,
                .HtmlContent = EmailItem1.HTMLEditor.Content.GetDocumentHtml
            }
            msg.AddTo(senderEmail, sender)
            ' Replacing the list discards the personalization that AddTo just filled with the
            ' sender, so the message reaches only the recipients SendEmails adds later.
            msg.Personalizations = New List(Of Personalization)
            Return msg
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return Nothing
    End Function

    Public Sub CloseDown()
    End Sub

    ''' <summary>
    ''' Async Sub, so callers cannot await it or see failures; a failed setup returns without any
    ''' message, unlike SendEmails.
    ''' </summary>
    Public Async Sub DirectSend(recipEmail As String, text As String)
        If Not credentials Or Not goodToGo Then
            Return
        End If
        Try
            Dim client As New SendGridClient(SendGridAPI, System.Configuration.ConfigurationManager.AppSettings("SendGridHost"))
            Dim personalization = New Personalization
            Dim tos = New List(Of EmailAddress)
            Dim to1 = New EmailAddress(recipEmail)
            tos.Add(to1)
            personalization.Tos = tos
            Dim msg As New SendGridMessage With {
                .From = New EmailAddress(senderEmail, sender),
                .Subject = "New Lead in Leads Tracker",
                .PlainTextContent = text,
                .HtmlContent = Nothing
            }
            msg.AddTo(senderEmail, sender)
            ' As in NewMessage, the new list replaces the sender's personalization, leaving the
            ' one recipient.
            msg.Personalizations = New List(Of Personalization) From {personalization}
            Dim resp As Response = Await client.SendEmailAsync(msg)
            ' 202 is Accepted, meaning SendGrid queued the mail.
            If resp.StatusCode <> 202 Then MessageBox.Show("Could not email the recipient")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Public Async Sub SendEmails()
        If Not credentials Or Not goodToGo Then
            MessageBox.Show("Emails cannot be sent")
            Return
        End If
        If EmailItem1.RecipientObj.RecipientsList.Count = 0 Then
            MessageBox.Show("There are no recipients to email")
            Return
        End If
        Try
            Dim client As New SendGridClient(SendGridAPI, System.Configuration.ConfigurationManager.AppSettings("SendGridHost"))
            Dim personalization As Personalization
            Dim count As Integer = 0
            emailsSent = 0
            Dim queued As New List(Of Recipient)
            Dim msg As SendGridMessage
            Dim earliest As Date = Date.MinValue
            ' With DaysCount 30, earliest is 30 days before today, and contacts mailed after that
            ' cutoff are skipped.
            If EmailItem1.DaysCheck Then
                Dim d As Date = Date.Today
                earliest = d.AddDays(-EmailItem1.DaysCount)
            End If
            count = 0
            msg = NewMessage(client)
            If msg Is Nothing Then
                MessageBox.Show("An error has occurred")
                Return

            End If
            RSObjectModel.Application.ShowStatus(Me, "Sending - please wait")
            For Each recip As Recipient In EmailItem1.RecipientObj.RecipientsList
                ' msg is Nothing only after a full batch was sent, so a fresh message, and thus a
                ' fresh personalization list, starts the next batch.
                If msg Is Nothing Then
                    msg = NewMessage(client)
                    If msg Is Nothing Then
                        MessageBox.Show("An error has occurred")
                        Return
                    End If
                    count = 0
                End If
                ' AndAlso binds tighter than OrElse, so the date test applies only when a cutoff
                ' was set; a contact whose EmailItem flag is False is always skipped.
                If Not recip.EmailItem OrElse earliest <> Date.MinValue AndAlso recip.LastMailShot > earliest Then Continue For
                count += 1
                personalization = New Personalization
                Dim tos = New List(Of EmailAddress)
                Dim to1 = New EmailAddress(recip.EmailAddr, recip.ItemName)
                tos.Add(to1)
                personalization.Tos = tos
                personalization.Substitutions = New Dictionary(Of String, String) From {
                        {"[FirstName]", recip.FirstName},
                        {"[Title]", recip.Title},
                        {"[LastName]", recip.LastName},
                        {"[DisplayName]", recip.ItemName},
                        {"[Company]", recip.Company},
                        {"[JobTitle]", recip.JobTitle}
                    }
                msg.Personalizations.Add(personalization)
                ' The flag is set once Send reports success for the contact's batch.
                queued.Add(recip)
                ' Batches are capped at 999 personalizations per request, and then the 999 queued
                ' contacts are marked sent.
                If count = 999 Then
                    If Not Await Me.Send(client, msg, count) Then
                        MessageBox.Show("Error in Send")
                        ' Reports the total of the earlier batches that went out.
                        RaiseEvent MailComplete(emailsSent)
                        Return
                    End If
                    For Each r As Recipient In queued
                        r.EmailSent = True
                    Next
                    queued.Clear()
                    msg = Nothing
                    count = 0
                    ' Pauses 15 seconds between full batches before the next message is built.
                    Await Threading.Tasks.Task.Delay(15000)
                End If
            Next
            ' Zero means there were no eligible contacts or the last batch was already sent. With
            ' no eligible contacts MailComplete is not raised.
            If count = 0 AndAlso emailsSent = 0 Then Return
            ' A count above zero means a partial batch is still waiting; when the last batch was
            ' already sent, this is skipped and queued is empty.
            If count > 0 AndAlso Not Await Me.Send(client, msg, count) Then
                MessageBox.Show("Error in Send")
                RaiseEvent MailComplete(emailsSent)
                Return
            End If
            For Each r As Recipient In queued
                r.EmailSent = True
            Next
            MessageBox.Show("E-Mails have been forwarded to SendGrid for emailing")
            RaiseEvent MailComplete(emailsSent)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' Runs on every exit from the Try, including the early returns, so the status bar
            ' never stays on the sending text.
            System.Windows.Forms.Cursor.Current = Cursors.Default
            RSObjectModel.Application.ShowStatus(Me, "Ready")
        End Try
    End Sub

    ''' <summary>
    ''' Attachments are read from disk and added again for each batch, because every batch uses a
    ''' new message; a missing file throws and is reported as a failed send.
    ''' </summary>
    Private Async Function Send(client As SendGridClient, msg As SendGridMessage, count As Integer) As Threading.Tasks.Task(Of Boolean)
        Try
            Dim ea As EmailAttachments = EmailItem1.AttachmentsObj
            If Not ea Is Nothing Then
                For Each ea1 In ea.AttachedFiles
                    Using fs = IO.File.OpenRead(ea1.Filename)
                        Await msg.AddAttachmentAsync(IO.Path.GetFileName(ea1.Filename), fs)
                    End Using
                Next
            End If
            Dim response As Response = Await client.SendEmailAsync(msg)
            If response.StatusCode = Net.HttpStatusCode.Accepted Then
                ' The count is added only on Accepted, so emailsSent counts only recipients
                ' SendGrid queued.
                emailsSent += count
                Return True
            End If
            MessageBox.Show("Status Code: " + response.StatusCode.ToString)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return False
    End Function
End Class
