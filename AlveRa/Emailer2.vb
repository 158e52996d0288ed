' Sets up and drives an email composer form: it fills template, salutation and signature pickers,
' binds a grid to the recipient list, and keeps a list of attachments. Callers fill the form
' through public methods and properties, usually before it loads; for example, IsMailShot has to
' be set before Load runs for it to reach RecipientsObj. Load then configures the form for the
' mail service held in emailClient. Shown switches the form to a GDPR layout when IsGDPR is set.
' Several grid and toolbar handlers share per-row state: the hidden TypeValue column decides which
' rows the CC and BCC toggles touch, and the CC and BCC cells in a row are kept mutually
' exclusive.
Imports System.IO
Imports DevExpress.XtraBars
Imports RSDatasave2


Partial Public Class Emailer2
    Inherits Form

    Private Sub Emailer2_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            ' Everything in Load sits in one Try. An exception skips all the steps after it and
            ' shows the full exception text, but the form still opens with whatever was set up so
            ' far.
            RSObjectModel.Application.ActiveDocument.DataObject = Datasource
            SplitContainer1.Panel1.BackColor = Color.FromArgb(240, 244, 252)
            SplitContainer1.Panel2.BackColor = Color.FromArgb(240, 244, 252)

            GroupBox5.Visible = True

            'Get list of all Email templates
            Dim templates1 As ArrayList = RRdata.DataFiles.GetTemplatesList("Emails")
            ' Template names go into the combo box in the order the list returns them. When no
            ' list comes back, the combo box stays empty.
            If templates1 IsNot Nothing Then
                For Each template1 As String In templates1
                    CType(BarEditItem1.Edit, DevExpress.XtraEditors.Repository.RepositoryItemComboBox).Items.Add(template1)
                Next
            End If

            'Add salutations
            Dim s2 As String

            For Each s2 In salutes
                CType(BarEditItem2.Edit, DevExpress.XtraEditors.Repository.RepositoryItemComboBox).Items.Add(s2)
            Next

            Dim sl1 As String = CType(RSObjectModel.Application.Settings, Settings).MySalutation
            ' An empty saved salutation falls back to the first entry of salutes, so the
            ' salutation picker always starts with a value.
            If sl1 = "" Then BarEditItem2.EditValue = salutes(0) Else BarEditItem2.EditValue = CType(RSObjectModel.Application.Settings, Settings).MySalutation

            ListView1.View = View.LargeIcon
            ListView1.LargeImageList = ImageList1

            ' dsData is filled before Bindings runs, and the signature path below is normalised
            ' before any signature is used.
            dsData = Datasource.GetDataSet
            Bindings()

            ' The trailing backslash is added so that a file name can be joined straight onto the
            ' path. A path of "C:\Sigs" becomes "C:\Sigs\"; a path already ending in "\" is left
            ' as it is.
            If RSObjectModel.Application.Settings.signaturePath.ToString.EndsWith("\") = False Then RSObjectModel.Application.Settings.signaturePath += "\"

            WinFormHtmlEditor1.Charset = "UTF-8"

            'Set default font
            Dim fontname1 As String = "Verdana"
            Dim fontsize1 As Object = "10"
            'Set the Gallera version to 11pt
            fontname1 = "Verdana"
            fontsize1 = 10
            ' Verdana 10pt is the default body font, and the IsGallera setting switches it to
            ' Calibri 11pt. The chosen pair feeds the BodyStyle format string below.
            If CType(RSObjectModel.Application.Settings, Settings).IsGallera Then
                fontname1 = "Calibri"
                fontsize1 = 11
            End If

            WinFormHtmlEditor1.BodyStyle = String.Format("FONT-SIZE: {0}pt; CURSOR: default; FONT-FAMILY: '{1}'; BACKGROUND-COLOR: white", fontsize1, fontname1)

            'Get list of signatures
            Dim HashList As List(Of String) = SignaturesObj.ListOfSignatures
            For Each aSig As String In HashList
                CType(BarEditItem3.Edit, DevExpress.XtraEditors.Repository.RepositoryItemComboBox).Items.Add(aSig)
            Next

            Dim firstSig As String = ""
            ' The signature handler is attached only after the first signature has been put into
            ' EditValue. That way the initial selection does not run SignatureSelected. When there
            ' are no signatures, no handler is attached at all and firstSig stays empty.
            If CType(BarEditItem3.Edit, DevExpress.XtraEditors.Repository.RepositoryItemComboBox).Items.Count > 0 Then
                firstSig = CType(BarEditItem3.Edit, DevExpress.XtraEditors.Repository.RepositoryItemComboBox).Items(0)
                BarEditItem3.EditValue = firstSig
                AddHandler BarEditItem3.EditValueChanged, AddressOf SignatureSelected
            End If

            ' EmailService runs first. SetProvider and the SendGrid check below both read
            ' emailClient after it.
            EmailService()

            SetProvider()

            ' At load time a signature is inserted into the body only for SendGrid, and the result
            ' is kept in gotSignature.
            If emailClient = MailService.SendGrid Then gotSignature = InsertSignature(SignaturesObj.GetSignature(firstSig))

            WinFormHtmlEditor1.Toolbar2.Items(0).Visible = False

            ' These two handlers are attached in code rather than with Handles, so they only start
            ' firing after this point in Load.
            AddHandler BarEditItem5.EditValueChanged, AddressOf BarEditItem5_EditValueChanged
            AddHandler BarEditItem4.EditValueChanged, AddressOf BarEditItem4_EditValueChanged

            ' userId must exist in dtUsers. A UserStatus of 4 disables BarButtonItem14.
            If CInt(dtUsers.Rows.Find(userId)("UserStatus")) = 4 Then BarButtonItem14.Enabled = False

            If IsMailShot Then
                RecipientsObj.IsMailShot = True
            End If

            ' Core-company users get individual emails turned on, and BarCheckItem17, which copies
            ' CC onto contact rows, is disabled and hidden.
            If CType(RSObjectModel.Application.Settings, Settings).IsCoreCompany Then
                BarCheckItem6.Checked = True
                'Turn off emailing to group
                BarCheckItem17.Enabled = False
                BarCheckItem17.Visibility = BarItemVisibility.Never

                BarCheckItem7.Checked = CType(RSObjectModel.Application.Settings, Settings).EmailPreview

            End If


            'Add subject line substitutions
            ContextMenuStrip3.Items.Add("[FirstName]", My.Resources.add_16, AddressOf OnSubjectSub)
            ContextMenuStrip3.Items.Add("[LastName]", My.Resources.add_16, AddressOf OnSubjectSub)
            ContextMenuStrip3.Items.Add("[DisplayName]", My.Resources.add_16, AddressOf OnSubjectSub)
            ContextMenuStrip3.Items.Add("[Company]", My.Resources.add_16, AddressOf OnSubjectSub)
            ContextMenuStrip3.Items.Add("[aka]", My.Resources.add_16, AddressOf OnSubjectSub)

            ' BarCheckItem2 is shown only when at least one row of dtServices has a ServiceType of
            ' 39.
            If dtServices.Select().Count(Function(p) p("ServiceType") = 39) > 0 Then
                BarCheckItem2.Visibility = BarItemVisibility.Always
            Else
                BarCheckItem2.Visibility = BarItemVisibility.Never
            End If

            ' PerformClick imitates a user click on BarCheckItem1, so that its handlers run as
            ' they would for a real press.
            If emailClient = MailService.Outlook Then BarCheckItem1.PerformClick()

            ' These two settings are applied last in Load. They therefore decide the starting
            ' state of both check items, even for core-company users.
            BarCheckItem7.Checked = CType(RSObjectModel.Application.Settings, Settings).EmailPreview
            BarCheckItem6.Checked = CType(RSObjectModel.Application.Settings, Settings).IndividualEmails

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets EmailItem1.Service to the text form of emailClient and adjusts the tabs. Direct removes
    ''' TabPage2. Outlook puts TabPage2 and TabPage3 back if they are missing, and Add appends them
    ''' at the end of the tab strip. Any other value leaves both the service and the tabs unchanged.
    ''' </summary>
    Private Sub SetProvider()
        Select Case emailClient
            Case MailService.SendGrid
                EmailItem1.Service = "SendGrid"
            Case MailService.Direct
                EmailItem1.Service = "smtp"
                TabControl1.TabPages.Remove(TabPage2)
            Case MailService.Outlook
                EmailItem1.Service = "outlook"
                If TabControl1.TabPages.Contains(TabPage2) = False Then
                    TabControl1.TabPages.Add(TabPage2)
                End If
                If TabControl1.TabPages.Contains(TabPage3) = False Then
                    TabControl1.TabPages.Add(TabPage3)
                End If
        End Select
    End Sub


    ''' <summary>
    ''' Does nothing unless IsGDPR was set before the form was shown. If it was, individual emails
    ''' are turned on, which through the BarCheckItem6 handler clears CC and BCC on contact rows.
    ''' TabPage1 and TabPage2 are then removed and the GDPR template picker is filled.
    ''' </summary>
    Private Sub Emailer2_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        If IsGDPR Then
            'Get a list of possible GDPR templates
            BarCheckItem6.Checked = True
            Dim GDPRTemplates1 As ArrayList = RRdata.DataFiles.GetTemplatesList("GDPR")
            ' With no GDPR template list, the method stops before any tab is removed, so the
            ' normal layout stays in place.
            If GDPRTemplates1 Is Nothing Then
                MessageBox.Show("There are no GDPR E-Mail templates in the folder")
                Return
            End If

            TabControl1.TabPages.Remove(TabPage1)
            TabControl1.TabPages.Remove(TabPage2)
            ' Mono leaves the page that takes the removed selected page's place hidden.
            TabControl1.SelectedTab.Show()

            For Each template1 As String In GDPRTemplates1
                ComboBox4.Items.Add(template1)
            Next

            ' The first GDPR template becomes the selection shown in ComboBox4.
            ComboBox4.Text = ComboBox4.Items(0)

            Dim gdprCredentials As New GetGDPRCredentials(EmailItem1)
            ' GotGDPRCredentials is read only after GetGDPRCredentials has been constructed with
            ' EmailItem1.
            If EmailItem1.GotGDPRCredentials = False Then MessageBox.Show("GDPR credentials not present or incomplete")

            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' TextBox1 is replaced with the whole subject, so it mirrors the subject after each added
    ''' note.
    ''' </summary>
    Private Sub OnAddNote(sender As Object, e As EventArgs)
        ' sender.text is late bound. The note is appended after a single space.
        ComboBox1.Text += " " + sender.text
        TextBox1.Text = ComboBox1.Text
    End Sub

    ''' <summary>
    ''' Columns are generated from the properties of the recipient objects and then all hidden, so
    ''' that only six are shown. Hidden columns such as TypeValue still exist, and the handlers
    ''' below read them.
    ''' </summary>
    Private Sub Bindings()

        BindingSource1.DataSource = RecipientsObj.RecipientsList

        With DataGridView1
            .RowsDefaultCellStyle.BackColor = SystemColors.Window 'Color.White
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point, 0)
            .RowHeadersVisible = True
            .ColumnHeadersVisible = True
            .AutoGenerateColumns = True
            ' With user-added rows turned off there is no placeholder row at the bottom.
            ' Rows.Count - 1 is therefore the last recipient, and the row-locking code elsewhere
            ' relies on this.
            .AllowUserToAddRows = False
            .AutoResizeColumns()
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToDeleteRows = False
            .EnableHeadersVisualStyles = False
            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .DataSource = BindingSource1

            For Each column1 As DataGridViewColumn In DataGridView1.Columns
                column1.Visible = False
            Next

            .Columns("ItemName").Visible = True
            .Columns("ItemType").Visible = True
            .Columns("EmailItem").Visible = True
            .Columns("CCItem").Visible = True
            .Columns("BCCItem").Visible = True
            .Columns("LogEntry").Visible = True

            .Columns("ItemName").HeaderText = "Name"
            .Columns("ItemType").HeaderText = "Type"
            .Columns("EmailItem").HeaderText = "   Email"
            .Columns("CCItem").HeaderText = "    CC"
            .Columns("BCCItem").HeaderText = "   BCC"

            .AutoResizeColumns()
            ' In Fill mode the widths are shared out by weight. The weights add up to
            ' 60+50+40+40+40+45 = 275, so ItemName gets 60/275, about 22% of the grid width, and
            ' each of the three address columns gets about 15%.
            .Columns("ItemName").FillWeight = 60
            .Columns("ItemType").FillWeight = 50
            .Columns("BCCItem").FillWeight = 40
            .Columns("CCItem").FillWeight = 40
            .Columns("EmailItem").FillWeight = 40
            .Columns("LogEntry").FillWeight = 45

            .Columns("ItemName").ReadOnly = True
            .Columns("ItemType").ReadOnly = True
            ' Mono's grid fills its width again only on a layout, not when columns are hidden.
            .PerformLayout()

            .ClearSelection()
            .Show()
        End With
    End Sub

    Private Sub BulkEmailSettings()

    End Sub

    ''' <summary>
    ''' Only the email address is used to build the recipient, and it is marked to be sent.
    ''' </summary>
    Sub AnonEmail(ByVal name As String, ByVal RSType As String, ByVal email As String)
        Dim aRecipient As Recipient = RecipientsObj.UnKnownRecipient(email)
        aRecipient.Send = True
    End Sub

    ''' <summary>
    ''' Each Recipient overload adds to RecipientsObj, marks the entry to be sent and sets ItemId to
    ''' the given Id. Only this overload returns the entry.
    ''' </summary>
    Function Recipient(ByVal Id As String, ByVal descriptor As Integer, ByVal name As String, ByVal email As String) As Recipient
        Dim aRecipient As Recipient = RecipientsObj.AddRecipient(Id, descriptor, name, email)
        aRecipient.Send = True
        aRecipient.ItemId = Id
        Return aRecipient
    End Function

    Sub Recipient(ByVal Id As String)
        Dim contact1 As Recipient = RecipientsObj.AddRecipient(Id)
        contact1.Send = True
        contact1.ItemId = Id
    End Sub

    Sub Recipient(ByVal Id As String, ByVal email As String)
        Dim contact1 As Recipient = RecipientsObj.AddRecipient(Id, email)
        contact1.Send = True
        contact1.ItemId = Id
    End Sub

    ''' <summary>
    ''' Logged recipients are marked not to be sent. For Vacancy or Company entries, the last grid
    ''' row is taken to be the one just added, and its email, CC and BCC cells are locked. Any
    ''' failure is shown in a message box rather than passed to the caller.
    ''' </summary>
    Sub LogRecipient(ByVal Id As String, ByVal tp As String)
        Try
            Dim contact1 As Recipient = RecipientsObj.LogRecipient(Id, tp)
            contact1.Send = False

            If tp = "Vacancy" Or tp = "Company" Then
                With DataGridView1
                    .Rows(DataGridView1.Rows.Count - 1).Cells("EmailItem").ReadOnly = True
                    .Rows(DataGridView1.Rows.Count - 1).Cells("CCItem").ReadOnly = True
                    .Rows(DataGridView1.Rows.Count - 1).Cells("BCCItem").ReadOnly = True
                End With
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Sub AddAttachment(ByVal filename As String, ByVal Id As String, ByVal jevent As Integer, ByVal vacancyId As String)
        Dim contact1 As EmailAttachment = AttachmentsObj.AddAttachment(filename)
        ' When AddAttachment returns Nothing, the user is warned and nothing is added to the list.
        If contact1 Is Nothing Then
            MessageBox.Show("Attached file is corrupted or not available - please check the file")
            Exit Sub
        End If

        If String.IsNullOrEmpty(Id) = False Then
            ' The candidate, journal event and vacancy are recorded only when Id is non-empty and
            ' IsContactIdPresent reports that Id as absent.
            If AttachmentsObj.IsContactIdPresent(Id) = False Then
                contact1.CandidateId = Id
                contact1.JournalEvent = jevent
                contact1.VacancyId = vacancyId
            End If
        End If

        Dim item As ListViewItem
        ' The image index is chosen in this order: 2 for any path containing "\JobSpec", 1 for
        ' ".pdf", and 0 otherwise. Because the JobSpec test comes first, "C:\Docs\JobSpec\a.pdf"
        ' gets 2, not 1. The label uses the attachment's own Filename, and the Tag keeps the
        ' attachment object for later use.
        If filename.Contains("\JobSpec") Then
            item = New ListViewItem(Path.GetFileName(contact1.Filename), 2)
            item.Tag = contact1
            ListView1.Items.Add(item)
        Else
            If Path.GetExtension(filename).ToLower = ".pdf" Then
                item = New ListViewItem(Path.GetFileName(contact1.Filename), 1)
                item.Tag = contact1
                ListView1.Items.Add(item)
            Else
                item = New ListViewItem(Path.GetFileName(contact1.Filename), 0)
                item.Tag = contact1
                ListView1.Items.Add(item)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Local attachments get index 1 for PDFs and 0 for anything else. The extension is lower-cased
    ''' first, so "REPORT.PDF" gets 1. Unlike AddAttachment, the label comes from the filename that
    ''' was passed in.
    ''' </summary>
    Sub AddLocalAttachment(ByVal filename As String)
        Try
            Dim contact1 As EmailAttachment = AttachmentsObj.AddLocalAttachment(filename)

            Dim item As ListViewItem
            If Path.GetExtension(filename).ToLower = ".pdf" Then
                item = New ListViewItem(Path.GetFileName(filename), 1)
                item.Tag = contact1
                ListView1.Items.Add(item)
            Else
                item = New ListViewItem(Path.GetFileName(filename), 0)
                item.Tag = contact1
                ListView1.Items.Add(item)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Sub LogSubject(ByVal text As String)
        ' LogSubject fills TextBox1. The next two methods work on ComboBox1, the mail subject.
        TextBox1.Text = text
    End Sub

    Sub MailSubject(ByVal text As String)
        ComboBox1.Text = text
    End Sub

    Sub AddSubjectItem(ByVal text As String)
        ComboBox1.Items.Add(text)
    End Sub

    Sub Reset()

    End Sub

    <CLSCompliant(False)>
    Sub SetCallingDoc(ByRef doc As RSObjectModel.Document)
        ' Only the reference is stored. The form works on the caller's document object.
        callingDoc = doc
    End Sub

    Sub AddHTMLBody(ByVal text As String)
        ' The HTML is inserted into the existing content, whereas AddBody clears the editor first
        ' and inserts plain text.
        WinFormHtmlEditor1.Content.InsertHtml(text, False)
    End Sub

    Sub AddBody(ByVal text As String)
        WinFormHtmlEditor1.Content.ClearContent()
        WinFormHtmlEditor1.Content.InsertText(text)
    End Sub

    Private Sub OnSubjectSub(sender As Object, e As EventArgs)
        ' The menu item text, for example "[FirstName]", is appended with no separating space,
        ' unlike OnAddNote.
        ComboBox1.Text += sender.text
    End Sub

    Private Sub Button22_Click(sender As Object, e As EventArgs) Handles Button22.Click
        ' The substitution menu opens only when BarCheckItem6, the individual-emails toggle, is
        ' checked.
        If BarCheckItem6.Checked = False Then
            MessageBox.Show("Subject line substitutions only with Individual emails")
            Exit Sub
        End If

        ContextMenuStrip3.Show(ComboBox1, New Point(10, 10))
    End Sub

    Sub SetIndividualEmails(ByVal value As Boolean)
        BarCheckItem6.Checked = value
    End Sub

    ''' <summary>
    ''' SearchMailObj, VacancyRef, Service and the other field-backed properties only store values.
    ''' Service stores the integer that Load and SetProvider compare against MailService values.
    ''' </summary>
    Public Property SearchMailObj As SearchResults2
        Get
            Return SearchMailings
        End Get
        Set(value As SearchResults2)
            SearchMailings = value
        End Set
    End Property

    Public Property VacancyRef As String
        Get
            Return vacancyReference
        End Get
        Set(value As String)
            vacancyReference = value
        End Set
    End Property

    Public Property Service As Integer
        Get
            Return emailClient
        End Get
        Set(value As Integer)
            emailClient = value
        End Set
    End Property

    Public Property IsMailShot As Boolean
        Get
            Return mailShot
        End Get
        Set(value As Boolean)
            mailShot = value
        End Set
    End Property

    ''' <summary>
    ''' CreateCallBacks, UseBCC and PerPerson read and write check items directly. Setting UseBCC or
    ''' PerPerson therefore runs their CheckedChanged handlers and changes the grid rows at once.
    ''' </summary>
    Public Property CreateCallBacks As Boolean
        Get
            Return BarCheckItem10.Checked
        End Get
        Set(value As Boolean)
            BarCheckItem10.Checked = value
        End Set
    End Property


    Public Property UseBCC As Boolean
        Get
            Return BarCheckItem4.Checked
        End Get
        Set(value As Boolean)
            BarCheckItem4.Checked = value
        End Set
    End Property

    Public Property CreateShortLists As Boolean
        Get
            Return createCandidatesList
        End Get
        Set(value As Boolean)
            createCandidatesList = value
        End Set
    End Property

    Public Property PerPerson As Boolean
        Get
            Return BarCheckItem6.Checked
        End Get
        Set(value As Boolean)
            BarCheckItem6.Checked = value
        End Set
    End Property

    Public Property Salutation As Boolean
        Get
            Return includeSalutation
        End Get
        Set(value As Boolean)
            includeSalutation = value
        End Set
    End Property

    Public Property IsGDPR As Boolean
        Get
            Return gdpr1
        End Get
        Set(value As Boolean)
            gdpr1 = value
        End Set
    End Property

    Public Property Mailer As String
        Get
            Return mailer1
        End Get
        Set(value As String)
            mailer1 = value
        End Set
    End Property

    Public Property RecipObj As Recipients
        Get
            Return _RecipObj
        End Get
        Set(value As Recipients)
            _RecipObj = value
        End Set
    End Property

    Public Property GDPRTemplateName As String
        Get
            Return _GDPRTemplateName
        End Get
        Set(value As String)
            _GDPRTemplateName = value
        End Set
    End Property

    ''' <summary>
    ''' Keeps CC and BCC exclusive within a row. Setting one cell to True sets the other to False.
    ''' That change raises this event again, but with the value False, so no further change is made
    ''' and the handler does not loop.
    ''' </summary>
    Private Sub DataGridView1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        'Check for CC or BCC changes to ensure that CC and BCC are not set together
        If e.RowIndex < 0 Then Return
        Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
        Dim ColumnName1 As String = DataGridView1.Columns(e.ColumnIndex).Name

        If ColumnName1 = "CCItem" Then
            If row.Cells("CCItem").Value = True Then row.Cells("BCCItem").Value = False
            Return
        End If

        If ColumnName1 = "BCCItem" Then
            If row.Cells("BCCItem").Value = True Then row.Cells("CCItem").Value = False
            Return
        End If

    End Sub

    Private Sub DataGridView1_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles DataGridView1.CurrentCellDirtyStateChanged
        ' Committing on every dirty change makes a checkbox click reach CellValueChanged straight
        ' away, rather than when the cell loses focus.
        DataGridView1.CommitEdit(DataGridViewDataErrorContexts.CurrentCellChange)
    End Sub

    ''' <summary>
    ''' Only comma-separated data is handled. It is read as a type code followed by an id: "0,id" is
    ''' a contact, "1,id" is a vacancy, and "9,id" is a company. The string code is compared with
    ''' integers through implicit conversion. Any other code adds nothing.
    ''' </summary>
    Private Sub DataGridView1_DragDrop(sender As Object, e As DragEventArgs) Handles DataGridView1.DragDrop

        Dim DataObject1 As DataObject = e.Data

        If DataObject1.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then

            'New coding method 
            Dim iArr() As String = DataObject1.GetData(DataFormats.CommaSeparatedValue, False).split(",")

            Select Case iArr(0)
                ' A contact whose second column is 1 is added as a Client, and any other value as
                ' a Candidate. The contact row takes its CC and BCC from the toolbar toggles and
                ' TypeValue 0, so later toggles will reach it.
                Case 0
                    Dim row As DataRow = Datasource.FindContact(iArr(1))
                    If row Is Nothing Then Exit Sub
                    Dim rt As String
                    If CInt(row.Item(1)) = 1 Then rt = "Client" Else rt = "Candidate"
                    Dim recipient1 As Recipient = RecipientsObj.AddRecipient(row.Item(0), rt, row.Item("DisplayName").ToString)
                    recipient1.EmailAddr = row.Item("Email").ToString
                    recipient1.EmailItem = True
                    recipient1.TypeValue = 0
                    recipient1.CCItem = BarCheckItem17.Checked
                    recipient1.BCCItem = BarCheckItem4.Checked
                    recipient1.Send = True
                    'When emailing a CV the intention is that only the Client should receive and NOT the Candidate
                    'So ensure that is the case
                    If EmailItem1.IsSpecEmail Then RecipientsObj.DoNotSendCandidates()
                    ' Returning here skips the row locking after the Select, so contact rows stay
                    ' editable.
                    DataGridView1.Show()
                    Exit Sub
                ' A vacancy row is added with TypeValue 1 and locked. If the vacancy has a
                ' ContactId that resolves to a contact, that contact is then added as a sendable
                ' Client row with TypeValue 0.
                Case 1
                    Dim row As DataRow = Datasource.FindVacancy(iArr(1).ToString)
                    If row Is Nothing Then Exit Sub
                    Dim recipient1 As Recipient = RecipientsObj.AddRecipient(row.Item(0), "Vacancy", row.Item("Company").ToString & "/" & row.Item("JobTitle").ToString)
                    recipient1.TypeValue = 1

                    'Prevent changes to email entry
                    With DataGridView1
                        .Rows(DataGridView1.Rows.Count - 1).Cells("EmailItem").ReadOnly = True
                        .Rows(DataGridView1.Rows.Count - 1).Cells("CCItem").ReadOnly = True
                        .Rows(DataGridView1.Rows.Count - 1).Cells("BCCItem").ReadOnly = True
                    End With

                    Dim contactId1 As String = DataServer.GetItem("Vacancies", row.Item(0).ToString, "ContactId").ToString
                    If contactId1 = "" Then Exit Sub

                    Dim row2 As DataRow = Datasource.FindContact(contactId1)
                    If row2 Is Nothing Then Exit Sub
                    Dim recipient2 As Recipient = RecipientsObj.AddRecipient(row2.Item(0), "Client", row2.Item("DisplayName").ToString)
                    recipient2.EmailAddr = row2.Item("Email").ToString
                    recipient2.EmailItem = True
                    recipient2.TypeValue = 0
                    recipient2.CCItem = BarCheckItem17.Checked
                    recipient2.BCCItem = BarCheckItem4.Checked
                    recipient2.Send = True
                    Exit Sub

                Case 9
                    ' A company row is added with TypeValue 2 and marked not to be sent. It
                    ' reaches the locking code below.
                    Dim row As DataRow = Datasource.FindCompany(iArr(1).ToString)
                    If row Is Nothing Then Exit Sub
                    Dim recipient1 As Recipient = RecipientsObj.AddRecipient(row.Item(0), "Company", row.Item("CompanyName").ToString)
                    recipient1.TypeValue = 2
                    recipient1.Send = False
            End Select


            'Prevent changes to email entry
            With DataGridView1
                .Rows(DataGridView1.Rows.Count - 1).Cells("EmailItem").ReadOnly = True
                .Rows(DataGridView1.Rows.Count - 1).Cells("CCItem").ReadOnly = True
                .Rows(DataGridView1.Rows.Count - 1).Cells("BCCItem").ReadOnly = True
            End With

        End If
    End Sub

    Private Sub DataGridView1_DragEnter(sender As Object, e As DragEventArgs) Handles DataGridView1.DragEnter
        ' Any drag is accepted here. The drop handler then ignores anything that is not
        ' comma-separated data.
        e.Effect = DragDropEffects.All
    End Sub


    ''' <summary>
    ''' Copies the CC toggle onto every contact row (TypeValue 0). Setting CC to True on a row also
    ''' clears that row's BCC through CellValueChanged. BarCheckItem7 follows the toggle only when
    ''' at least one contact row exists.
    ''' </summary>
    Private Sub BarCheckItem17_CheckedChanged(sender As Object, e As EventArgs) Handles BarCheckItem17.CheckedChanged
        For Each row As DataGridViewRow In DataGridView1.Rows
            If row.Cells("TypeValue").Value = 0 Then
                row.Cells("CCItem").Value = BarCheckItem17.Checked
                BarCheckItem7.Checked = BarCheckItem17.Checked
            End If
        Next
    End Sub

    ''' <summary>
    ''' Does the same for BCC: each contact row's BCC follows the toggle, which clears CC on that
    ''' row. Vacancy and company rows are not touched.
    ''' </summary>
    Private Sub BarCheckItem4_CheckedChanged(sender As Object, e As EventArgs) Handles BarCheckItem4.CheckedChanged
        For Each row As DataGridViewRow In DataGridView1.Rows
            If row.Cells("TypeValue").Value = 0 Then
                row.Cells("BCCItem").Value = BarCheckItem4.Checked

                BarCheckItem7.Checked = BarCheckItem4.Checked

            End If
        Next
    End Sub

    ''' <summary>
    ''' Turning individual emails on clears both CC and BCC on every contact row. Turning it off
    ''' leaves the rows as they are.
    ''' </summary>
    Private Sub BarCheckItem6_CheckedChanged(sender As Object, e As EventArgs) Handles BarCheckItem6.CheckedChanged
        If BarCheckItem6.Checked Then
            For Each row As DataGridViewRow In DataGridView1.Rows
                If row.Cells("TypeValue").Value = 0 Then
                    row.Cells("CCItem").Value = False
                    row.Cells("BCCItem").Value = False
                End If
            Next
        End If
    End Sub

    Private Sub BarCheckItem5_CheckedChanged(sender As Object, e As EventArgs) Handles BarCheckItem5.CheckedChanged
        ' In GDPR mode the 7 Day Rule toggle is ignored. Otherwise, checked sets DaysCheck with
        ' DaysCount 7, and unchecked sets DaysCheck False with DaysCount 0.
        If IsGDPR Then Return
        If BarCheckItem5.Checked Then
            EmailItem1.DaysCheck = True
            EmailItem1.DaysCount = 7
            BarCheckItem5.Caption = "7 Day Rule"
        Else
            EmailItem1.DaysCheck = False
            EmailItem1.DaysCount = 0
            BarCheckItem5.Caption = "7 Day Rule"
        End If
    End Sub

    Private Sub ListView1_DragEnter(sender As Object, e As DragEventArgs) Handles ListView1.DragEnter
        ' Accepts any drag over the attachment list.
        e.Effect = DragDropEffects.All
    End Sub

End Class
