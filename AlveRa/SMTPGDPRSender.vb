Imports System.Net
Imports System.Net.Mail
Imports System.Text

''' <summary>
''' Sends an HTML GDPR template over SMTP, one message per screened recipient, with the
''' recipient's own consent links and name filled in. The SMTP account is the user's Services row,
''' found and used as SMTPMailer does.
''' </summary>
Public Class SMTPGDPRSender
    Public Event SMTPGDPRComplete(count As Integer)

    Private EmailItem1 As EmailItem
    Private template As String
    Private SmtpClient As SmtpClient
    Private myEMailAddr, myName As String

    Public Sub New(ByRef item As EmailItem, ByVal templateText As String)
        EmailItem1 = item
        template = templateText
        Dim dr = RSObjectModel.Application.CustomTables.Tables("Services").Select(String.Format("(ServiceType=13 AND SiteCode ='{0}') OR ServiceType=27", RRdata.userId))
        If dr.Length = 0 Then
            MessageBox.Show("There are no credentials for your user for SMTP emailing in Services table")
            Exit Sub
        End If
        myEMailAddr = dr(0)("ConnectionString").ToString
        myName = dr(0)("Description").ToString
        Dim gmail As Boolean = dr(0)("ServiceProvider").ToString.ToLower.Contains("gmail")
        SmtpClient = New SmtpClient(dr(0)("ServiceProvider").ToString, If(gmail, 587, 25))
        SmtpClient.DeliveryMethod = SmtpDeliveryMethod.Network
        SmtpClient.UseDefaultCredentials = False
        SmtpClient.Credentials = New NetworkCredential(dr(0)("LogonName").ToString, dr(0)("Password").ToString)
        SmtpClient.EnableSsl = gmail
    End Sub

    ''' <summary>
    ''' A failed recipient keeps the error as its status and the rest are still sent. The count of
    ''' messages sent is reported through SMTPGDPRComplete.
    ''' </summary>
    Public Sub Send()
        If SmtpClient Is Nothing Then Return
        Dim RecipientObj As Recipients = EmailItem1.RecipientObj
        Dim mailList = RecipientObj.GetEMailList(EmailItem1)
        If mailList Is Nothing Then Return
        Dim count As Integer = 0
        Try
            Cursor.Current = Cursors.WaitCursor
            For Each recip As Recipient In mailList
                If Not recip.Send Then Continue For
                Try
                    Using message As New MailMessage(New MailAddress(myEMailAddr, myName), New MailAddress(recip.EmailAddr))
                        message.IsBodyHtml = True
                        message.SubjectEncoding = Encoding.UTF8
                        message.BodyEncoding = Encoding.UTF8
                        message.Subject = If(String.IsNullOrEmpty(recip.ItemId), EmailItem1.Subject, RecipientObj.SetSubject(recip.ItemId, EmailItem1.Subject))
                        message.Body = RecipientObj.BodyPlusEscapeChars(PersonalBody(recip))
                        For Each item As EmailAttachment In EmailItem1.AttachmentsObj.AttachedFiles
                            message.Attachments.Add(New Attachment(item.Filename))
                        Next
                        SmtpClient.Send(message)
                    End Using
                    recip.EmailSent = True
                    recip.SentStatus = "sent"
                    count += 1
                Catch ex As Exception
                    recip.EmailSent = False
                    recip.SentStatus = ex.Message
                End Try
            Next
        Finally
            Cursor.Current = Cursors.Default
            SmtpClient.Dispose()
            SmtpClient = Nothing
        End Try
        RaiseEvent SMTPGDPRComplete(count)
    End Sub

    ''' <summary>
    ''' The template's marker links become the recipient's accept, decline and unsubscribe links,
    ''' built as NewEmail builds them, and [FirstName], [LastName] and [DisplayName] are filled.
    ''' </summary>
    Private Function PersonalBody(recip As Recipient) As String
        Dim domain As String = If(String.IsNullOrEmpty(EmailItem1.Domain), "https://www.gdprsite.example", EmailItem1.Domain)
        Dim link = Function(page As String) String.Format("{5}/{0}.html?site={1}&id={2}&company={3}&contact={4}",
                                                         page, EmailItem1.SiteCode, If(recip.ItemId, "").Replace("/", "Q"), Uri.EscapeDataString(If(EmailItem1.CompanyName, "")), Uri.EscapeDataString(If(recip.ItemName, "")), domain)
        Dim sb As New StringBuilder(template)
        sb.Replace("https://www.gdprlink1.example/", link(EmailItem1.AcceptUrl))
        sb.Replace("https://www.gdprlink2.example/", link(EmailItem1.DeclineUrl))
        sb.Replace("https://www.gdprlink3.example/", If(String.IsNullOrEmpty(EmailItem1.UnsubscribeUrl), "", link(EmailItem1.UnsubscribeUrl)))
        sb.Replace("[FirstName]", recip.FirstName)
        sb.Replace("[LastName]", recip.LastName)
        sb.Replace("[DisplayName]", recip.ItemName)
        Return sb.ToString
    End Function

End Class
