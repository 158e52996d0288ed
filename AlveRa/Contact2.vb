''' <summary>
''' The contact window of a client or candidate, shown in a tab. Like Company2 and Vacancy3 it works
''' on the active document's data object: the contact's set, or an empty set for a new contact,
''' which is made here with the kind in the data object's contactType (1 client, 2 candidate). The
''' personal panel (DalroNor) sits above the tabs of panels; the actions menu saves, deletes and
''' opens related records, and CloseQuery saves the changes through the data server.
''' </summary>
Public Class Contact2
    Public PersonalPanel As DalroNor
    Public CVSummary As C2Summary
    Public DataSource As BusinessComponent
    Public Id As String
    Private dsData As DataSet
    Private drContact As DataRow
    Private descriptor As Integer
    Private isNew As Boolean
    Private doc As RSObjectModel.Document
    Private actions As ContactsMenu2
    Private attachments As C3Attachment
    Private gdpr As GDPRTab
    Private web As Browser
    Private mandatoryTree As MandatoryFields
    Private refs As References
    Private refsBoard As String
    Private Shared ReadOnly kinds() As String = {"Contact", "Client", "Candidate"}

    Public Sub New()
        InitializeComponent()
        Open(CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent))
    End Sub

    ''' <summary>
    ''' For a window made before its document is active (ContractorForm): the data object is given,
    ''' and the window opens on Load, once its document is the active one.
    ''' </summary>
    Protected Sub New(ByVal bedo As BusinessComponent)
        InitializeComponent()
        DataSource = bedo
    End Sub

    ''' <summary>
    ''' Takes the contact (a new one is made first) and builds the panels, which read the active
    ''' document's data object as they are made. A contact not found leaves the window empty.
    ''' </summary>
    Private Sub Open(ByVal bedo As BusinessComponent)
        doc = RSObjectModel.Application.ActiveDocument
        DataSource = bedo
        DataSource.ParentObject = Me
        dsData = DataSource.GetDataSet
        isNew = DataSource.NewItem
        If isNew Then
            drContact = NewContact(DataSource, DataSource.contactType)
        Else
            drContact = DataSource.ContactsTable.Rows.Find(DataSource.ActiveContact)
            If drContact Is Nothing Then
                MessageBox.Show("Cannot find data for this contact - please close the tab")
                Exit Sub
            End If
            DataSource.SetUserControls()
        End If
        Id = drContact(0).ToString
        descriptor = CInt(drContact("Descriptor"))
        ' a candidate inserted as a Contacts row alone (AddCV2's parsed CV) gets its Candidates row here
        If descriptor = 2 Then AddCandidateRow(dsData.Tables("Candidates"), Id)
        ' The document takes the id, so the record's tab is found (and closed) by it.
        doc.Id = Id
        DataSource.ActiveContact = Id
        DataSource.ActiveObject = Id

        actions = New ContactsMenu2(If(descriptor = 1, 1, 2))
        HostPanel(actions, OutlookPanelEx3)
        AddHandler actions.ContactMenuSelect, AddressOf ActionsMenu
        OutlookPanelEx3.HeaderText = kinds(descriptor)
        PersonalPanel = New DalroNor()
        HostPanel(PersonalPanel, OutlookPanelEx1)
        AddHandler PersonalPanel.ContactNameChanged, AddressOf OnNameChanged
        SetTabs()
    End Sub

    Private Sub HostPanel(ByVal panel As Form, ByVal host As Control)
        panel.TopLevel = False
        panel.FormBorderStyle = FormBorderStyle.None
        panel.Dock = DockStyle.Fill
        host.Controls.Add(panel)
        panel.Show()
    End Sub

    Protected Overridable Sub SetTabs()
        AddTab("Log", New LogPanel(0))
        AddTab("Notes", New ContactNotes("Contacts"))
        If descriptor = 2 Then
            AddTab("Details", New CandidateDetails())
            CVSummary = New C2Summary(Id)
            AddTab("CV", CVSummary)
            AddTab("Clients", New ClientListForm())
        Else
            AddTab("Vacancies", New CompanyVacancies())
        End If
        AddTab("Skills", New Skills())
        AddTab("Addresses", New C2Addresses3())
        attachments = New C3Attachment()
        AddHandler attachments.ShowFile, AddressOf ShowInBrowser
        AddTab("Attachments", attachments)
        AddTab("Interviews", New InterviewsTab(2))
        If descriptor = 2 Then
            AddTab("LongList", New CandidateVacancies("LongList"))
            If CType(RSObjectModel.Application.Settings, Settings).ShowTargetList Then AddTab("TargetList", New CandidateVacancies("Target"))
            AddTab("Employments", New Employments())
            refs = New References(New DataModel(Id))
            AddTab("References", refs)
            StoreReferences()
            If CType(RSObjectModel.Application.Settings, Settings).ShowComplianceTab Then
                AddTab(CType(RSObjectModel.Application.Settings, Settings).ComplianceTabName, New ComplianceTab())
            End If
            If CType(RSObjectModel.Application.Settings, Settings).ShowBlacklist Then AddTab("Blacklist", New ContactBlackList())
        End If
        gdpr = New GDPRTab()
        AddTab("GDPR", gdpr)
    End Sub

    Protected Sub AddTab(ByVal title As String, ByVal panel As Control)
        TabControl1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage(title, panel))
    End Sub

    Private Sub ShowTab(ByVal title As String)
        If TabControl1.TabPages.Item(title) IsNot Nothing Then TabControl1.TabPages.Item(title).Selected = True
    End Sub

    Private Sub Contact2_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            If doc Is Nothing Then
                RSObjectModel.Application.ActiveDocument.DataObject = DataSource
                Open(DataSource)
            End If
            If drContact Is Nothing Then Exit Sub
            DataSource.OpenContact(Id)
            If CVSummary IsNot Nothing Then CVSummary.OpenContact(Id)
            gdpr.OnOpenContact(Id)
            If isNew Then
                If CType(RSObjectModel.Application.Settings, Settings).NameFormPopup Then PersonalPanel.ShowNameForm()
            ElseIf Not RRdata.alContacts.Cast(Of ViewedItem).Any(Function(item) item.ItemRef = Id) Then
                RRdata.alContacts.Add(New ViewedItem(descriptor, drContact("DisplayName").ToString, Id))
            End If
            If RRdata.UserActivityRecording Then RRdata.ActivityObject.CreateUserActivity(3, descriptor, Id)
            RSObjectModel.Application.ShowStatus(Me, "Ready")
        Catch ex As Exception
            MessageBox.Show("Contact data error/" & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A new contact of that kind (0 contact, 1 client, 2 candidate) in the data object, with the
    ''' starting status, newsletter flag and team access the settings give; a candidate also gets
    ''' its Candidates row. Nothing is saved yet.
    ''' </summary>
    Friend Shared Function NewContact(ByVal bedo As BusinessComponent, ByVal kind As Integer) As DataRow
        Dim options As Settings = CType(RSObjectModel.Application.Settings, Settings)
        Dim dr As DataRow = bedo.GetNewContact()
        dr("Descriptor") = kind
        dr("Type") = kinds(kind)
        dr("Username") = RSObjectModel.Application.LoginName
        dr("AgreedToEmail") = False
        dr("HasSkills") = False
        dr("Newsletter") = If(kind = 1, options.ClientNewsletter, options.CandidateNewsletter)
        dr("ContactStatus") = If(kind = 1, options.NewClientStatus, options.NewCandidateStatus)
        ' As for new companies: administrators pick the access teams, other users get their own.
        If options.ApplyTeamRules Then
            If options.IsAdministrator() Or options.IsDBAdmin() Then
                Dim accessList As New TeamsList("")
                accessList.ShowDialog()
                dr("AccessList") = accessList.AccessList
                accessList.Dispose()
            Else
                dr("AccessList") = RRdata.TeamAccessRules.TeamCode
            End If
        End If
        dr.EndEdit()
        If kind = 2 Then AddCandidateRow(bedo.GetDataSet.Tables("Candidates"), dr(0).ToString)
        Return dr
    End Function

    Private Shared Sub AddCandidateRow(ByVal candidates As DataTable, ByVal contactId As String)
        If candidates.Rows.Find(contactId) IsNot Nothing Then Return
        Dim dr As DataRow = candidates.NewRow
        dr("ContactId") = contactId
        dr("Placed") = False
        candidates.Rows.Add(dr)
    End Sub

    ''' <summary>
    ''' Sends a data set's changes to the data server and accepts them when it answers "ok";
    ''' otherwise says so and returns False.
    ''' </summary>
    Friend Shared Function SaveData(ByVal ds As DataSet) As Boolean
        Dim changes As DataSet = ds.GetChanges
        If changes Is Nothing Then Return True
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If String.Equals(RRdata.DataSave.SaveData(changes).ToLower, "ok") Then
                ds.AcceptChanges()
                Return True
            End If
            MessageBox.Show("Error in Save - Please try again")
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available - Save cancelled. Try again later")
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Saves the window's changes once the mandatory fields are filled; a new contact then gets its
    ''' "Entered" log and journal entry (13 plus the kind, as Company2 gives new contacts). False
    ''' when nothing was saved.
    ''' </summary>
    Private Function SaveRecord() As Boolean
        If refs IsNot Nothing Then StoreReferences()
        DataSource.EndEdits()
        If Not dsData.HasChanges Then Return True
        If mandatoryTree Is Nothing Then mandatoryTree = New MandatoryFields(DataSource)
        Select Case mandatoryTree.PerformMandatoryChecks()
            Case 1, 2
                If TabControl1.TabPages.Item("Mandatory Fields") Is Nothing Then AddTab("Mandatory Fields", mandatoryTree)
                ShowTab("Mandatory Fields")
                RSObjectModel.Application.ShowStatus(Me, "Enter the missing fields and save again")
                Return False
        End Select
        drContact("LastUpdate") = Now
        If DataSource.ContactsTable.Columns.Contains("LastUser") Then drContact("LastUser") = RRdata.userId
        drContact.EndEdit()
        If Not SaveData(dsData) Then Return False
        If isNew Then
            isNew = False
            DataSource.NewItem = False
            DataSource.CreateLog(0, Id, "Entered", "", 1, Now, drContact("CompanyId").ToString)
            DataSource.InsertJournalEntry(13 + descriptor, Id, drContact("DisplayName").ToString, drContact("Company").ToString)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Attaches a CV already copied to the file server (fileOnServer) to this candidate and makes
    ''' its summary from the local copy: the CV as rich text, saved under CVSummaries and shown in
    ''' the CV tab. True once attached, so the caller may delete its local copy.
    ''' </summary>
    Public Function ProcessCV(ByVal cvFile As String, ByVal fileOnServer As String) As Boolean
        Try
            Dim monthFolder As String = Date.Today.ToString("MMyyyy", Globalization.CultureInfo.InvariantCulture)
            If CType(RSObjectModel.Application.Settings, Settings).CVsToAssignedFolder Then
                Dim assigned As String = "CandidatesCVs\" & monthFolder & "\" & IO.Path.GetFileName(fileOnServer)
                If RRdata.DataFiles.MoveFile(fileOnServer, assigned) Then fileOnServer = assigned
            End If
            AddAttachment(2, fileOnServer)
            If CVSummary IsNot Nothing AndAlso C2Summary.LoadCV(CVSummary.RichTextBox1, cvFile) Then
                Dim summary As String = "CVSummaries\" & monthFolder & "\" & Id.Replace("-", "_").Replace(".", "_") & ".rtf"
                RRdata.DataFiles.SaveStringToFile(CVSummary.RichTextBox1.Rtf, summary)
                CVSummary.SummaryFile = summary
                AddAttachment(4, summary)
                ShowTab("CV")
            End If
            DataSource.CVAdded()
            Return True
        Catch ex As Exception
            MessageBox.Show("Error processing CV " & ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Puts the references board (References.CloseDown) into the candidate's "Ref2-" note when the
    ''' user changed it: the board as stored, or as first shown to a candidate without one, is no change.
    ''' </summary>
    Private Sub StoreReferences()
        refs.CloseDown()
        Dim note As DataRow = dsData.Tables("Notes").Rows.Find("Ref2-" & Id)
        If refsBoard Is Nothing Then refsBoard = note("Text").ToString
        If note("Text").ToString = If(note.HasVersion(DataRowVersion.Original), note("Text", DataRowVersion.Original).ToString, refsBoard) Then note.RejectChanges()
    End Sub

    Private Sub AddAttachment(ByVal type As Integer, ByVal fileRef As String)
        Dim attach As DataRow = DataSource.GetNewAttachment
        attach("Id") = Id
        attach("AttachmentType") = type
        attach("Ref") = fileRef
        attach("Folder") = ""
        attach("Filename") = IO.Path.GetFileName(fileRef)
        attach("DateAttached") = Now
        attach.EndEdit()
    End Sub

    ''' <summary>
    ''' The actions menu (ContactsMenu2): 0 new vacancy, 1 e-mail, 3 search vacancies, 4 change to
    ''' client or candidate, 5 delete, 6 browser, 10 company, 11 save, 12 data tables, 14 search
    ''' companies, 15 compliance, 17 change to contact, 18 contractor view. 16 (send to) does
    ''' nothing here.
    ''' </summary>
    Private Sub ActionsMenu(ByVal index As Integer)
        Try
            Select Case index
                Case 0
                    NewVacancy()
                Case 1
                    If drContact("Email").ToString = "" Then
                        MessageBox.Show("This contact has no email address")
                        Exit Sub
                    End If
                    CType(RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer", DataSource), Emailer2).Recipient(Id)
                Case 3, 14
                    Dim table As String = If(index = 3, "Vacancies", "Companies")
                    CType(RRdata.DisplayForms.ShowForm(GetType(SearchGUI), "Search"), SearchGUI).Controller.NewSearch(table, table)
                Case 4
                    ChangeType(If(descriptor = 1, 2, 1))
                Case 17
                    ChangeType(0)
                Case 5
                    DeleteContact()
                Case 6
                    ShowInBrowser(drContact("WebSite").ToString)
                Case 10
                    If drContact("CompanyId").ToString = "" Then
                        MessageBox.Show("This contact has no company")
                    Else
                        RRdata.DisplayForms.ShowForm(GetType(Company2), drContact("Company").ToString, drContact("CompanyId").ToString)
                    End If
                Case 11
                    If SaveRecord() Then RSObjectModel.Application.ShowStatus(Me, "Changes Saved")
                Case 12
                    If TabControl1.TabPages.Item("Data") Is Nothing Then AddTab("Data", New DataEditor(DataSource))
                    ShowTab("Data")
                Case 15
                    ShowTab(CType(RSObjectModel.Application.Settings, Settings).ComplianceTabName)
                Case 18
                    RRdata.DisplayForms.ShowForm(GetType(ContractorForm), drContact("DisplayName").ToString, Id)
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A new vacancy (NewVacancy) for this client and its company, opened in its own window. A new
    ''' client is saved first, so the vacancy finds it.
    ''' </summary>
    Private Sub NewVacancy()
        If isNew AndAlso Not SaveRecord() Then Exit Sub
        Dim vacancy As New NewVacancy()
        RRdata.DataSave.SQLNonQuery(String.Format("Update Vacancies Set ContactId = '{0}', DisplayName = N'{1}', Company = N'{2}', CompanyId = '{3}' Where JobNumber = '{4}'",
            Id.Replace("'", "''"), drContact("DisplayName").ToString.Replace("'", "''"), drContact("Company").ToString.Replace("'", "''"),
            drContact("CompanyId").ToString.Replace("'", "''"), vacancy.JobNumber.Replace("'", "''")))
        DataSource.CreateLog(1, vacancy.JobNumber, "Entered", "", 1, Now, "")
        RRdata.DisplayForms.ShowForm(GetType(Vacancy3), drContact("Company").ToString, vacancy.JobNumber)
    End Sub

    ''' <summary>
    ''' Makes the contact a client (1), candidate (2) or plain contact (0), saves it and closes the
    ''' window; a client or candidate opens again as its new kind.
    ''' </summary>
    Private Sub ChangeType(ByVal kind As Integer)
        If MessageBox.Show("Change " & drContact("DisplayName").ToString & " to a " & kinds(kind) & " ?", "Change Contact Type", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
        drContact("Descriptor") = kind
        drContact("Type") = kinds(kind)
        If kind = 2 Then AddCandidateRow(dsData.Tables("Candidates"), Id)
        If Not SaveRecord() Then Exit Sub
        DataSource.CreateLog(0, Id, "Changed to " & kinds(kind), "", 1, Now, "")
        Dim name As String = drContact("DisplayName").ToString
        CloseTab()
        If kind > 0 Then RRdata.DisplayForms.ShowForm(GetType(Contact2), name, Id, kind)
    End Sub

    Private Sub DeleteContact()
        If Not CType(RSObjectModel.Application.Factory.GetUserRecord(), DataRow)("AllowDelete") Then
            MessageBox.Show("You do not have permission to delete this contact")
            Exit Sub
        End If
        Dim name As String = drContact("DisplayName").ToString
        If MessageBox.Show("Are you sure you want to delete " & name & " ?", "Delete Contact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
        If Not isNew Then
            DataSource.CreateLog(0, Id, "Deleted", "", 1, Now, "")
            ' As in the Contact2020 window, the record is kept in the Deleted folder first.
            RRdata.DataFiles.SaveDataSet("Deleted\" & name.Replace("\", "").Replace("/", "") & ".xml", dsData)
            DataSource.DeleteContact(Id)
        End If
        CloseTab()
    End Sub

    ''' <summary>
    ''' Closes the window without saving; the tab controller then removes its tab.
    ''' </summary>
    Private Sub CloseTab()
        Dim item As New RSObjectModel.RSItemArgs(drContact("DisplayName").ToString, doc.RSType, Id, descriptor)
        CloseDown()
        RSObjectModel.Application.Delete(Me, item)
    End Sub

    ''' <summary>
    ''' Web pages and attachments share one Internet tab, made on first use.
    ''' </summary>
    Private Sub ShowInBrowser(ByVal url As String)
        If web Is Nothing Then
            web = New Browser(DataSource)
            AddTab("Internet", web)
        End If
        ShowTab("Internet")
        If url <> "" Then web.Page(url)
    End Sub

    ''' <summary>
    ''' The tab takes the contact's new name, with the start of the id as DisplayForm gives it.
    ''' </summary>
    Private Sub OnNameChanged()
        Dim tab As RSObjectModel.Tab = RSObjectModel.Application.Tabs.GetTabForDocument(doc)
        If tab Is Nothing OrElse tab.TabPage Is Nothing Then Exit Sub
        tab.Name = drContact("DisplayName").ToString & If(Id.Length < 6, "", " " & Id.Substring(0, 6))
        tab.TabPage.Title = tab.Name
        doc.Name = tab.Name
    End Sub

    ''' <summary>
    ''' True when the window may close: changes are saved (after asking, if QueryOnClose is set) or
    ''' dropped. A new contact left without a name may be dropped.
    ''' </summary>
    Public Function CloseQuery() As Boolean
        ' A window whose contact could not be opened has nothing to save.
        If drContact Is Nothing Then Return True
        Try
            If refs IsNot Nothing Then StoreReferences()
            DataSource.EndEdits()
            ' A box that only had focus writes its value back; a row whose values all stand as loaded is not a change.
            For Each table As DataTable In dsData.Tables
                For Each row As DataRow In table.Select("", "", DataViewRowState.ModifiedCurrent)
                    If table.Columns.Cast(Of DataColumn).All(Function(c) Object.Equals(row(c, DataRowVersion.Original), row(c))) Then row.AcceptChanges()
                Next
            Next
            If Not dsData.HasChanges Then
                CloseDown()
                Return True
            End If
            Dim drUser As DataRow = RRdata.dtUsers.Rows.Find(RRdata.userId)
            If drUser IsNot Nothing AndAlso Not drUser.IsNull("UserStatus") AndAlso CInt(drUser("UserStatus")) = 4 AndAlso Not CType(RSObjectModel.Application.Settings, Settings).CanGuestSaveChanges Then
                RSObjectModel.Application.ShowStatus(Me, "Changes cannot be saved for Guest user !")
                CloseDown()
                Return True
            End If
            Dim answer As DialogResult = DialogResult.Yes
            If isNew AndAlso drContact("DisplayName").ToString.Trim = "" Then
                If MessageBox.Show("The new contact has no name - close without saving ?", "Close Contact", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Return False
                answer = DialogResult.No
            ElseIf CType(RSObjectModel.Application.Settings, Settings).QueryOnClose Then
                answer = MessageBox.Show("Do you want to save changes to " & drContact("DisplayName").ToString & " ?", "Close Contact", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            End If
            If answer = DialogResult.Cancel Then Return False
            If answer = DialogResult.Yes AndAlso Not SaveRecord() Then Return False
            CloseDown()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The panels are taken off their pages before the pages go, closed by the data object
    ''' (CloseObjects), and those it does not close are disposed.
    ''' </summary>
    Private Sub CloseDown()
        Try
            If RRdata.UserActivityRecording Then RRdata.ActivityObject.CreateUserActivity(4, descriptor, Id)
            RemoveHandler actions.ContactMenuSelect, AddressOf ActionsMenu
            RemoveHandler PersonalPanel.ContactNameChanged, AddressOf OnNameChanged
            RemoveHandler attachments.ShowFile, AddressOf ShowInBrowser
            DataSource.ClearEditList()
            Dim panels As New List(Of Control)
            While TabControl1.TabPages.Count > 0
                Dim page As Crownwood.DotNetMagic.Controls.TabPage = TabControl1.TabPages.Item(TabControl1.TabPages.Count - 1)
                panels.Add(page.Control)
                page.Control = Nothing
                TabControl1.TabPages.Remove(page)
                page.Dispose()
            End While
            DataSource.CloseObjects()
            For Each panel As Control In panels
                If Not panel.IsDisposed Then panel.Dispose()
            Next
            DataSource.DeleteTempFiles()
            DataSource.ActiveObject = Nothing
            DataSource.Dispose()
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
