#Region " Imports "

Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Net.Mail
Imports System.Xml.Serialization
Imports DevExpress.Data.ErrorHandling
Imports DevExpress.Office.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.XtraEditors.Popup
Imports DevExpress.XtraEditors.Popup.Filtering
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraRichEdit.Native
Imports DevExpress.XtraWizard
Imports Microsoft.Win32
Imports Microsoft.Office.Interop
Imports Newtonsoft.Json
Imports Syroot.KnownFolders

#End Region

Partial Public Class Emailer2
    Inherits Form

#Region " Methods and properties "

    Private Sub BarEditItem4_EditValueChanged(sender As Object, e As EventArgs)

        ' The grid row index is used directly as the BindingSource position, so grid rows must
        ' stay in binding order.
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim ri As Integer = DataGridView1.SelectedRows(0).Index
        If ri >= 0 Then
            Dim val = BarEditItem4.EditValue.ToString.Trim
            BindingSource1.Item(ri).EmailAddr = val
        End If

    End Sub

    Private Sub ComboBox1_MouseWheel(sender As Object, e As MouseEventArgs) Handles ComboBox1.MouseWheel

        ' Marking the wheel event handled stops scrolling over the combo from silently changing
        ' its selection.
        CType(e, HandledMouseEventArgs).Handled = True

    End Sub

    ''' <summary> Show currently linked document, if any </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BarButtonItem9_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem9.ItemClick
        If callingDoc IsNot Nothing Then
             RSObjectModel.Application.Tabs.GetTabForDocument(callingDoc).Show()
        End If
    End Sub

    Private Sub BarButtonItem10_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem10.ItemClick

        ' remove recipients
        RecipientsObj.RecipientsList.Clear()

        ' remove message
        WinFormHtmlEditor1.Content.ClearContent()
        logDataText = ""
        TextBox1.Text = ""

        ' attachments
        ListView1.Items.Clear()

    End Sub


    Private Sub BarEditItem1_EditValueChanged(sender As Object, e As EventArgs) Handles BarEditItem1.EditValueChanged
        ' use selected file as template
        Try
            If BarEditItem1.EditValue Is Nothing Then Exit Sub
            Dim tempMsg As String = RRdata.DataFiles.GetFileAsString("Templates\Emails\" & BarEditItem1.EditValue.ToString)
            Select Case EmailItem1.Source
                Case 1 ' Template - handles htm vs txt files
                    ' The extension alone decides the insert mode. A name ending in "txt" is
                    ' inserted as plain text and anything else as HTML.
                    If BarEditItem1.EditValue.ToLower.EndsWith("txt") Then
                        WinFormHtmlEditor1.Content.InsertText(tempMsg)
                    Else
                        WinFormHtmlEditor1.Content.InsertHtml(tempMsg)
                    End If

                Case 2 ' Research
                    Dim tempFile As String = RRdata.FileServer.ToTempFile("Templates\Emails\" & BarEditItem1.EditValue.ToString)
                    ' The editor opens the copy from disk, so the copy is queued for deletion when
                    ' Datasource cleans up.
                    Datasource.AddToDeleteList(tempFile)
                    RichTextEditor1.OpenFile(tempFile)
            End Select
            salutationString = "template"
            ' Each template used adds "/name/" to the log text. Choosing Welcome.htm then
            ' Follow.txt gives "/Welcome//Follow/". The text is cleared only by BarButtonItem10.
            TextBox1.Text &= "/" & IO.Path.GetFileNameWithoutExtension(BarEditItem1.EditValue) & "/"

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub


    Private Sub BarButtonItem2_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        ' add template
        Dim fileName As String
        Try
            If Not CType(RSObjectModel.Application.Settings, Settings).IsManager() Then
                MessageBox.Show("You must be logged in as a Manager to create email templates")
                Exit Sub
            End If
            fileName = InputBox("Enter file name for new Email Template file", "Add Template")
            ' InputBox returns an empty string on Cancel, so Cancel lands here too.
            If fileName = "" Then Exit Sub
            ' The template is written to the temp folder first and then uploaded, e.g. "Intro"
            ' goes to %TEMP%\Intro.htm and then to Templates\Emails\Intro.htm.
            Dim path As String = IO.Path.GetTempPath & fileName & ".htm"
            WinFormHtmlEditor1.Content.SaveBodyHtmlToFile(path)

            If Not RRdata.FileServer.SaveToFileServer(path, "Templates\Emails\" & fileName & ".htm") Then
                MessageBox.Show("Error transfering email template to database")
                Exit Sub
            End If
            CType(BarEditItem1.Edit, RepositoryItemComboBox).Items.Add(fileName & ".htm")

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub BarButtonItem3_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem3.ItemClick
        ' delete template item from list
        Try
            ' Non-managers are ignored here without a message, unlike when adding a template.
            If CType(RSObjectModel.Application.Settings, Settings).IsManager() = False Then Exit Sub
            If BarEditItem1.EditValue = "" Then Exit Sub
            RRdata.DataFiles.DeleteFile("Templates\Emails\" + BarEditItem1.EditValue)
            CType(BarEditItem1.Edit, RepositoryItemComboBox).Items.Remove(BarEditItem1.EditValue)
            ' Clearing the value raises EditValueChanged, and that handler exits on Nothing.
            BarEditItem1.EditValue = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs)
        'subject click sub
        ContextMenuStrip3.Show(Button10, New Point(1, 20))
    End Sub

    Private Sub BarButtonItem5_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem5.ItemClick
        ' set Bulk salutation Default from current  
        Try
            If BarEditItem2.EditValue = "" Then Exit Sub
            CType(RSObjectModel.Application.Settings, Settings).MySalutation = BarEditItem2.EditValue.ToString
            RSObjectModel.Application.ShowStatus(Me, "Default salutation is now '" & CType(RSObjectModel.Application.Settings, Settings).MySalutation & "'")

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub


    Private Sub Button12_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub DataGridView1_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint

        Dim sb As SolidBrush
        Try
            ' Only rows flagged as EmailItem get a status dot: green once sent, red until then.
            If Not CBool(BindingSource1.Item(e.RowIndex).EmailItem) Then Exit Sub
            If CBool(BindingSource1.Item(e.RowIndex).EmailSent) Then
                sb = New SolidBrush(Color.LawnGreen)
            Else
                sb = New SolidBrush(Color.Red)
            End If
            ' The dot is 10x10 pixels, placed 20 pixels in from the row's left edge and 4 down
            ' from its top.
            e.Graphics.FillEllipse(sb, e.RowBounds.Location.X + 20, e.RowBounds.Y + 4, 10, 10)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            sb?.Dispose()
        End Try
    End Sub

    Private Sub BarButtonItem4_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem4.ItemClick
        'set salutation - insert text

        If BarEditItem2.EditValue.ToString = "" Then Exit Sub
        salutationString = BarEditItem2.EditValue.ToString
        hasSalutation = True

        Select Case EmailItem1.Source
            Case 1 ' Template
                WinFormHtmlEditor1.Content.InsertText(BarEditItem2.EditValue.ToString)
                WinFormHtmlEditor1.Focus()
            Case 2 ' Research - insert at caret
                Dim doc1 As DocumentPosition
                doc1 = RichTextEditor1.RichEditControl.Document.CaretPosition
                Dim sub1 As DevExpress.XtraRichEdit.API.Native.SubDocument
                ' BeginUpdateDocument and EndUpdateDocument must stay paired around the insert.
                sub1 = doc1.BeginUpdateDocument()
                sub1.InsertText(doc1, BarEditItem2.EditValue.ToString)
                doc1.EndUpdateDocument(sub1)
        End Select

        ' This only warns. The salutation has already been inserted whether or not individual
        ' emails are set.
        If BarCheckItem6.Checked = False Then MessageBox.Show("You must set Individual emails if including a salutation")


    End Sub

    Private Sub BarEditItem5_EditValueChanged(sender As Object, e As EventArgs) Handles BarEditItem5.EditValueChanged
        ' use selected Outlook Signature

        If BarEditItem5.EditValue.ToLower = "<none>" Then
            EmailItem1.SMTPSignatureFile = ""
        Else
            EmailItem1.SMTPSignatureFile = BarEditItem5.EditValue
        End If

    End Sub

    Private Sub BarButtonItem11_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem11.ItemClick
        'Email a Contact - RS logged in 
        Dim address As String
        address = InputBox("Please enter email address of the person you are emailing", "Email a Contact")
        If address = "" Then Exit Sub
        If CheckEmailAddress.IsValidEmail(address) = False Then
            MessageBox.Show("You have not entered a valid email address")
            Exit Sub
        End If
        RecipientsObj.UnKnownRecipient(address)

    End Sub

    Private Function InsertSignature(fileName As String) As Boolean

        ' insert saved Signature from selection into editor

        If String.IsNullOrEmpty(fileName) Then Return False
        ' The existing body is saved here because the editor is cleared next. It is put back above
        ' the signature, so the signature always ends up below the text already typed.
        Dim head As String = ""
        If Not String.IsNullOrEmpty(WinFormHtmlEditor1.BodyHtml) Then
            head = WinFormHtmlEditor1.Content.GetBodyHtml
        End If

        WinFormHtmlEditor1.Content.ClearContent()

        WinFormHtmlEditor1.Content.InsertText(Environment.NewLine & Environment.NewLine)

        ' Names starting with "templ" (any case) are paths on the file server and must be copied
        ' to a local temp file first. Any other name is loaded as a local path.
        If fileName.ToLower.StartsWith("templ") Then
            Dim tname As String = RRdata.FileServer.ToTempFile(fileName)
            ' Exit Function returns False here, as if no file name had been given.
            If tname Is Nothing Then Exit Function
            Datasource.AddToDeleteList(tname)
            WinFormHtmlEditor1.Content.LoadBodyHtmlFromFile(tname, unicode)

        Else
            WinFormHtmlEditor1.Content.LoadBodyHtmlFromFile(fileName, unicode)
        End If

        ' An empty editor gets two blank lines above the signature and a reset 10pt body style.
        ' With existing text, that text alone goes above the signature and the style is left as it
        ' was.
        If Not String.IsNullOrEmpty(head) Then
            WinFormHtmlEditor1.Content.InsertHtmlBetweenHead(head)
        Else
            WinFormHtmlEditor1.Content.InsertHtmlBetweenHead("<br/><br/>")
            If CType(RSObjectModel.Application.Settings, Settings).IsDradeLioGroup Then
                WinFormHtmlEditor1.BodyStyle = $"FONT-SIZE: 10pt; CURSOR: default; FONT-FAMILY: 'Arial'; BACKGROUND-COLOR: transparent"
                ' The Arial branch also sets the text colour to RGB(0, 44, 90).
                WinFormHtmlEditor1.Formatting.ChangeForeColor(Color.FromArgb(0, 44, 90))
            Else
                WinFormHtmlEditor1.BodyStyle = $"FONT-SIZE: 10pt; CURSOR: default; FONT-FAMILY: 'Verdana'; BACKGROUND-COLOR: transparent"
            End If
        End If



        Return True

    End Function


    Private Sub SignatureSelected(sender As Object, e As EventArgs)

        ' insert signature from saved selection into editor
        Dim fileName As String
        Try
            fileName = SignaturesObj.GetSignature(BarEditItem3.EditValue)
            InsertSignature(fileName)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub Button14_Activate(sender As Object, e As EventArgs)
        ' test signature
        Dim key As String = BarEditItem3.EditValue
        Dim fileName As String = SignaturesObj.GetSignature(key.ToString)

        InsertSignature(fileName)

    End Sub


    Private Sub DataGridView1_Click(sender As Object, e As EventArgs) Handles DataGridView1.Click

        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            Dim row As DataGridViewRow = DataGridView1.SelectedRows(0)

            Dim ri As Integer = row.Index

            BarEditItem4.EditValue = BindingSource1.Item(ri).EmailAddr.ToString

        Catch ex As Exception             ' this error message is too generic
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub EmailService()
        ' set up Email objects from program settings

        Try
            ' GetMailServiceValue returns -1 when this user has no saved row. Service codes are 0
            ' Outlook, 1 SMTP and 2 SendGrid. The fallback is Outlook, or SendGrid when the
            ' SendGridMail setting is on.
            emailClient = GetMailServiceValue()
            If emailClient = -1 Then
                emailClient = MailService.Outlook                 ' default to transmittals
                If CType(RSObjectModel.Application.Settings, Settings).SendGridMail = True Then emailClient = MailService.SendGrid
            End If

            ' BarCheckItem7 is shown by default and only the SMTP branch hides it, so it must be
            ' reset before the Select.
            BarCheckItem7.Visibility = BarItemVisibility.Always         ' make sure default for this is to show
            BarCheckItem11.Checked = False
            BarCheckItem12.Checked = False
            BarCheckItem13.Checked = False
            Select Case emailClient
                Case MailService.Outlook
                    BarCheckItem11.Checked = True
                Case MailService.SendGrid
                    ' With SendGrid these tabs are removed for the life of the form, not just
                    ' hidden.
                    TabControl1.TabPages.Remove(TabPage2)         ' no attachments in email
                    TabControl1.TabPages.Remove(TabPage3)         ' No need for AutoContacts
                Case MailService.Direct ' SMTP
                    BarCheckItem7.Checked = False
                    BarCheckItem7.Visibility = BarItemVisibility.Never
                    GetSMTPSignaturesImages()
            End Select

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub GetSMTPSignaturesImages()

        CType(BarEditItem5.Edit, DevExpress.XtraEditors.Repository.RepositoryItemComboBox).Items.Clear()
        EmailItem1.SMTPSignatureFile = ""
        Dim tem As ArrayList = RRdata.DataFiles.GetTemplatesList("Images")
        If Not tem Is Nothing Then

            For Each t As String In tem
                CType(BarEditItem5.Edit, DevExpress.XtraEditors.Repository.RepositoryItemComboBox).Items.Add(t)
            Next
            ' "<None>" is added after the images, so the first real image stays the default.
            CType(BarEditItem5.Edit, DevExpress.XtraEditors.Repository.RepositoryItemComboBox).Items.Add("<None>")
            ' tem(0) needs the list to hold at least one entry.
            EmailItem1.SMTPSignatureFile = tem(0)
            BarEditItem5.EditValue = tem(0)
        End If


    End Sub

    Private Sub BarCheckItem1_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles BarCheckItem1.CheckedChanged
        ' Outlook
        If BarCheckItem1.Checked = True Then
            BarCheckItem17.Visibility = BarItemVisibility.Always       ' password group for outlook
            BarCheckItem4.Visibility = BarItemVisibility.Always
            BarCheckItem5.Visibility = BarItemVisibility.Always
            BarCheckItem7.Visibility = BarItemVisibility.Always
            BarCheckItem6.Checked = True
            BarCheckItem5.Checked = False
            BarCheckItem8.Checked = True

            BarCheckItem7.Checked = CType(RSObjectModel.Application.Settings, Settings).EmailPreview

            BarCheckItem6.Visibility = BarItemVisibility.Always
            BarCheckItem8.Visibility = BarItemVisibility.Always
            BarCheckItem17.Visibility = BarItemVisibility.Always       ' password group for outlook
            BarCheckItem4.Visibility = BarItemVisibility.Always
            CType(RSObjectModel.Application.Settings, Settings).SendGridMail = False
            Service = MailService.Outlook
            SetProvider()                   ' update email object
            SaveMailSettings()
        End If
    End Sub

    Private Sub BarCheckItem2_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles BarCheckItem2.CheckedChanged
        ' SendGrid
        If BarCheckItem2.Checked = True Then
            BarCheckItem7.Checked = False
            BarCheckItem7.Visibility = BarItemVisibility.Never
            BarCheckItem17.Visibility = BarItemVisibility.Never       ' password group for outlook
            BarCheckItem4.Visibility = BarItemVisibility.Never

            BarCheckItem5.Enabled = True
            BarCheckItem6.Visibility = BarItemVisibility.Never
            BarCheckItem8.Visibility = BarItemVisibility.Never
            BarCheckItem8.Checked = False
            CType(RSObjectModel.Application.Settings, Settings).SendGridMail = True
            Service = MailService.SendGrid
            SaveMailSettings()
            SetProvider()
        End If
    End Sub
    Private Sub BarCheckItem13_ItemClick(sender As Object, e As EventArgs) Handles BarCheckItem13.ItemClick
        ' activate Smtp Credential screen from Options
        Dim smtp As New SMTPCredentials
        ' Only the result is kept once the dialog is disposed. Any result other than Cancel counts
        ' as accepting the new credentials.
        Dim result As DialogResult = smtp.ShowDialog
        smtp.Dispose()
        If result <> DialogResult.Cancel Then
            BarCheckItem7.Checked = False
            BarCheckItem7.Visibility = BarItemVisibility.Never
            CType(RSObjectModel.Application.Settings, Settings).SendGridMail = False
            Service = MailService.Direct
            SetProvider()                   ' update email object
            SaveMailSettings()

            GetSMTPSignaturesImages()
            ' Actually need to close and reopen to make emailitem accept new signature
            MessageBox.Show("Please close and re-open the RS E-Mailer")
        End If
    End Sub

    Private Function GetMailServiceValue() As Integer
        ' Doubling single quotes keeps the login valid inside the quoted SQL literal, e.g. O'Brien
        ' becomes O''Brien.
        Dim safeLogin As String = Replace(RSObjectModel.Application.LoginName, "'", "''")
        ' Each user's mail service is stored as a Settings row with Id 50, and the value lives in
        ' IntValue1.
        Dim dt As DataTable = RRdata.DataServer.SelectFromTable("Settings", $"Id = 50 AND Username = '{safeLogin}'")

        If dt.Rows.Count > 0 Then
            Return CType(dt.Rows(0).Item("IntValue1"), Integer)
        Else
            Return -1
        End If

    End Function
    Private Sub SaveMailSettings()

        Dim safeLogin As String = Replace(RSObjectModel.Application.LoginName, "'", "''")
        ' -1 means this user has no row yet, so a new row is inserted with a fresh key. Otherwise
        ' the existing row is updated.
        Dim savedService = GetMailServiceValue()
        If savedService = -1 Then
            RRdata.DataSave.SQLNonQuery($"Insert Into Settings (SettingsId,Id,Username,IntValue1,UserId) Values('{RSObjectModel.Application.Factory.GetStringKey}',50,'{safeLogin}',{emailClient},'{RRdata.userId}')")
        Else
            RRdata.DataSave.SQLNonQuery($"Update Settings Set IntValue1 = {emailClient} Where (Id=50 AND UserName = '{safeLogin}')")
        End If

    End Sub

    Private Sub BarButtonItem12_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem12.ItemClick
        ' Select date to insert A DAYS REVIEWED rule
        Dim form As DateSelector = Nothing
        Try

            form = New DateSelector
            If form.ShowDialog = Windows.Forms.DialogResult.OK Then

                BarCheckItem5.Checked = True
                EmailItem1.DaysCheck = True
                ' .Days keeps whole days only, e.g. a date 3.5 days ago gives 3. Today or a future
                ' date gives 0 or less.
                EmailItem1.DaysCount = DateTime.Now.Subtract(form.DaySelected).Days

                If EmailItem1.DaysCount <= 0 Then
                    MessageBox.Show("Selected date must be in the past - last 7 days assumed")
                    EmailItem1.DaysCount = 7
                End If
                ' The caption shows the rule in use, e.g. "7 Day Rule".
                BarCheckItem5.Caption = EmailItem1.DaysCount.ToString & " Day Rule"
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            form?.Dispose()
        End Try

    End Sub


    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        WinFormHtmlEditor1.Content.InsertText("Ż")

    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        WinFormHtmlEditor1.Content.InsertText("ż")

    End Sub
    Private Sub WinFormHtmlEditor1_KeyDown(sender As Object, e As SpiceLogic.HtmlEditorControl.Domain.BOs.EditorEventArgs.EditorKeyEventArgs) Handles WinFormHtmlEditor1.KeyDown
        ' Ctrl+Alt+Z inserts ż, and Ctrl+Alt+Shift+Z inserts Ż.
        If e.KeyCode = Keys.Z AndAlso e.AltKey AndAlso e.CtrlKey Then
            If e.ShiftKey Then
                WinFormHtmlEditor1.Content.InsertText("Ż")
            Else
                WinFormHtmlEditor1.Content.InsertText("ż")
            End If
        End If

    End Sub

    Public Function CloseQuery() As Boolean
        Try
            ' ensure all objects that should be released by us are
            ' delete temp smtp file if exists

            If Not String.IsNullOrEmpty(EmailItem1.SMTPSignatureFile) Then
                File.Delete(EmailItem1.SMTPSignatureFile)
            End If

            ' Handlers are detached before the controls below are disposed, so no event can reach
            ' a disposed control during shutdown.
            RemoveHandler BarEditItem4.EditValueChanged, AddressOf BarEditItem4_EditValueChanged
            RemoveHandler Load, AddressOf Emailer2_Load


            RemoveHandler Button10.Click, AddressOf Button10_Click
            RemoveHandler Button12.Click, AddressOf Button12_Click

            RemoveHandler BarEditItem5.EditValueChanged, AddressOf BarEditItem5_EditValueChanged
            RemoveHandler ListView1.DragEnter, AddressOf ListView1_DragEnter
            RemoveHandler ListView1.DragDrop, AddressOf ListView1_DragDrop
            RemoveHandler DataGridView1.RowPostPaint, AddressOf DataGridView1_RowPostPaint
            RemoveHandler DataGridView1.Click, AddressOf DataGridView1_Click
            RemoveHandler DataGridView1.CellValueChanged, AddressOf DataGridView1_CellValueChanged
            RemoveHandler DataGridView1.CurrentCellDirtyStateChanged, AddressOf DataGridView1_CurrentCellDirtyStateChanged
            RemoveHandler DataGridView1.DragDrop, AddressOf DataGridView1_DragDrop
            RemoveHandler DataGridView1.DragEnter, AddressOf DataGridView1_DragEnter

            RemoveHandler BarEditItem3.EditValueChanged, AddressOf SignatureSelected
            RemoveHandler BarCheckItem4.CheckedChanged, AddressOf BarCheckItem4_CheckedChanged
            RemoveHandler BarCheckItem6.CheckedChanged, AddressOf BarCheckItem6_CheckedChanged
            RemoveHandler WinFormHtmlEditor1.KeyDown, AddressOf WinFormHtmlEditor1_KeyDown

            For Each t As ToolStripMenuItem In ContextMenuStrip2.Items
                RemoveHandler t.Click, AddressOf SelectAttachment
            Next
            For Each t As ToolStripMenuItem In ContextMenuStrip3.Items
                RemoveHandler t.Click, AddressOf OnSubjectSub
            Next

            ' remove our objects
            If Not RichTextEditor1 Is Nothing Then RichTextEditor1 = Nothing

            If Not outlookObj Is Nothing Then
                outlookObj.CloseDown()
                outlookObj = Nothing
            End If
            If Not SendGridObj Is Nothing Then
                SendGridObj.CloseDown()
                SendGridObj = Nothing
            End If
            If Not smtpObj Is Nothing Then
                smtpObj.CloseDown()
                smtpObj = Nothing
            End If
            RecipientsObj.Close()
            RecipientsObj = Nothing
            ' Temp attachment files are deleted before the object is released, because there is no
            ' reference to reach them afterwards.
            AttachmentsObj.DeleteAllTempFiles()
            EmailItem1 = Nothing
            AttachmentsObj = Nothing
            JournaliserObj = Nothing
            SignaturesObj = Nothing
            ' A data source passed in by the caller is left untouched. Saving and disposing happen
            ' only for one this form created and only when it has changes.
            If Not passedBedo Then              ' don't kill off caller's datasource
                Datasource.DeleteTempFiles()
                Datasource.ContactsTable.Clear()
                If dsData.HasChanges Then       ' any changes-> update Context DB
                    Datasource.Save()
                    Datasource.Dispose()
                End If
            End If
            ContextMenuStrip1.Dispose()       ' auto-contacts list
            ContextMenuStrip2.Dispose()       ' attachments list
            ContextMenuStrip3.Dispose()       ' subject line list
            ' This runs whether or not the data source was passed in.
            Datasource.DeleteTempFiles()
            Datasource = Nothing

            If RibbonControl1 IsNot Nothing Then RibbonControl1.Dispose()

            For Each c As Control In WinFormHtmlEditor1.Controls
                c.Dispose()
            Next
            WinFormHtmlEditor1.Toolbar1.Dispose()
            WinFormHtmlEditor1.Toolbar2.Dispose()

            WinFormHtmlEditor1.Controls.Clear()
            WinFormHtmlEditor1.Dispose()
            WinFormHtmlEditor1 = Nothing

            callingDoc = Nothing
            SearchMailings = Nothing
            ContextMenu1.Dispose()
            ContextMenu1 = Nothing

            RSObjectModel.Application.ShowStatus(Me, "Ready")
            ' Close runs only after all cleanup succeeds. True is returned even when an exception
            ' was shown.
            Close()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return True
    End Function

#End Region

    Private Sub BarButtonItem8_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem8.ItemClick
        If FontDialog1.ShowDialog = DialogResult.OK Then
            My.Settings.EmailFont = FontDialog1.Font.Name
            ' CInt rounds to the nearest whole point, with halves going to even, e.g. 10.5 becomes
            ' 10.
            My.Settings.EmailFontSize = CInt(FontDialog1.Font.SizeInPoints).ToString
        End If
        ' This runs even when the dialog is cancelled, re-applying the saved font.
        WinFormHtmlEditor1.BodyStyle = $"FONT-SIZE: {My.Settings.EmailFontSize}pt; CURSOR: default; FONT-FAMILY: '{My.Settings.EmailFont}'; BACKGROUND-COLOR: transparent"
    End Sub

    Private Sub BarButtonItem7_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem7.ItemClick
        Dim signatureFile As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "/RSFormSettings/OutlookSignature.docx"
        If File.Exists(signatureFile) Then
            ' Removing the stored copy is the whole update. The message shows whether or not a
            ' file existed.
            File.Delete(signatureFile)
        End If
        MessageBox.Show("Signature updated")

    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs)
        EmailItem1.Source = 0
    End Sub

    Private Sub FirstnameToolStripMenuItem_Click(sender As Object, e As EventArgs)
        InsertSalutation("[FirstName]")
    End Sub

    Private Sub LastnameToolStripMenuItem_Click(sender As Object, e As EventArgs)
        InsertSalutation("[LastName]")
    End Sub

    Private Sub InsertSalutation(item As String)

        Dim formerdata As IDataObject = Clipboard.GetDataObject

        Clipboard.SetDataObject(item)
        WinFormHtmlEditor1.Content.InsertText(item)
        Clipboard.SetDataObject(formerdata)

        ' Name placeholders differ per recipient, so individual emails are switched on.
        BarCheckItem6.Checked = True

    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs)
        currentFont = "Verdana"
        fontSize = 10
    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs)
        currentFont = "Arial"
        fontSize = 10

    End Sub

    Private Sub SegoeUI11PtToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

End Class
