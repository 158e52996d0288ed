' The e-mailer's jobs: an email to one contact, a mailshot to a search's results and a GDPR email
' go by SMTP to the Services row's server and are journalled; without SMTP the mail goes to Outlook.
<Collection("Mail")>
Public Class EmailTests
    Implements IDisposable
    ''' <summary>
    ''' The SMTP sink is shared by every test in the "Mail" collection, and its folder keeps all
    ''' mail received during the run, so each test sends to addresses of its own and reads back only
    ''' those through MessagesTo.
    ''' </summary>
    Private ReadOnly smtp As SmtpSink
    ' Outlook's stand-in takes its outbox once a run, so the Outlook tests share one.
    Private Shared ReadOnly outbox As String = Path.Combine(Path.GetTempPath(), "Email.Tests.Outlook." & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test. It points
    ''' OUTLOOK_OUTBOX at the one shared outbox folder and reopens the desk. Desk.Open logs in only
    ''' when the user is not already U1, and it always makes a fresh Logger and Form1.
    ''' </summary>
    Public Sub New(server As ServerFixture, smtp As SmtpSink)
        Me.smtp = smtp
        Environment.SetEnvironmentVariable("OUTLOOK_OUTBOX", outbox)
        Desk.Open()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposes the Form1 that Desk.Open made in the constructor, so the next test's
        ' constructor starts with a new main window.
        Form1.FormObj.Dispose()
    End Sub

    ' The record's E-Mail link opens the e-mailer with the address (DalroNor.Email_Select); the user
    ' writes the mail, attaches a file, picks SMTP under SMTP Settings and sends.
    <Fact>
    Public Sub AnEmailToOneContactArrivesAndIsJournalled()
        ' Candidate inserts the contact and makes it the active document. The record is then
        ' handed to Emailer2, and Id(record) gives back its ContactId.
        Dim record = Candidate("Olive", "olive@example.com")
        Using emailer As New Emailer2(record)
            ' Drive answers every message box and accepts any SMTPCredentials dialog on a 100 ms
            ' timer. It waits up to 20 seconds for SendCompleted and returns the message texts,
            ' failing the test if any text holds "Exception".
            Dim messages = Drive(emailer, Sub()
                                              Show(emailer)
                                              emailer.Recipient(Id(record), "olive@example.com")
                                              emailer.MailSubject("Interview on Monday")
                                              emailer.AddBody("Hello Olive, see you at ten.")
                                              emailer.AddLocalAttachment(Attachment("olive-notes.txt", "Directions to the office"))
                                              emailer.BarCheckItem13.PerformClick()
                                              emailer.BarButtonItem14.PerformClick()
                                          End Sub)
            ' Contains is used here, so other message texts shown on the way do not fail the test.
            Assert.Contains("1 E-Mails sent", messages)
        End Using
        ' Assert.Single both checks that exactly one message reached this address and returns it,
        ' so a duplicate send fails here.
        Dim mail = Assert.Single(smtp.MessagesTo("olive@example.com"))
        Assert.Contains("Subject: Interview on Monday", mail)
        Assert.Contains("Hello Olive, see you at ten.", mail)
        Assert.Contains("Attachment: olive-notes.txt" & vbLf & "Directions to the office", mail)
        ' Journal returns every event row for the contact, so {4} means one entry of event 4 and
        ' nothing else.
        Assert.Equal({4}, Journal(Id(record)))
    End Sub

    ' Each selected search result becomes a recipient (SearchResults2.EmailSelected). With Individual
    ' E-Mails and the 7 Day Rule each person gets a message of his own with the attachment; someone
    ' mailed this week, or with a broken address, gets none.
    <Fact>
    Public Sub AMailshotSendsEachResultItsOwnMessageAndSkipsTheRecentlyMailed()
        ' Cy's LastMailShot is today minus 2 days, for example 2024-05-10 when today is
        ' 2024-05-12, which falls inside seven days. Di's address has no dot after the @.
        Dim people = {Candidate("Ann", "ann@example.com"), Candidate("Bob", "bob@example.com"),
                      Candidate("Cy", "cy@example.com", Date.Today.AddDays(-2).ToString("yyyy-MM-dd")), Candidate("Di", "di@example")}
        Using emailer As New Emailer2()
            Dim messages = Drive(emailer, Sub()
                                              Show(emailer)
                                              emailer.IsMailShot = True
                                              For Each p In people
                                                  Dim row As DataRow = p.ContactsTable.Rows(0)
                                                  ' row(0) is the ContactId, the same column Id reads,
                                                  ' and 2 matches the Descriptor that Candidate
                                                  ' inserts.
                                                  emailer.Recipient(row(0).ToString, 2, row("DisplayName").ToString, row("Email").ToString)
                                              Next
                                              emailer.MailSubject("New roles")
                                              emailer.AddBody("Roles this month are attached.")
                                              emailer.AddLocalAttachment(Attachment("roles.txt", "Two roles in London"))
                                              emailer.BarCheckItem6.PerformClick()
                                              emailer.BarCheckItem5.PerformClick()
                                              emailer.BarCheckItem13.PerformClick()
                                              emailer.BarButtonItem14.PerformClick()
                                          End Sub)
            ' Four recipients go in and two messages count as sent: Ann and Bob, with Cy and Di
            ' skipped.
            Assert.Contains("2 E-Mails sent", messages)
        End Using
        For Each address In {"ann@example.com", "bob@example.com"}
            Dim mail = Assert.Single(smtp.MessagesTo(address))
            ' The vbLf right after the address requires the To line to end there, so a message
            ' shared by Ann and Bob would fail.
            Assert.Contains("To: " & address & vbLf, mail)
            Assert.Contains("Subject: New roles", mail)
            Assert.Contains("Roles this month are attached.", mail)
            Assert.Contains("Attachment: roles.txt" & vbLf & "Two roles in London", mail)
        Next
        Assert.Empty(smtp.MessagesTo("cy@example.com"))
        Assert.Empty(smtp.MessagesTo("di@example"))
        ' Each person's journal list is joined into one string, "4" or "", and the strings keep
        ' the array order. Ann and Bob must have one event 4 each, and Cy and Di must have none.
        Assert.Equal({"4", "4", "", ""}, people.Select(Function(p) String.Join(",", Journal(Id(p)))))
    End Sub

    ' [DisplayName] picked from the subject's menu: with Individual E-Mails each person's own name, in
    ' a shared message a fixed text.
    <Theory>
    <InlineData("Pia", True, "Pia Test")>
    <InlineData("Quin", False, "Mail Message")>
    Public Sub TheSubjectsNameIsThePersonsOwnInIndividualEmails(first As String, individual As Boolean, name As String)
        Dim record = Candidate(first, first & "@example.com")
        Using emailer As New Emailer2(record)
            Dim messages = Drive(emailer, Sub()
                                              Show(emailer)
                                              emailer.Recipient(Id(record), first & "@example.com")
                                              emailer.MailSubject("Roles for [DisplayName]")
                                              emailer.AddBody("Roles this week.")
                                              ' Only the Pia case clicks BarCheckItem6, so Quin's
                                              ' message goes out with it left as the e-mailer sets
                                              ' it.
                                              If individual Then emailer.BarCheckItem6.PerformClick()
                                              emailer.BarCheckItem13.PerformClick()
                                              emailer.BarButtonItem14.PerformClick()
                                          End Sub)
            Assert.Contains("1 E-Mails sent", messages)
        End Using
        ' The trailing vbLf requires [DisplayName] to be replaced by the whole expected text and
        ' nothing after it: "Roles for Pia Test" in one case, "Roles for Mail Message" in the
        ' other.
        Assert.Contains("Subject: Roles for " & name & vbLf, Assert.Single(smtp.MessagesTo(first & "@example.com")))
    End Sub

    ' A mailshot (IsMailShot set before the e-mailer opens) writes one batch journal entry, whose
    ' Value counts the people mailed.
    <Fact>
    Public Sub AMailshotsJournalEntryCountsThePeopleMailed()
        Dim people = {Candidate("Mo", "mo@example.com"), Candidate("Ned", "ned@example.com")}
        Using emailer As New Emailer2()
            Dim messages = Drive(emailer, Sub()
                                              emailer.IsMailShot = True
                                              Show(emailer)
                                              For Each p In people
                                                  Dim row As DataRow = p.ContactsTable.Rows(0)
                                                  emailer.Recipient(row(0).ToString, 2, row("DisplayName").ToString, row("Email").ToString)
                                              Next
                                              emailer.MailSubject("Spring roles")
                                              emailer.AddBody("Roles this spring.")
                                              emailer.BarCheckItem6.PerformClick()
                                              emailer.BarCheckItem13.PerformClick()
                                              emailer.BarButtonItem14.PerformClick()
                                          End Sub)
            Assert.Contains("2 E-Mails sent", messages)
        End Using
        ' The row is found by event 35 and the subject text, so the subject must not be reused by
        ' another test on the same database, or Single fails.
        Dim batch As DataRow = Assert.Single(RRdata.DataServer.SQLQuery("Select Value From Journal Where Event = 35 And Text = 'Spring roles'").Rows.Cast(Of DataRow))
        ' Value 2 is the count of people mailed, Mo and Ned.
        Assert.Equal(2, CInt(batch(0)))
    End Sub

    ' The search results' GDPR E-Mail opens the e-mailer for GDPR (SearchResults2.EmailGDPR): the
    ' server's GDPR templates are listed, and each person gets the template and subject with his name
    ' filled in.
    <Fact>
    Public Sub AGdprEmailFillsTheTemplateForEachPersonAndRecordsTheRequest()
        ' The template is saved on the file server before the e-mailer opens, so it can be listed.
        ' It holds the [FirstName] and [LastName] placeholders that are checked later.
        RRdata.DataFiles.SaveStringToFile("<p>Dear [FirstName] [LastName],</p><p>May we keep your details?</p>", "Templates\GDPR\Consent.htm")
        Dim people = {Candidate("Eve", "eve@example.com"), Candidate("Fay", "fay@example.com")}
        Using emailer As New Emailer2()
            Dim messages = Drive(emailer, Sub()
                                              ' Show is called directly rather than through the
                                              ' Show helper. The pump waits until after the GDPR
                                              ' flags and recipients are set, at the Pump below.
                                              emailer.Show()
                                              emailer.IsMailShot = True
                                              emailer.IsGDPR = True
                                              emailer.MailSubject("GDPR Consent Request for [FirstName]")
                                              For Each p In people
                                                  Dim row As DataRow = p.ContactsTable.Rows(0)
                                                  emailer.Recipient(row(0).ToString, 2, row("DisplayName").ToString, row("Email").ToString)
                                              Next
                                              ' Lets the queued start-up work run, so the GDPR
                                              ' template box is filled and shown before it is
                                              ' checked.
                                              Pump()
                                              Assert.True(emailer.ComboBox4.Visible)
                                              Assert.Equal("Consent.htm", emailer.ComboBox4.Text)
                                              emailer.AddLocalAttachment(Attachment("privacy.txt", "Our privacy notice"))
                                              emailer.BarCheckItem13.PerformClick()
                                              emailer.BarButtonItem14.PerformClick()
                                          End Sub)
            Assert.Contains("2 E-Mails sent", messages)
            emailer.TabPage1.Dispose() ' the page the GDPR e-mailer took out of its tabs is not disposed with it
        End Using
        For Each p In people
            Dim first As String = p.ContactsTable.Rows(0)("FirstName").ToString
            Dim mail = Assert.Single(smtp.MessagesTo(first.ToLower & "@example.com"))
            Assert.Contains("Subject: GDPR Consent Request for " & first & vbLf, mail)
            ' Candidate always inserts the last name Test, so Eve's template gives "Dear Eve
            ' Test,".
            Assert.Contains("Dear " & first & " Test,", mail)
            Assert.Contains("Attachment: privacy.txt" & vbLf & "Our privacy notice", mail)
            Assert.Equal({40}, Journal(Id(p)))
            ' GDPRStatus is read back from the contact row after the send.
            Assert.Equal("Requested Consents", RRdata.DataServer.GetItem("Contacts", Id(p), "GDPRStatus").ToString)
        Next
    End Sub

    ' The GDPR dialog opened for an e-mail's recipients sends the mail written in it to them.
    <Fact>
    Public Sub TheGdprDialogSendsToTheRecipientsItWasOpenedFor()
        Dim record = Candidate("Ida", "ida@example.com")
        ' The Recipients object is built from the record, and the address is then added to it, so
        ' the dialog has one recipient.
        Dim item As New EmailItem With {.RecipientObj = New Recipients(record)}
        item.RecipientObj.AddRecipient(Id(record), "ida@example.com")
        Dim messages As List(Of String)
        Using mail As New SMTPGDPR(item, "<p>May we keep your details?</p>")
            mail.Show()
            Pump()
            mail.TextBox1.Text = "GDPR Consent Request"
            ' the test server's own certificate trusted
            Net.ServicePointManager.ServerCertificateValidationCallback = Function(s, c, ch, e) True
            Try
                ' Answering returns the texts of the message boxes shown during the send click.
                messages = Dialogs.Answering(Sub() mail.ToolStripButton1.PerformClick())
            Finally
                Net.ServicePointManager.ServerCertificateValidationCallback = Nothing
            End Try
        End Using
        ' Equal requires exactly one message, the singular "E-Mail sent".
        Assert.Equal({"E-Mail sent"}, messages)
        Dim sent = Assert.Single(smtp.MessagesTo("ida@example.com"))
        Assert.Contains("Subject: GDPR Consent Request", sent)
        Assert.Contains("May we keep your details?", sent)
    End Sub

    ' A send without a subject, or a shared message whose body greets each person by name, is refused.
    <Fact>
    Public Sub ASendWithoutSubjectOrWithAGreetingInASharedMessageIsRefused()
        Dim record = Candidate("Gus", "gus@example.com")
        Using emailer As New Emailer2(record)
            Dim messages = Drive(emailer, Sub()
                                              Show(emailer)
                                              emailer.Recipient(Id(record), "gus@example.com")
                                              ' The body greets by [FirstName] and no subject has
                                              ' been set yet, so the first send stops at the
                                              ' subject check.
                                              emailer.AddBody("Dear [FirstName], hello")
                                              emailer.BarCheckItem13.PerformClick()
                                              emailer.BarButtonItem14.PerformClick()
                                              ' With the subject now set, the second send reaches
                                              ' the salutation check, because BarCheckItem6 was
                                              ' never clicked in this test.
                                              emailer.MailSubject("Hello")
                                              emailer.BarButtonItem14.PerformClick()
                                          End Sub, wait:=False)
            Assert.Contains("Please enter a Subject for the email.", messages)
            Assert.Contains("This email contains a salutation - you must use Individual E-Mails", messages)
        End Using
        Assert.Empty(smtp.MessagesTo("gus@example.com"))
        ' No journal entry is made for either refused send.
        Assert.Empty(Journal(Id(record)))
    End Sub

    ' With Outlook picked and Preview off, the mail goes to Outlook's outbox, with no message on the
    ' way but the count.
    <Fact>
    Public Sub WithoutSmtpTheMailGoesToOutlooksOutbox()
        Dim record = Candidate("Hal", "hal@example.com")
        Using emailer As New Emailer2(record)
            Dim messages = Drive(emailer, Sub()
                                              Show(emailer)
                                              emailer.Recipient(Id(record), "hal@example.com")
                                              emailer.MailSubject("Your contract")
                                              emailer.AddBody("Please sign the contract.")
                                              emailer.AddLocalAttachment(Attachment("contract.txt", "Terms"))
                                              emailer.BarCheckItem1.PerformClick()
                                              ' Checked is set directly rather than clicked.
                                              emailer.BarCheckItem7.Checked = False
                                              emailer.BarButtonItem14.PerformClick()
                                          End Sub)
            ' Equal, unlike Contains, allows no message other than the count.
            Assert.Equal({"1 E-Mails sent"}, messages)
        End Using
        ' OutlookMailTo reads every .eml file in the shared outbox, so only the file for this
        ' address is matched.
        Dim mail As String = Assert.Single(OutlookMailTo("hal@example.com"))
        Assert.Contains("Subject: Your contract", mail)
        Assert.Contains("Please sign the contract.", mail)
        ' In Outlook's mail the attachment shows as a MIME filename header, not in the sink's
        ' decoded layout.
        Assert.Contains("filename=""contract.txt""", mail)
        Assert.Empty(smtp.MessagesTo("hal@example.com"))
        Assert.Equal({4}, Journal(Id(record)))
    End Sub

    ' Outlook's sender leaves a result file per job in RSEmailer\Sent; the logger's pass logs and
    ' stamps the recipients of every file it finds, not only of the last one.
    <Fact>
    Public Sub EveryOutlookResultFileOfAPassIsLogged()
        ' A fresh folder means the Sent folder holds only the two files written here.
        RRdata.RSEmailerFolder = Path.Combine(Path.GetTempPath(), "Email.Tests.RSEmailer." & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(RRdata.RSEmailerFolder, "Sent"))
        Dim people = {Candidate("Kit", "kit@example.com"), Candidate("Lou", "lou@example.com")}
        For Each p In people
            ' One job file per person, each with a single recipient marked as sent, so the pass
            ' has two files to handle.
            Dim details As New EmailerDetails With {.Subject = "Open day", .EMailsSent = 1}
            details.Recipients.Add(New RSAddIn.Recipient With {.ContactId = Id(p), .Email = p.ContactsTable.Rows(0)("Email").ToString, .Descriptor = 2, .Send = True, .EmailSent = True})
            File.WriteAllText(Path.Combine(RRdata.RSEmailerFolder, "Sent", Id(p) & ".json"), Newtonsoft.Json.JsonConvert.SerializeObject(details))
        Next
        Dim logger As New EMailLogger
        ' One message per file: a pass that handled only the last file would show a single
        ' message.
        Assert.Equal({"1 EMails with subject <Open day> sent via Outlook", "1 EMails with subject <Open day> sent via Outlook"}, Dialogs.Answering(Sub() logger.Process()))
        For Each p In people
            ' Each contact must get exactly one log item of type 10.
            Assert.Single(RRdata.DataServer.SQLQuery(String.Format("Select * From LogItems Where ItemId = '{0}' And Type = 10", Id(p))).Rows)
            Assert.False(IsDBNull(RRdata.DataServer.SQLQuery(String.Format("Select DateEmailed From Contacts Where ContactId = '{0}'", Id(p))).Rows(0)(0)))
        Next
        ' Every result file is removed from Sent once it has been processed.
        Assert.Empty(Directory.GetFiles(Path.Combine(RRdata.RSEmailerFolder, "Sent")))
    End Sub

    ' SMTP Settings > OK keeps SMTP as the user's service (Settings row 50): the E-Mailer opened
    ' again is on SMTP and sends through the SMTP server.
    <Fact>
    Public Sub TheEmailerReopensOnTheSmtpServiceChosen()
        Dim record = Candidate("Jo", "jo@example.com")
        Using first As New Emailer2(record)
            ' The first e-mailer only clicks BarCheckItem13; Drive's timer accepts the
            ' SMTPCredentials dialog. wait:=False because nothing is sent.
            Assert.Contains("Please close and re-open the RS E-Mailer", Drive(first, Sub()
                                                                                 Show(first)
                                                                                 first.BarCheckItem13.PerformClick()
                                                                             End Sub, wait:=False))
        End Using
        ' A second e-mailer on the same record that never clicks BarCheckItem13, so SMTP can only
        ' come from what was stored.
        Using emailer As New Emailer2(record)
            Dim messages = Drive(emailer, Sub()
                                              Show(emailer)
                                              emailer.Recipient(Id(record), "jo@example.com")
                                              emailer.MailSubject("Reopened")
                                              emailer.AddBody("Sent by SMTP after a reopen.")
                                              emailer.BarButtonItem14.PerformClick()
                                          End Sub)
            Assert.Contains("1 E-Mails sent", messages)
        End Using
        ' The message arriving at the sink shows the new e-mailer kept SMTP.
        Assert.Contains("Sent by SMTP after a reopen.", Assert.Single(smtp.MessagesTo("jo@example.com")))
    End Sub

    ' E-Mailer Lite (Search results > Export > Outlook Mailer) sends its document through Outlook:
    ' the mail holds the typed text, not the RTF the document is saved as.
    <Fact>
    Public Sub TheLiteMailersOutlookMailHoldsTheTypedText()
        Dim record = Candidate("Ivy", "ivy@example.com")
        ' Drive takes only an Emailer2, so this mailer is run through Dialogs.Answering directly,
        ' with no SendCompleted wait.
        Using mailer As New Emailer3(record)
            Dim messages = Dialogs.Answering(Sub()
                                                 mailer.Show()
                                                 mailer.Recipient(Id(record), "ivy@example.com")
                                                 mailer.MailSubject("Your start date")
                                                 mailer.AddBody("You start on the first of May.")
                                                 mailer.ToolStripButton7.PerformClick()
                                                 mailer.ToolStripButton5.PerformClick()
                                             End Sub)
            Assert.Equal({"1 E-Mails sent"}, messages)
        End Using
        Dim mail As String = Assert.Single(OutlookMailTo("ivy@example.com"))
        Assert.Contains("You start on the first of May.", mail)
        ' "\rtf" opens every RTF document, so its absence shows the typed text went out rather
        ' than the saved RTF.
        Assert.DoesNotContain("\rtf", mail)
    End Sub

    ' Save Template named in its box while the file server takes no file: the user is told, and the
    ' template is not listed.
    <Fact>
    Public Sub ATemplateTheFileServerDoesNotTakeIsNotListed()
        Using emailer As New Emailer2(Candidate("Tam", "tam@example.com"))
            Show(emailer)
            Dim files = RRdata.DataFiles
            Dim seen As New List(Of String)
            ' Any form that shows a message text is recorded and closed. Any other form, the name
            ' prompt, gets "Lost" in its first TextBox and is accepted.
            Dialogs.Handling(Sub(f)
                                 If Dialogs.MessageText(f) IsNot Nothing Then
                                     seen.Add(Dialogs.MessageText(f))
                                     f.Close()
                                 Else
                                     f.Controls.OfType(Of TextBox).First.Text = "Lost"
                                     f.AcceptButton.PerformClick()
                                 End If
                             End Sub, Sub()
                                          ' The file server is removed only for the click and put
                                          ' back straight after it.
                                          RRdata.DataFiles = Nothing
                                          emailer.BarButtonItem2.PerformClick()
                                          RRdata.DataFiles = files
                                      End Sub)
            Assert.Equal({"Error transfering email template to database"}, seen)
            ' The typed name "Lost" would appear in the list as "Lost.htm".
            Assert.False(emailer.RepositoryItemComboBox1.Items.Contains("Lost.htm"))
        End Using
    End Sub

    Private Shared Function OutlookMailTo(address As String) As List(Of String)
        Return Directory.GetFiles(outbox, "*.eml").Select(AddressOf File.ReadAllText).Where(Function(m) m.Contains("To: " & address)).ToList()
    End Function
End Class
