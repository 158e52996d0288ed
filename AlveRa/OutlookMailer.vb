' Sends one e-mail batch through Outlook from an EmailItem. The constructor starts Outlook and a
' NewEmail builder; if that fails, SendEmails returns at once. SendEmails builds a MailData from
' the item (with GDPR settings when set), writes the HTML editor's content to a temporary .htm
' file when there is no content file, then sends one item per recipient or one shared item.
' AddRecipient stores each recipient's result on it, and MailComplete reports the count. CloseDown
' releases the builder and Outlook and deletes the temporary HTML file.
Imports System.IO
Imports Microsoft.Office.Interop.Outlook

''' <summary>
''' Sends an Emailer2 mail through Outlook: one item per screened recipient with individual
''' e-mails, else one item to all of them as To, CC or BCC. Items are built by NewEmail from a
''' content file, which is the editor's HTML when the EmailItem has no ContentFile. With Preview
''' the items are displayed instead of sent.
''' </summary>
Public Class OutlookMailer
    ''' <summary>
    ''' count is the number of recipients whose address resolved; in individual mode it is also the
    ''' number of items delivered.
    ''' </summary>
    Public Event MailComplete(count As Integer)

    Private EmailItem1 As EmailItem
    Private ObjOutlook As Microsoft.Office.Interop.Outlook.Application
    Private NewEmailer1 As NewEmail
    ''' <summary>
    ''' Set only when SendEmails writes the editor's HTML; CloseDown deletes that file.
    ''' </summary>
    Private htmlFile As String

    Public Sub New(ByRef item As EmailItem)
        EmailItem1 = item
        Try
            ObjOutlook = New Microsoft.Office.Interop.Outlook.Application
            NewEmailer1 = New NewEmail(ObjOutlook)
        Catch ex As System.Exception
            ' NewEmailer1 stays Nothing here, which makes SendEmails return without sending.
            MessageBox.Show("Please check that Outlook is open")
        End Try
    End Sub

    Public Sub SendEmails()
        If NewEmailer1 Is Nothing Then Return
        Dim RecipientObj As Recipients = EmailItem1.RecipientObj
        Dim mailList = RecipientObj.GetEMailList(EmailItem1)
        ' No list means no send and no MailComplete event.
        If mailList Is Nothing Then Return
        Dim mailInfo As New MailData With {.Subject = EmailItem1.Subject, .ContentFile = EmailItem1.ContentFile, .AttachmentsObj = EmailItem1.AttachmentsObj,
                                           .IndividualEmails = EmailItem1.IndividualEmails, .IsGDPR = EmailItem1.IsGDPR}
        If EmailItem1.IsGDPR Then mailInfo.GDPRObj = New GDPRSettings With {.SiteCode = EmailItem1.SiteCode, .CompanyName = If(EmailItem1.CompanyName, ""), .AcceptUrl = EmailItem1.AcceptUrl,
                                                                           .DeclineUrl = EmailItem1.DeclineUrl, .UnsubscribeUrl = EmailItem1.UnsubscribeUrl, .Domain = EmailItem1.Domain}
        If String.IsNullOrEmpty(mailInfo.ContentFile) Then
            htmlFile = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString & ".htm")
            File.WriteAllText(htmlFile, RecipientObj.BodyPlusEscapeChars(EmailItem1.HTMLEditor.Content.GetDocumentHtml))
            mailInfo.ContentFile = htmlFile
        End If
        Dim count As Integer = 0
        Try
            Cursor.Current = Cursors.WaitCursor
            If EmailItem1.IndividualEmails Then
                For Each recip As Recipient In mailList
                    ' Recipients marked not to send are skipped and not counted.
                    If Not recip.Send Then Continue For
                    Dim item As MailItem = NewEmailer1.NewMailItem(recip, mailInfo).Item1
                    ' A missing item stops the loop; later recipients get nothing, and the count
                    ' so far is still reported.
                    If item Is Nothing Then Exit For
                    ' A recipient with an ItemId gets a subject made for that item.
                    If Not String.IsNullOrEmpty(recip.ItemId) Then item.Subject = RecipientObj.SetSubject(recip.ItemId, EmailItem1.Subject)
                    ' An item whose address does not resolve is neither sent nor displayed.
                    If AddRecipient(item, recip, OlMailRecipientType.olTo) Then
                        Deliver(item)
                        count += 1
                    End If
                Next
            Else
                Dim item As MailItem = NewEmailer1.NewMailItem(Nothing, mailInfo).Item1
                If item IsNot Nothing Then
                    For Each recip As Recipient In mailList
                        ' BCCItem wins over CCItem, e.g. a recipient with both set goes as BCC;
                        ' with neither it goes as To.
                        If recip.Send AndAlso AddRecipient(item, recip, If(recip.BCCItem, OlMailRecipientType.olBCC, If(recip.CCItem, OlMailRecipientType.olCC, OlMailRecipientType.olTo))) Then count += 1
                    Next
                    ' The shared item goes once, after all recipients are added, and only if at
                    ' least one resolved.
                    If count > 0 Then Deliver(item)
                End If
            End If
        Catch ex As System.Exception
            MessageBox.Show("Outlook e-mails " & ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        ' Also raised after an exception, with the count reached before it.
        RaiseEvent MailComplete(count)
    End Sub

    ''' <summary>
    ''' The recipient counts as sent once Outlook resolves its address.
    ''' </summary>
    Private Function AddRecipient(item As MailItem, recip As Recipient, recipientType As OlMailRecipientType) As Boolean
        ' The address is trimmed before Outlook sees it.
        Dim rec = item.Recipients.Add(recip.EmailAddr.Trim)
        rec.Type = recipientType
        ' Resolve's result decides whether the recipient counts as sent, and SentStatus records it
        ' as text.
        recip.EmailSent = rec.Resolve
        recip.SentStatus = If(recip.EmailSent, "sent", "Invalid E-Mail Address")
        Return recip.EmailSent
    End Function

    Private Sub Deliver(item As MailItem)
        ' When SaveToSentFolder is off, Outlook deletes the item after sending, so no copy stays
        ' in Sent Items.
        item.DeleteAfterSubmit = Not EmailItem1.SaveToSentFolder
        ' With Preview the item is only displayed, yet the caller has already counted it.
        If EmailItem1.Preview Then item.Display() Else item.Send()
    End Sub

    Public Sub CloseDown()
        If NewEmailer1 IsNot Nothing Then NewEmailer1.CloseDown()
        NewEmailer1 = Nothing
        ObjOutlook = Nothing
        If htmlFile IsNot Nothing Then File.Delete(htmlFile)
        EmailItem1 = Nothing
    End Sub

End Class
