' Collects email attachments and dispatches the email send for the Emailer2 form. Attachments
' reach ListView1 in three ways: a comma-separated drag-drop payload, the file dialog, or a menu
' built from desktop rows. Each list item's Tag holds the EmailAttachment that AttachmentsObj
' returned, so removing an item hands that same object back. The send button checks recipients and
' subject, copies form options into EmailItem1, then either exports for Outlook or creates one
' mailer whose completion event routes to OnMailComplete. OnMailComplete writes logs and journals,
' detaches the handlers and raises SendCompleted, so EmailItem1, RecipientsObj, AttachmentsObj and
' the mailer fields are shared across the whole sequence.
Imports System.IO
Imports RestSharp
Imports Newtonsoft.Json
Imports DevExpress.XtraBars
Imports DevExpress.Export
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Tile
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports RSObjectModel
Imports RSProperties2
Imports RSFunctions2
Imports RSFiles2
Imports Word = Microsoft.Office.Interop.Word
Imports SendGrid
Imports System.DirectoryServices.AccountManagement

Partial Public Class Emailer2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Only drops carrying comma-separated text are handled; any other drop does nothing. The first
    ''' field picks the branch, the second is a contact ID or a file name, and the fourth is the
    ''' caption shown in the list.
    ''' </summary>
    Private Sub ListView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragDrop


        Dim dataObj As DataObject = e.Data

        Dim itemObj As EmailAttachment
        Dim li As ListViewItem = Nothing

        Try
            If dataObj.GetDataPresent(DataFormats.CommaSeparatedValue) Then

                Dim droplist As String()
                ' For example, a payload of "2,cv.pdf,x,My CV" splits so that droplist(1) is
                ' "cv.pdf" and droplist(3) is "My CV", and it goes to the "2" branch.
                droplist = dataObj.GetData(DataFormats.CommaSeparatedValue).split(",")
                Select Case droplist(0)


                    Case "0"   'contact


                        Dim arows As DataRow

                        arows = Datasource.FindContact(droplist(1))
                        If arows Is Nothing Then Exit Sub


                        ' The contact row's second column must equal 2, otherwise the drop is
                        ' silently ignored.
                        If CInt(arows.Item(1)) <> 2 Then Exit Sub


                        ' Single quotes in the ID are doubled so the ID stays inside the quoted
                        ' filter literal. Only rows of AttachmentType 21 or 40 are offered, which
                        ' the status message below calls public CVs.
                        Dim dtcvs As DataTable = RRdata.DataServer.SelectFromTable("Attachments", $"(AttachmentType=21 OR AttachmentType=40) AND ID='{droplist(1).Replace("'", "''")}'")

                        If dtcvs.Rows.Count = 0 Then
                            RSObjectModel.Application.ShowStatus(Me, "There are no public CVs for this candidate")
                            Exit Sub
                        End If

                        RSObjectModel.Application.ShowStatus(Me, "Ready")
                        LogRecipient(droplist(1), "Candidate")

                        ' The menu is rebuilt on every contact drop. Add appends, so index i
                        ' always points at the item just added. Its Tag "contactId,Ref,9" is split
                        ' again in SelectAttachment.
                        ContextMenuStrip2.Items.Clear()
                        Dim i As Integer = 0
                        For Each cvrow As DataRow In dtcvs.Rows


                            ContextMenuStrip2.Items.Add(cvrow("Filename").ToString(), My.Resources.cv30_transp, AddressOf SelectAttachment)
                            ContextMenuStrip2.Items(i).Tag = droplist(1) & "," & cvrow("Ref").ToString() & ",9"
                            i = i + 1
                        Next

                        ' With exactly one CV the item is clicked in code and added at once, so no
                        ' menu appears; otherwise the user picks from the menu.
                        If ContextMenuStrip2.Items.Count = 1 Then
                            ContextMenuStrip2.Items.Item(0).PerformClick()
                        Else
                            ContextMenuStrip2.Show(ListView1, New Point(10, 10))
                        End If

                        Exit Sub

                    Case "2", "14" 'cv

                        Cursor.Current = Cursors.WaitCursor
                        itemObj = AttachmentsObj.AddAttachment(droplist(1))
                        ' ListView1's image index is 1 for PDFs and 0 for other files. The next
                        ' branch always uses 0, and types 20 and 23 use 4.
                        If Path.GetExtension(droplist(1)).ToLower = ".pdf" Then
                            li = New ListViewItem(droplist(3), 1)
                        Else
                            li = New ListViewItem(droplist(3), 0)
                        End If

                        li.Tag = itemObj

                        ListView1.Items.Add(li)
                    Case "3", "8", "16", "18", "19", "22" 'local doc or filebankdoc
                        Cursor.Current = Cursors.WaitCursor
                        itemObj = AttachmentsObj.AddAttachment(droplist(1))

                        li = New ListViewItem(droplist(3), 0)
                        li.Tag = itemObj

                        ListView1.Items.Add(li)

                    Case "20"
                        ' Type 20 goes through AddLocalAttachment, as file-dialog picks do, while
                        ' the other types use AddAttachment.
                        itemObj = AttachmentsObj.AddLocalAttachment(droplist(1))
                        li = New ListViewItem(droplist(3), 4)
                        li.Tag = itemObj
                        ListView1.Items.Add(li)
                    Case "23" 'cover letter from Contact document folder
                        Cursor.Current = Cursors.WaitCursor
                        itemObj = AttachmentsObj.AddAttachment(droplist(1))
                        li = New ListViewItem(droplist(3), 4)
                        li.Tag = itemObj
                        ListView1.Items.Add(li)
                End Select
            End If
        Catch ex As Exception
            ' Errors are shown as the full exception text. The Finally block also runs on the
            ' early Exit Sub paths, so the wait cursor is always reset.
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Handles a click on a CV menu item. Its Tag holds the contact ID, the attachment reference
    ''' and the journal event, and the reference is resolved by AddAttachment.
    ''' </summary>
    Private Sub SelectAttachment(sender As Object, e As EventArgs)

        Dim droplist As String()
        droplist = sender.tag.ToString.Split(",")

        Dim itemObj As EmailAttachment

        itemObj = AttachmentsObj.AddAttachment(droplist(1))
        If itemObj Is Nothing Then
            MessageBox.Show("Attachment file not found or corrupted")
            Exit Sub
        End If

        ' The third tag field, "9" for items built in ListView1_DragDrop, is stored as the
        ' attachment's JournalEvent.
        itemObj.CandidateId = droplist(0)
        itemObj.JournalEvent = droplist(2)

        ' If the contact is no longer found, the attachment is still listed, just without the
        ' candidate name and email.
        Dim arows = Datasource.FindContact(droplist(0))
        If arows IsNot Nothing Then
            itemObj.Candidate = arows("DisplayName").ToString
            itemObj.CandidateEmail = arows("Email").ToString
        End If

        Dim li As ListViewItem = Nothing
        If Path.GetExtension(droplist(1)).ToLower = ".pdf" Then
            li = New ListViewItem(DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Text, 1)
        Else
            li = New ListViewItem(DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Text, 0)
        End If

        li.Tag = itemObj

        ListView1.Items.Add(li)

        For Each dItem As ToolStripMenuItem In ContextMenuStrip2.Items
            RemoveHandler ContextMenuStrip2.Click, AddressOf SelectAttachment
        Next

    End Sub
    ''' <summary>
    ''' Copies a server file to a temp file and registers the copy for later deletion. It returns
    ''' Nothing when the copy fails, and in that case nothing is registered.
    ''' </summary>
    Private Function GetTempFile(FileName As String) As String
        Dim oName As String

        oName = RRdata.FileServer.ToTempFile(FileName)
        If oName Is Nothing Then
            Return Nothing
        Else
            Datasource.AddToDeleteList(oName)
            Return oName
        End If
    End Function

    ''' <summary>
    ''' Adds a file picked from disk. Non-PDF files get image index 2 here, not the 0 used for
    ''' dropped files.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        Try
            If OpenFileDialog1 Is Nothing Then
                OpenFileDialog1 = New OpenFileDialog()
            End If


            OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            OpenFileDialog1.Filter = "doc files (*.doc)|*.doc|All files (*.*)|*.*"
            ' FilterIndex is 1-based, so 2 makes "All files" the default filter.
            OpenFileDialog1.FilterIndex = 2
            OpenFileDialog1.RestoreDirectory = True
            OpenFileDialog1.Title = "Select Attachment"

            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then

                Dim itemObj As EmailAttachment
                Dim li As ListViewItem
                itemObj = AttachmentsObj.AddLocalAttachment(OpenFileDialog1.FileName)
                If Path.GetExtension(OpenFileDialog1.FileName).ToLower = ".pdf" Then
                    li = New ListViewItem(Path.GetFileName(OpenFileDialog1.FileName), 1)
                Else
                    li = New ListViewItem(Path.GetFileName(OpenFileDialog1.FileName), 2)
                End If

                li.Tag = itemObj


                ListView1.Items.Add(li)

            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' The dialog is disposed whether a file was chosen, the dialog was cancelled, or an
            ' error occurred.
            OpenFileDialog1.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds ContextMenu1 from desktop rows of DesktopType 5, 6, 8 or 20. Each item's text is the
    ''' row's Filename, which User_Click1 later matches on. If no rows qualify, no menu is shown.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        Dim dtRow As DataRow


        ContextMenu1.MenuItems.Clear()
        Try


            For Each dtRow In RRdata.dtDeskTop.Rows

                ' Deleted rows are skipped because reading fields of a deleted DataRow throws.
                If dtRow.RowState <> DataRowState.Deleted Then


                    Select Case dtRow("DesktopType")
                        Case 5, 6, 8, 20

                            ContextMenu1.MenuItems.Add(dtRow("Filename"), AddressOf User_Click1)
                    End Select
                End If
            Next

            If ContextMenu1.MenuItems.Count = 0 Then

            Else
                ContextMenu1.Show(Button1, New Point(10, 10))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Finds the first live desktop row whose Filename equals the clicked menu text and attaches
    ''' that file. The icon follows the row type: 5 and 6 use 1 for PDFs and 0 otherwise, while 8,
    ''' 12 and 20 use 2.
    ''' </summary>
    Private Sub User_Click1(sender As System.Object, e As System.EventArgs)
        Dim arows As DataRow
        Dim newLI As ListViewItem = Nothing
        Try
            For Each arows In RRdata.dtDeskTop.Rows

                If arows.RowState <> DataRowState.Deleted Then
                    If arows("Filename") = sender.text Then
                        Dim itemObj As EmailAttachment

                        itemObj = AttachmentsObj.AddAttachment(sender.text)
                        Select Case arows("DesktopType")
                            Case 5, 6

                                If Path.GetExtension(itemObj.Filename).ToLower = ".pdf" Then
                                    newLI = ListView1.Items.Add(sender.text, 1)
                                Else
                                    newLI = ListView1.Items.Add(sender.text, 0)
                                End If

                            Case 8, 12
                                newLI = ListView1.Items.Add(sender.text, 2)

                            Case 20
                                newLI = ListView1.Items.Add(sender.text, 2)

                        End Select


                        newLI.Tag = itemObj

                        ' Stopping at the first match means rows that share a filename add the
                        ' attachment only once.
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the first selected attachment. DeleteFile receives the EmailAttachment from the Tag
    ''' before the row is removed, which keeps the attachment store and the list in step. With no
    ''' selection nothing happens.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click

        If Not ListView1.SelectedItems.Count = 0 Then

            Dim li As ListViewItem = ListView1.SelectedItems(0)
            AttachmentsObj.DeleteFile(DirectCast(li.Tag, EmailAttachment))

            ListView1.SelectedItems(0).Remove()
        End If

    End Sub

    ''' <summary>
    ''' Send handler. The order is recipient and subject checks, Outlook-only prompts, copying
    ''' options into EmailItem1, preparing content by source, then export or dispatch.
    ''' </summary>
    Private Sub BarButtonItem14_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem14.ItemClick

        Try


            ' With no recipients the handler returns without any message.
            If RecipientsObj.EmailCount = 0 Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(ComboBox1.Text) Then

                MessageBox.Show("Please enter a Subject for the email.")
                Exit Sub
            End If

            EmailItem1.Content = String.Empty


            ' For example, with 12 recipients, a salutation and Individual E-Mails unticked, the
            ' user is asked to switch. The handler returns whatever the answer, so the user must
            ' press send again after setting Preview.
            If Service = MailService.Outlook Then
                If RecipientsObj.EmailCount >= 10 And hasSalutation And BarCheckItem6.Checked = False Then

                    If MessageBox.Show("E-Mailing with a Salutation requires Individual E-Mails." + Environment.NewLine + "Do you want to Send Individual E-Mails ?", "Individual E-Mails Check", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                        BarCheckItem6.Checked = True
                        EmailItem1.IndividualEmails = True
                    End If
                    MessageBox.Show("Please set the Preview tick box to show all emails before sending, or un-tick it")

                    Exit Sub
                End If

                If BarCheckItem7.Checked And RecipientsObj.EmailCount >= 5 And BarCheckItem6.Checked Then
                    If MessageBox.Show("Email Preview is on - Continue with Preview on ?", "Preview Check", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                End If

                ' BarCheckItem4 is the option ExportEmails maps to BCC. With five or more
                ' recipients, no BCC and no individual emails, every recipient would see the list,
                ' so the user must confirm.
                If RecipientsObj.EmailCount >= 5 And BarCheckItem4.Checked = False And Not BarCheckItem6.Checked Then

                    If MessageBox.Show("Warning! You are sending emails with a public list of recipients - Continue?", "Privacy Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                End If
            End If

            ' When no log subject is entered, it defaults to "E-Mail Subject: " plus the subject
            ' and is written back into TextBox1.
            If String.IsNullOrEmpty(TextBox1.Text) Then TextBox1.Text = "E-Mail Subject: " + ComboBox1.Text

            EmailItem1.LogSubject = TextBox1.Text
            EmailItem1.Subject = ComboBox1.Text
            EmailItem1.CreateCallBacks = BarCheckItem10.Checked
            EmailItem1.Preview = BarCheckItem7.Checked
            EmailItem1.CreateLogs = BarCheckItem9.Checked
            EmailItem1.IsGDPR = IsGDPR
            EmailItem1.SaveToSentFolder = BarCheckItem8.Checked

            EmailItem1.IndividualEmails = BarCheckItem6.Checked

            EmailItem1.Salutation = salutationString

            ' Source 1 sends straight from the HTML editor. Source 2 uses the rich text editor's
            ' saved document and text files, and the saved document is queued for deletion.
            Select Case EmailItem1.Source
                Case 1
                    EmailItem1.HTMLEditor = WinFormHtmlEditor1

                Case 2


                    ' SendGrid sends HTML, so the rich text is copied into the HTML editor and its
                    ' tab is shown for the user to confirm before anything is sent.
                    If Service = MailService.SendGrid Then
                        EmailItem1.HTMLEditor = WinFormHtmlEditor1
                        WinFormHtmlEditor1.Content.ClearContent()
                        WinFormHtmlEditor1.Content.InsertHtml(RichTextEditor1.RichEditControl.HtmlText)
                        TabControl1.SelectedTab = TabControl1.TabPages(0)
                        If Windows.Forms.MessageBox.Show("Your content to send via SendGrid as html is shown in the panel. Continue?", "Check Content", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
                    End If
                    EmailItem1.ContentFile = RichTextEditor1.GetSavedDocFile
                    EmailItem1.ContentTextFile = RichTextEditor1.GetContentTextFile
                    EmailItem1.Source = 2

                    EmailItem1.WordContent = RichTextEditor1.GetBodyText()

                    Datasource.AddToDeleteList(EmailItem1.ContentFile)

            End Select


            ' When the export setting is on with Outlook, the emails are written out by
            ' ExportEmails instead of being sent. No mailer is created, so OnMailComplete is not
            ' triggered on this path.
            If RSObjectModel.Application.Settings.ExportEmailsForOutlook And Service = MailService.Outlook Then
                ExportEmails(EmailItem1)
            Else


                RecipientsObj.IsGDPR = IsGDPR
                ' GDPR mail always goes out as individual emails, using a template chosen in
                ' ComboBox4 from Templates\GDPR.
                If IsGDPR Then
                    EmailItem1.IndividualEmails = True

                    If String.IsNullOrEmpty(ComboBox4.Text) Then
                        MessageBox.Show("Please select a GDPR E-Mail template file.")
                        Exit Sub
                    End If

                    ' HTML templates are sent here and the handler exits, so the general dispatch
                    ' below is skipped. For SendGrid, ContentFile is given the template's HTML
                    ' text itself rather than a path.
                    If ComboBox4.Text.ToLower.EndsWith(".htm") Or ComboBox4.Text.ToLower.EndsWith(".html") Then

                        templateSMTP = RRdata.DataFiles.GetFileAsString("Templates\GDPR\" & ComboBox4.Text)
                        If String.IsNullOrEmpty(templateSMTP) Then
                            MessageBox.Show("GDPR template file not found or empty")
                            Exit Sub
                        End If
                        If Service = MailService.Direct Then

                            smtpForGDPR = New SMTPGDPRSender(EmailItem1, templateSMTP)

                            AddHandler smtpForGDPR.SMTPGDPRComplete, AddressOf OnMailComplete
                            smtpForGDPR.Send()
                            ' Pending edits on BindingSource1 are committed right after the GDPR
                            ' SMTP send starts.
                            BindingSource1.EndEdit()


                        ElseIf Service = MailService.SendGrid Then
                            SendGridObj = New SendGridMailer(EmailItem1)

                            AddHandler SendGridObj.MailComplete, AddressOf OnMailComplete
                            EmailItem1.ContentFile = templateSMTP
                            SendGridObj.SendEmails()
                        Else
                            MessageBox.Show("Use a Word template if using Outlook")
                        End If
                        Exit Sub

                    ElseIf ComboBox4.Text.ToLower.EndsWith(".doc") Or ComboBox4.Text.ToLower.EndsWith(".docx") Then

                        Dim oName = RRdata.FileServer.ToTempFile("Templates\GDPR\" & ComboBox4.Text)
                        If oName Is Nothing Then Exit Sub
                        EmailItem1.ContentFile = oName

                        Datasource.AddToDeleteList(oName)
                        ' Word templates need Outlook, so Service is switched and the dispatch
                        ' below creates an OutlookMailer.
                        Service = MailService.Outlook


                    End If
                Else
                    ' Outside GDPR mode, an HTML body containing the text "dataconsent.example" is
                    ' flagged AdHocGDPR and forced to individual emails.
                    If WinFormHtmlEditor1.Content.GetDocumentHtml.Contains("dataconsent.example") Then
                        EmailItem1.AdHocGDPR = True  '  since data promotion email needs GDPR - set flag to use Data Controller instructions
                        EmailItem1.IndividualEmails = True
                    End If
                End If

                ' The old mailer references are cleared so that OnMailComplete detaches handlers
                ' only from the mailer created below.
                smtpObj = Nothing
                SendGridObj = Nothing
                outlookObj = Nothing

                EmailItem1.TemplateName = GDPRTemplateName

                Select Case Service


                    Case MailService.Outlook
                        outlookObj = New OutlookMailer(EmailItem1)
                        AddHandler outlookObj.MailComplete, AddressOf OnMailComplete
                        outlookObj.SendEmails()

                    Case MailService.SendGrid
                        SendGridObj = New SendGridMailer(EmailItem1)

                        AddHandler SendGridObj.MailComplete, AddressOf OnMailComplete
                        SendGridObj.SendEmails()
                        ' Only the SendGrid path sets the wait cursor; OnMailComplete clears it.
                        Me.UseWaitCursor = True

                    Case MailService.Direct
                        EmailItem1.ApplyNewsletter = False

                        smtpObj = New SMTPMailer(EmailItem1)

                        AddHandler smtpObj.MailComplete, AddressOf OnMailComplete
                        smtpObj.Send()

                End Select

            End If


        Catch ex1 As Net.Sockets.SocketException
            ' Socket failures are reported as the data service being unavailable, and any other
            ' error is shown in full.
            MessageBox.Show("Data Service not available")
        Catch ex As Exception
            MessageBox.Show("Error sending email " + ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Prepares an EMailExporter from the current user's account and the mail options. It returns
    ''' silently when settings contain a row with Id 239 and CheckAddIn reports the add-in as
    ''' absent.
    ''' </summary>
    Private Sub ExportEmails(ByRef mailinfo As EmailItem)
        Try


            Dim FromRow As DataRow = RRdata.dtUsers.Rows.Find(RRdata.userId)

            Dim configRows = RRdata.dtSettings.Select

            If configRows.Count(Function(x) x("Id") = 239) > 0 AndAlso Not New CheckAddIn().IsAddInPresent() Then Exit Sub

            Dim Exporter As New EMailExporter With {.Account = FromRow("Email").ToString, .Preview = mailinfo.Preview, .SendAs = "Ind", .Subject = mailinfo.Subject}

            ' SendAs starts as "Ind"; BCC overrides it and CC overrides both. For example, with
            ' BarCheckItem4 and BarCheckItem17 both ticked, the result is "CC".
            If mailinfo.IndividualEmails Then Exporter.SendAs = "Ind"
            If BarCheckItem4.Checked Then Exporter.SendAs = "BCC"
            If BarCheckItem17.Checked Then Exporter.SendAs = "CC"
            ' Without a content file, the HTML editor's document is saved to a new temp file.
            ' Likewise, the plain body text is written to a temp file when no text file exists.
            If Not String.IsNullOrEmpty(mailinfo.ContentFile) Then
                Exporter.ContentFilePath = mailinfo.ContentFile
            Else
                Dim TmpFile = Path.GetTempFileName

                WinFormHtmlEditor1.Content.SaveDocumentHtmlToFile(TmpFile)
                Exporter.ContentFilePath = TmpFile
            End If

            If String.IsNullOrEmpty(mailinfo.ContentTextFile) Then

                Dim tmpFile = Path.GetTempFileName
                Dim bodytext As String = WinFormHtmlEditor1.Content.GetBodyText
                File.WriteAllText(tmpFile, bodytext)
                Exporter.ContentTextFilePath = tmpFile

            Else

                Exporter.ContentTextFilePath = mailinfo.ContentTextFile
            End If
            Exporter.EMailerRecipients(RecipientsObj.RecipientsList)

            Exporter.Attachments(mailinfo.AttachmentsObj.AttachedFiles)

            ' Green dots are shown on recipients only when CreateJsonFile returns True.
            If Exporter.CreateJsonFile Then RecipientsObj.ShowGreenDots()
            DataGridView1.Refresh()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when a mailer reports completion, with count as the number of emails sent. A count of
    ''' zero shows a message and writes no logs, journals, callbacks or emailed dates.
    ''' </summary>
    Private Sub OnMailComplete(ByVal count As Integer)


        DataGridView1.ClearSelection()
        DataGridView1.Refresh()

        Me.UseWaitCursor = False
        Try

            If Not smtpForGDPR Is Nothing Then
                RemoveHandler smtpForGDPR.SMTPGDPRComplete, AddressOf OnMailComplete
                smtpForGDPR = Nothing
            End If
            If count = 0 Then
                MessageBox.Show("There were no E-Mails sent")
            Else

                ' Logs, attachment journals and recipient journals are all written from the same
                ' EmailItem1 that was sent.
                RecipientsObj.CreateLogs(EmailItem1)
                AttachmentsObj.CreateAttachmentJournals(EmailItem1)
                RecipientsObj.CreateJournals(EmailItem1)

                MessageBox.Show(count.ToString + " E-Mails sent")

            End If

            ' Handlers are detached so a finished mailer no longer calls this form. Only the GDPR
            ' sender's field is set to Nothing here; the others are reset at the next send.
            If Not outlookObj Is Nothing Then RemoveHandler outlookObj.MailComplete, AddressOf OnMailComplete
            If Not smtpObj Is Nothing Then RemoveHandler smtpObj.MailComplete, AddressOf OnMailComplete
            If Not SendGridObj Is Nothing Then RemoveHandler SendGridObj.MailComplete, AddressOf OnMailComplete

            ' Callbacks follow the same box that set EmailItem1.CreateCallBacks. Emailed dates are
            ' written to the Contacts table only when something was sent.
            If BarCheckItem10.Checked And count > 0 Then RecipientsObj.CallBacks(EmailItem1)
            If count > 0 Then RecipientsObj.DateEmailed(EmailItem1, dsData.Tables("Contacts"))


            Form1.FormObj.ToolStripProgressBar1.Visible = False
            BarButtonItem14.Enabled = True

            ' SendCompleted is raised last, after the progress bar is hidden and the send button
            ' is enabled.
            RaiseEvent SendCompleted()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Opens the SQLIssuer form titled "Direct Search" through DisplayForms and passes it the
    ''' current recipients list.
    ''' </summary>
    Private Sub BarButtonItem13_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem13.ItemClick

        With DirectCast(RRdata.DisplayForms.ShowForm(GetType(SQLIssuer), "Direct Search"), SQLIssuer)
            .RecipientsList(RecipientsObj.RecipientsList)
        End With

    End Sub
    ''' <summary>
    ''' Cuts a string to at most len characters and returns "" for Nothing or an empty string. For
    ''' example, "Hello" with a length of 3 becomes "Hel", and a string already within the limit is
    ''' returned unchanged.
    ''' </summary>
    Private Function StringLimit(str As String, len As Integer) As String

        If String.IsNullOrEmpty(str) Then Return ""
        If str.Length <= len Then
            Return str
        Else
            Return str.Substring(0, len)
        End If
    End Function


End Class
