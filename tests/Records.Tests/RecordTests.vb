' The record jobs from the program's start: add a client, a candidate, a company and a vacancy,
' open them again, shortlist, interview, place and add a clearance. Each result is read back from
' the data server, as the program reads it after a restart.
<Collection("Server")>
Public Class RecordTests
    ''' <summary>
    ''' Each test gets a fresh instance, so the workspace is made ready again before every test.
    ''' </summary>
    Public Sub New(server As ServerFixture)
        Workspace.Ready()
    End Sub

    <Fact>
    Public Sub ANewClientIsSavedWhenItsWindowCloses()
        Dim window = Workspace.NewContact(1, "Clara", "Client")
        ' A new record reaches the server only when its window closes. CloseActive's result is
        ' asserted first, and then the row is read back.
        Assert.True(Workspace.CloseActive())
        ' Single fails if the save wrote no row or more than one row for that id.
        Dim row = Workspace.Stored("Contacts", $"ContactId = '{window.Id}'").Single()
        Assert.Equal("Clara Client", row("DisplayName"))
        Assert.Equal(1, CInt(row("Descriptor")))
        Assert.Equal("Client", row("Type"))
    End Sub

    <Fact>
    Public Sub ANewCandidateIsSavedWithItsCandidatesRow()
        Dim window = Workspace.NewContact(2, "Carl", "Candidate")
        Assert.True(Workspace.CloseActive())
        ' A candidate (descriptor 2) also gets a Candidates row, which starts with Placed false.
        ' The placement test later sees it turn True.
        Assert.Equal(2, CInt(Workspace.Stored("Contacts", $"ContactId = '{window.Id}'").Single()("Descriptor")))
        Assert.False(CBool(Workspace.Stored("Candidates", $"ContactId = '{window.Id}'").Single()("Placed")))
    End Sub

    <Fact>
    Public Sub ANewCompanyIsSavedUnderTheNameGiven()
        Dim window = Workspace.NewCompany("Brick Works")
        Assert.True(Workspace.CloseActive())
        Assert.Equal("Brick Works", Workspace.Stored("Companies", $"CompanyId = '{window.Id}'").Single()("CompanyName"))
    End Sub

    <Fact>
    Public Sub ANewVacancyIsSavedWithItsCompanyAndClient()
        Dim job = Workspace.NewVacancy("Crane Hire", "Crane Driver")
        ' The job number returned by NewVacancy is the key to the Vacancies row.
        Dim vacancy = Workspace.Stored("Vacancies", $"JobNumber = '{job}'").Single()
        Assert.Equal("Crane Driver", vacancy("JobTitle"))
        Assert.Equal("Crane Hire", vacancy("Company"))
        ' The vacancy's ContactId leads to the client's Contacts row; the test expects the client
        ' name that goes with the company the vacancy was made for.
        Assert.Equal("Harry Crane Hire", Workspace.Stored("Contacts", $"ContactId = '{vacancy("ContactId")}'").Single()("DisplayName"))
        ' A new vacancy starts at status 0; the placement test expects 1 once someone is placed.
        Assert.Equal(0, CInt(vacancy("Status")))
    End Sub

    <Fact>
    Public Sub SavedRecordsOpenAgainFromTheExplorers()
        Dim candidate = Workspace.NewContact(2, "Erin", "Explorer")
        Workspace.CloseActive()
        ' The explorer is switched to candidates and the surname is typed. Enter on the search
        ' box's key-up runs the search, and Enter on the grid then opens the row found.
        Workspace.Contacts.CandidateSelect()
        Workspace.Contacts.ToolStripTextBox1.Text = "Explorer"
        Workspace.Raise(Workspace.Contacts, "Textbox1_KeyUp", Workspace.Enter())
        Workspace.Raise(Workspace.Contacts, "DataGridView1_KeyDown", Workspace.Enter())
        Assert.Equal(candidate.Id, Workspace.Active(Of Contact2)().Id)

        Dim job = Workspace.NewVacancy("Dredging Co", "Diver")
        ' Only part of the company name is given here, and the first row of the opened company's
        ' CompaniesTable must carry the full name.
        Assert.Equal("Dredging Co", Workspace.OpenCompany("Dredging").DataSource.CompaniesTable.Rows(0)("CompanyName"))

        ' The vacancy window's ActiveVacancy must equal the job number it was opened for.
        Assert.Equal(job, Workspace.OpenVacancy("Dredging Co").DataSource.ActiveVacancy)
    End Sub

    <Fact>
    Public Sub OpenedRecordsOpenAgainFromTheRecentList()
        Dim candidate = Workspace.NewContact(2, "Rita", "Recent")
        Workspace.CloseActive()
        Workspace.Contacts.CandidateSelect()
        Workspace.Contacts.ToolStripTextBox1.Text = "Recent"
        Workspace.Raise(Workspace.Contacts, "Textbox1_KeyUp", Workspace.Enter())
        Workspace.Raise(Workspace.Contacts, "DataGridView1_KeyDown", Workspace.Enter())
        ' The candidate window is closed so that it is reopened only from the recent list, not
        ' found already active.
        Workspace.CloseActive()

        ' The drop-down is clicked first so its items are filled. The item is then found by its
        ' display text.
        Workspace.Raise(Workspace.Main, "ToolStripDropDownButton1_Click")
        Dim item = Workspace.Main.ToolStripDropDownButton1.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Rita Recent")
        ' The menu item is passed as sender, the way a real menu click delivers it.
        Workspace.Raise(Workspace.Main, "Users_Click", sender:=item)
        Assert.Equal(candidate.Id, Workspace.Active(Of Contact2)().Id)
    End Sub

    <Fact>
    Public Sub ACandidateDroppedOnTheVacancyIsShortlisted()
        Dim candidate = Workspace.NewContact(2, "Sam", "Shortlist")
        Workspace.CloseActive()
        Dim job = Workspace.NewVacancy("Scaffold Ltd", "Scaffolder")
        Dim list = Workspace.Shortlist(Workspace.OpenVacancy("Scaffold Ltd"), candidate.Id, "Sam Shortlist")
        ' The shortlist is checked both in memory, where the list shows one row, and on the server
        ' below.
        Assert.Equal(1, list.ListControl.Shortlist.Rows.Count)
        Dim row = Workspace.Stored("CandidatesList2", $"JobNumber = '{job}'").Single()
        Assert.Equal(candidate.Id, row("ContactId"))
        ' The shortlist row carries the vacancy's client name as well as the candidate's id.
        Assert.Equal("Harry Scaffold Ltd", row("ClientName"))
    End Sub

    <Fact>
    Public Sub AnInterviewIsRecordedForTheShortlistedCandidate()
        Dim candidate = Workspace.NewContact(2, "Ivy", "Interview")
        Workspace.CloseActive()
        Dim job = Workspace.NewVacancy("Iron Foundry", "Caster")
        Dim list = Workspace.Shortlist(Workspace.OpenVacancy("Iron Foundry"), candidate.Id, "Ivy Interview")
        ' The first action fills the NewInterview dialog; the second raises the button that opens
        ' it.
        Workspace.Filling(Of NewInterview)(Sub(f)
                                               f.TextBox9.Text = "First interview"
                                               f.Button1.PerformClick()
                                           End Sub, Sub() Workspace.Raise(list, "ToolStripButton1_Click"))
        ' Closing the vacancy window is what stores the interview, so the close comes before the
        ' reads.
        Assert.True(Workspace.CloseActive())
        Dim interview = Workspace.Stored("Interviews", $"VacancyId = '{job}'").Single()
        Assert.Equal(candidate.Id, interview("CandidateId"))
        Assert.Equal("Harry Iron Foundry", interview("Interviewer"))
        Assert.Equal("First interview", interview("Notes"))
        ' The interview number is compared as text, so the check holds whatever numeric type the
        ' column uses.
        Assert.Equal("1", Workspace.Stored("CandidatesList2", $"JobNumber = '{job}'").Single()("InterviewNumber").ToString)
    End Sub

    <Fact>
    Public Sub TheClientAndTheCompanyListTheInterview()
        Dim candidate = Workspace.NewContact(2, "Ida", "Listed")
        Workspace.CloseActive()
        Dim job = Workspace.NewVacancy("Ash Mills", "Miller")
        Dim list = Workspace.Shortlist(Workspace.OpenVacancy("Ash Mills"), candidate.Id, "Ida Listed")
        Workspace.Filling(Of NewInterview)(Sub(f) f.Button1.PerformClick(), Sub() Workspace.Raise(list, "ToolStripButton1_Click"))
        Assert.True(Workspace.CloseActive())
        Dim interview = Workspace.Stored("Interviews", $"VacancyId = '{job}'").Single()
        ' This is a lambda, so it looks up the InterviewsTab in whichever window is active when it
        ' is called. It is called once for the client's window and once for the company's.
        Dim listed = Function() Workspace.Part(Of DataGridView)(Workspace.Active(Of Control)().Controls.Find("InterviewsTab", True).Single(), "DataGridView1").Rows.Count
        ' The client is opened by the ClientId stored on the interview row, with descriptor 1.
        RRdata.DisplayForms.ShowForm(GetType(Contact2), "Harry Ash Mills", interview("ClientId"), 1)
        Assert.Equal(1, listed())
        Assert.True(Workspace.CloseActive())
        ' The company is opened by the CompanyId stored on the vacancy row.
        RRdata.DisplayForms.ShowForm(GetType(Company2), "Ash Mills", Workspace.Stored("Vacancies", $"JobNumber = '{job}'").Single()("CompanyId"))
        Assert.Equal(1, listed())
        Assert.True(Workspace.CloseActive())
    End Sub

    ' A company whose client has the newsletter switched off opens with the newsletter-off marker.
    <Fact>
    Public Sub ACompanyWithAClientOffTheNewsletterShowsTheMarker()
        ' Rows are written straight to the server, so the company opens with a client whose
        ' Newsletter is false.
        RRdata.DataSave.SQLNonQuery("Insert Into Companies (CompanyId, CompanyName) Values ('NL-C1', 'Quiet Post Ltd')")
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, LastName, DisplayName, Company, CompanyId, Newsletter) Values ('NL-1', 1, 'Quiet', 'Quinn Quiet', 'Quiet Post Ltd', 'NL-C1', 'false')")
        RRdata.DisplayForms.ShowForm(GetType(Company2), "Quiet Post Ltd", "NL-C1")
        ' Available is used rather than Visible, because a ToolStripItem's Visible is False
        ' whenever its strip is not on screen, while Available reflects the item's own setting.
        Assert.True(Workspace.Active(Of Company2)().OutlookPanelEx1.Controls.OfType(Of BranchExplorer).Single().ToolStripButton6.Available)
        Assert.True(Workspace.CloseActive())
    End Sub

    ' Where the notes live in the Notes table (setting 271 on a site's own database), a company's
    ' About notes saved twice hold the second text in the one row kept under the company.
    <Fact>
    Public Sub ACompanysAboutNotesSavedTwiceKeepTheSecondText()
        ' The settings object is cast so that IsExpressDatabase can be switched on for this test.
        Dim settings = CType(RSObjectModel.Application.Settings, Settings)
        Dim notesTable = RRdata.dtSettings.NewRow
        notesTable("SettingsId") = "NT-S1"
        notesTable("Id") = 271
        RRdata.dtSettings.Rows.Add(notesTable)
        ' AcceptChanges marks the added setting as unchanged, so it is not treated as a pending
        ' insert.
        notesTable.AcceptChanges()
        settings.IsExpressDatabase = True
        ' The Finally block restores the express flag and removes the setting, so later tests in
        ' the shared collection see the settings as before.
        Try
            RRdata.DataSave.SQLNonQuery("Insert Into Companies (CompanyId, CompanyName) Values ('NT-C1', 'Noted Ltd')")
            RRdata.DisplayForms.ShowForm(GetType(Company2), "Noted Ltd", "NT-C1")
            Dim window = Workspace.Active(Of Company2)()
            Dim page = window.TabControl1.TabPages.Item("About")
            page.Selected = True
            Dim notes = Workspace.Part(Of RichTextBox)(page.Control, "RichTextBox1")
            Dim explorer = window.OutlookPanelEx1.Controls.OfType(Of BranchExplorer).Single()
            ' The notes are saved twice with different text through the explorer's save button.
            ' Any message shown is answered.
            For Each typed In {"Founded 1990", "Founded 1990, moved 2020"}
                notes.Text = typed
                Workspace.Answering(Sub() Workspace.Raise(explorer, "ToolStripButton1_Click"))
            Next
            ' The note's key is the company id with an X in front. Single shows the second save
            ' replaced the text in that one row instead of adding another row.
            Dim row = Workspace.Stored("Notes", "NotesId = 'XNT-C1'").Single()
            Assert.Equal("NT-C1", row("ContactId"))
            Assert.Contains("moved 2020", row("Text").ToString)
            Assert.True(Workspace.CloseActive())
        Finally
            settings.IsExpressDatabase = False
            RRdata.dtSettings.Rows.Remove(notesTable)
        End Try
    End Sub

    ' A company's Employees tab, a client with notes clicked and then one without: the notes box
    ' is empty for the second, not left with the first one's notes.
    <Fact>
    Public Sub AClientWithoutNotesClickedAfterOneWithNotesShowsNoNotes()
        RRdata.DataSave.SQLNonQuery("Insert Into Companies (CompanyId, CompanyName) Values ('EN-C1', 'Empty Notes Ltd')")
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, LastName, DisplayName, Company, CompanyId, Comments) Values ('EN-1', 1, 'Noted', 'Nina Noted', 'Empty Notes Ltd', 'EN-C1', 'Rings after six')")
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, LastName, DisplayName, Company, CompanyId) Values ('EN-2', 1, 'Blank', 'Bob Blank', 'Empty Notes Ltd', 'EN-C1')")
        RRdata.DisplayForms.ShowForm(GetType(Company2), "Empty Notes Ltd", "EN-C1")
        Dim window = Workspace.Active(Of Company2)()
        Dim page = window.TabControl1.TabPages.Item("Employees")
        page.Selected = True
        ' The notes box lives on a ContactNotes form nested inside the Employees page.
        Dim notes = Workspace.Part(Of RichTextBox)(Workspace.Part(Of Form)(page.Control, "ContactNotes"), "RichTextBox1")
        window.DataSource.ContactClicked("EN-1")
        Assert.Equal("Rings after six", notes.Text)
        ' The second client has no Comments value. The box must come back empty, not keep the
        ' first client's text.
        window.DataSource.ContactClicked("EN-2")
        Assert.Equal("", notes.Text)
        Assert.True(Workspace.CloseActive())
    End Sub

    ' A company's Employees tab, a client with notes opened, then an empty id (as a vacancy without
    ' a client sends) and another client: the first client's notes are kept.
    <Fact>
    Public Sub AClientsNotesAreKeptAfterAnEmptyIdIsOpened()
        RRdata.DataSave.SQLNonQuery("Insert Into Companies (CompanyId, CompanyName) Values ('KN-C1', 'Kept Notes Ltd')")
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, LastName, DisplayName, Company, CompanyId, Comments) Values ('KN-1', 1, 'Kept', 'Kit Kept', 'Kept Notes Ltd', 'KN-C1', 'Calls on Fridays'), ('KN-2', 1, 'Next', 'Nat Next', 'Kept Notes Ltd', 'KN-C1', '')")
        RRdata.DisplayForms.ShowForm(GetType(Company2), "Kept Notes Ltd", "KN-C1")
        Dim window = Workspace.Active(Of Company2)()
        Dim page = window.TabControl1.TabPages.Item("Employees")
        page.Selected = True
        Dim notes = Workspace.Part(Of ContactNotes)(page.Control, "ContactNotes")
        ' The empty id is opened between two real clients. The first client's Comments in the data
        ' table must still hold its text afterwards.
        For Each id In {"KN-1", "", "KN-2"}
            notes.OpenContact(id)
        Next
        Assert.Equal("Calls on Fridays", window.DataSource.ContactsTable.Rows.Find("KN-1")("Comments"))
        ' Any question on closing is answered No, so the test's data is not saved.
        Workspace.Answering(Sub() Workspace.CloseActive(), DialogResult.No)
    End Sub

    ' A company's Employees tab, a client id not in the data opened and notes typed: Save Notes
    ' on the notes menu does not fail.
    <Fact>
    Public Sub SaveNotesAfterAMissingClientIsClickedDoesNotFail()
        RRdata.DataSave.SQLNonQuery("Insert Into Companies (CompanyId, CompanyName) Values ('MN-C1', 'Missing Notes Ltd')")
        RRdata.DisplayForms.ShowForm(GetType(Company2), "Missing Notes Ltd", "MN-C1")
        Dim window = Workspace.Active(Of Company2)()
        Dim page = window.TabControl1.TabPages.Item("Employees")
        page.Selected = True
        Dim notes = Workspace.Part(Of ContactNotes)(page.Control, "ContactNotes")
        ' No client with this id was inserted, so the notes form has no row to write to.
        notes.OpenContact("MN-9")
        Workspace.Part(Of RichTextBox)(notes, "RichTextBox1").Text = "Rang back"
        ' The test passes if Save Notes throws nothing and the window then closes.
        Workspace.Raise(notes, "ToolStripMenuItem3_Click")
        Assert.True(Workspace.CloseActive())
    End Sub

    ' A new candidate where two note templates are set for candidates (setting 79), the company's
    ' and a user's: the notes start with the user's template.
    <Fact>
    Public Sub ANewCandidatesNotesStartWithTheUsersTemplateOfTwo()
        ' Both template files are stored under Templates\Documents, where the settings below refer
        ' to them by file name.
        RRdata.DataFiles.SaveStringToFile("Company template", "Templates\Documents\company-cand.txt")
        RRdata.DataFiles.SaveStringToFile("Sam's template", "Templates\Documents\sam-cand.txt")
        Dim templates As New List(Of DataRow)
        ' Each tuple holds the settings id, the user and the template file.
        For Each t In {("NT-79A", "Admin", "company-cand.txt"), ("NT-79B", "Sam", "sam-cand.txt")}
            Dim row = RRdata.dtSettings.NewRow
            row("SettingsId") = t.Item1
            row("Id") = 79
            row("IntValue1") = 2
            row("Username") = t.Item2
            row("StrValue2") = t.Item3
            RRdata.dtSettings.Rows.Add(row)
            ' AcceptChanges makes each row count as existing data, not as a pending insert.
            row.AcceptChanges()
            templates.Add(row)
        Next
        Try
            Dim window As Contact2 = Nothing
            ' The window is captured inside the lambda. An empty answer list shows that having two
            ' templates raised no message.
            Assert.Empty(Workspace.Answering(Sub() window = Workspace.NewContact(2, "Tina", "Template")))
            Assert.Equal("Sam's template", Workspace.Part(Of RichTextBox)(window.TabControl1.TabPages.Item("Notes").Control, "RichTextBox1").Text)
            Workspace.CloseActive()
        Finally
            ' The setting rows are removed even if an assert fails, so other tests do not pick up
            ' the templates.
            templates.ForEach(Sub(r) RRdata.dtSettings.Rows.Remove(r))
        End Try
    End Sub

    ' A company window closed: a later status change on its data no longer reaches the closed explorer.
    <Fact>
    Public Sub AClosedCompanysExplorerNoLongerTakesItsStatusChanges()
        RRdata.DataSave.SQLNonQuery("Insert Into Companies (CompanyId, CompanyName) Values ('SC-C1', 'Shut Case Ltd')")
        RRdata.DisplayForms.ShowForm(GetType(Company2), "Shut Case Ltd", "SC-C1")
        Dim data = Workspace.Active(Of Company2)().DataSource
        ' The company's data object is kept past the close, so that a status change can be sent to
        ' it after the window is gone.
        Assert.True(Workspace.CloseActive())
        ' The test passes only if this status change on the closed company's data throws nothing.
        data.CompanyStatusChanged("Ceased")
    End Sub

    ' Set Embargo Date on the company's tree with its date dialog cancelled embargoes and logs nothing.
    <Fact>
    Public Sub ACancelledEmbargoDateEmbargoesNothing()
        RRdata.DataSave.SQLNonQuery("Insert Into Companies (CompanyId, CompanyName) Values ('EM-C1', 'Embargo Eyes Ltd')")
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, LastName, DisplayName, Company, CompanyId) Values ('EM-1', 1, 'Eyes', 'Eve Eyes', 'Embargo Eyes Ltd', 'EM-C1')")
        RRdata.DisplayForms.ShowForm(GetType(Company2), "Embargo Eyes Ltd", "EM-C1")
        Dim window = Workspace.Active(Of Company2)()
        Dim explorer = window.OutlookPanelEx1.Controls.OfType(Of BranchExplorer).Single()
        ' The date dialog's Button1 is raised as its cancel, and no message may be shown.
        Assert.Empty(Workspace.Filling(Of DateSelector)(Sub(f) Workspace.Raise(f, "Button1_Click"), Sub() Workspace.Raise(explorer, "SetEmbargoDateToolStripMenuItem_Click")))
        ' True.Equals is False both for False and for DBNull, so the check holds whether Embargoed
        ' was never set or was left False, and it never converts a DBNull.
        Assert.False(True.Equals(window.DataSource.ContactsTable.Rows.Find("EM-1")("Embargoed")))
        ' No log item may exist for the company.
        Assert.Empty(Workspace.Stored("LogItems", "ItemId = 'EM-C1'"))
        Workspace.Answering(Sub() Workspace.CloseActive())
    End Sub

    ' In the company's location view, a client row deleted (as on the Data tab) leaves the others in the rebuilt tree.
    <Fact>
    Public Sub TheLocationTreeAfterAClientIsDeletedListsTheOthers()
        RRdata.DataSave.SQLNonQuery("Insert Into Companies (CompanyId, CompanyName) Values ('LV-C1', 'Leeds Looms')")
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, LastName, DisplayName, Company, CompanyId, Location) Values ('LV-1', 1, 'Kept', 'Kay Kept', 'Leeds Looms', 'LV-C1', 'Leeds'), ('LV-2', 1, 'Gone', 'Gil Gone', 'Leeds Looms', 'LV-C1', 'York')")
        RRdata.DisplayForms.ShowForm(GetType(Company2), "Leeds Looms", "LV-C1")
        Dim window = Workspace.Active(Of Company2)()
        Dim explorer = window.OutlookPanelEx1.Controls.OfType(Of BranchExplorer).Single()
        ' Delete on a loaded row marks it Deleted, and it stays in the table until changes are
        ' accepted. Reading its fields then throws, so the tree rebuild must step over it.
        window.DataSource.ContactsTable.Rows.Find("LV-2").Delete()
        Assert.Empty(Workspace.Answering(Sub() Workspace.Raise(explorer, "ShowCompanyLocationsToolStripMenuItem_Click")))
        ' The remaining client's node is looked up by its ContactId key.
        Assert.NotNull(explorer.TreeControl2.GetNodeFromKey("LV-1"))
        Workspace.Answering(Sub() Workspace.CloseActive(), DialogResult.No)
    End Sub

    ' A restricted client linked by CompanyId (clients by id off) is left out of the company's tree.
    <Fact>
    Public Sub ARestrictedClientLinkedByIdIsLeftOutOfTheTree()
        RRdata.DataSave.SQLNonQuery("Insert Into Companies (CompanyId, CompanyName) Values ('RS-C1', 'Rota Secure')")
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, LastName, DisplayName, Company, CompanyId, Restricted) Values ('RS-1', 1, 'Hid', 'Hal Hid', 'Rota Secure', 'RS-C1', 'True')")
        RRdata.DisplayForms.ShowForm(GetType(Company2), "Rota Secure", "RS-C1")
        ' The restricted client's node must not exist at all, not merely be hidden.
        Assert.Null(Workspace.Active(Of Company2)().OutlookPanelEx1.Controls.OfType(Of BranchExplorer).Single().TreeControl2.GetNodeFromKey("RS-1"))
        Assert.True(Workspace.CloseActive())
    End Sub

    ' With locations shown on a company that has one, a client linked only by the company's name
    ' (its CompanyId blank) is still listed.
    <Fact>
    Public Sub AClientLinkedByNameIsListedWithTheCompanysLocationShown()
        RRdata.DataSave.SQLNonQuery("Insert Into Companies (CompanyId, CompanyName, Location) Values ('SL-C1', 'Shire Looms', 'Leeds')")
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, LastName, DisplayName, Company, CompanyId) Values ('SL-1', 1, 'Named', 'Ned Named', 'Shire Looms', 'SL-C1')")
        RRdata.DisplayForms.ShowForm(GetType(Company2), "Shire Looms", "SL-C1")
        Dim window = Workspace.Active(Of Company2)()
        ' The controller is a non-public field, so it is reached by reflection to switch location
        ' view on.
        CType(GetType(Company2).GetField("Controller", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(window), CompanyController).ShowLocations = True
        ' The CompanyId is cleared in memory only, so the client is linked by company name alone.
        ' ReShow then rebuilds the tree from that data.
        window.DataSource.ContactsTable.Rows.Find("SL-1")("CompanyId") = DBNull.Value
        window.DataSource.ReShow()
        Assert.NotNull(window.OutlookPanelEx1.Controls.OfType(Of BranchExplorer).Single().TreeControl2.GetNodeFromKey("SL-1"))
        Workspace.Answering(Sub() Workspace.CloseActive(), DialogResult.No)
    End Sub

    ' A branch with an unsaved change merged into its parent company and kept (No to deleting it)
    ' keeps the change when the company is saved.
    <Fact>
    Public Sub ABranchMergedAndKeptKeepsItsUnsavedChange()
        RRdata.DataSave.SQLNonQuery("Insert Into Companies (CompanyId, CompanyName) Values ('MG-A', 'Main Mills'), ('MG-B', 'Branch Mills')")
        RRdata.DataSave.SQLNonQuery("Insert Into BranchCompanies (BranchId, CompanyId, BranchCompanyId, CompanyName) Values ('MG-1', 'MG-A', 'MG-B', 'Branch Mills')")
        RRdata.DisplayForms.ShowForm(GetType(Company2), "Main Mills", "MG-A")
        Dim window = Workspace.Active(Of Company2)()
        Dim explorer = window.OutlookPanelEx1.Controls.OfType(Of BranchExplorer).Single()
        ' The branch's node is selected so that the merge acts on that branch.
        explorer.TreeControl2.GetNodeFromKey("MG-B").Select()
        ' This change to the branch's phone number is unsaved; it must survive the merge and be
        ' written by the company's save.
        window.DataSource.CompaniesTable.Rows.Find("MG-B")("TelNo") = "0113 496 0000"
        ' Exactly one message must appear, and No keeps the incoming branch instead of deleting
        ' it.
        Assert.Equal({"Company merged successfully - Do you want to delete the incoming company ?"}, Workspace.Answering(Sub() Workspace.Raise(explorer, "MergeCompanyIntoParentCompanyToolStripMenuItem_Click"), DialogResult.No))
        ' The explorer's save button writes the company data, including the branch row.
        Workspace.Answering(Sub() Workspace.Raise(explorer, "ToolStripButton1_Click"))
        Assert.Equal("0113 496 0000", Workspace.Stored("Companies", "CompanyId = 'MG-B'").Single()("TelNo").ToString)
        Assert.True(Workspace.CloseActive())
    End Sub

    ' A vacancy opened without a client, its client then dropped on the client panel as the
    ' message asks: the change is logged.
    <Fact>
    Public Sub AClientDroppedOnAVacancyWithoutOneIsLogged()
        Dim job = Workspace.NewVacancy("Drop Docks", "Docker")
        ' The client id is read before the vacancy's ContactId is blanked on the server, so the
        ' vacancy then opens without a client.
        Dim client = Workspace.Stored("Vacancies", $"JobNumber = '{job}'").Single()("ContactId").ToString
        RRdata.DataSave.SQLNonQuery($"Update Vacancies Set ContactId = '' Where JobNumber = '{job}'")
        Assert.Contains("New Vacancy (or Client not found) - drag a Client into the Client panel above", Workspace.Answering(Sub() RRdata.DisplayForms.ShowForm(GetType(Vacancy3), "Drop Docks", job)))
        Dim panel = Workspace.Active(Of Vacancy3)().OutlookPanelEx1.Controls.OfType(Of V2Client).Single()
        ' The client's id goes into comma-separated drag data, as the client panel's drop handler
        ' receives it.
        Dim drop As New DataObject(DataFormats.CommaSeparatedValue, $"0,{client}")
        Workspace.Raise(panel, "Groupbox1_DragDrop", New DragEventArgs(drop, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
        ' Log items are keyed by the job number, and one of them must record the client change.
        Assert.Contains("Client changed to Harry Drop Docks", Workspace.Stored("LogItems", $"ItemId = '{job}'").Select(Function(r) r("Subject").ToString))
        Workspace.Answering(Sub() Workspace.CloseActive())
    End Sub

    <Fact>
    Public Sub APlacementIsRecordedAndTheVacancyClosed()
        Dim candidate = Workspace.NewContact(2, "Paul", "Placed")
        Workspace.CloseActive()
        Dim job = Workspace.NewVacancy("Pipe Layers", "Pipe Fitter")
        Dim list = Workspace.Shortlist(Workspace.OpenVacancy("Pipe Layers"), candidate.Id, "Paul Placed")
        Dim accepted = Workspace.Part(Of CheckBox)(list, "CheckBox8")
        ' As with any check box, the value is written through its binding and then the click
        ' handler is raised by hand.
        accepted.Checked = True
        accepted.DataBindings("Checked").WriteValue()
        Workspace.Raise(list, "CheckBox_Click", sender:=accepted)
        Workspace.Filling(Of Placed)(Sub(f)
                                         ' The salary is typed as text and is expected back as the
                                         ' decimal 42000.
                                         f.TextBox1.Text = "42000"
                                         f.Button1.PerformClick()
                                     End Sub, Sub() Workspace.Raise(list, "Button1_Click"))
        Assert.True(Workspace.CloseActive())
        Dim placement = Workspace.Stored("Placements", $"VacancyId = '{job}'").Single()
        Assert.Equal(candidate.Id, placement("ContactId"))
        Assert.Equal(42000D, CDec(placement("Salary")))
        Assert.Equal("Pipe Layers", placement("Company"))
        ' Placing the candidate moves the vacancy's status from 0 to 1.
        Assert.Equal(1, CInt(Workspace.Stored("Vacancies", $"JobNumber = '{job}'").Single()("Status")))
        Assert.True(CBool(Workspace.Stored("Candidates", $"ContactId = '{candidate.Id}'").Single()("Placed")))
        ' The vacancy's save keeps the salary the placement wrote behind its copy of the contact.
        Assert.Equal(42000D, CDec(Workspace.Stored("Contacts", $"ContactId = '{candidate.Id}'").Single()("CurrentSalary")))
    End Sub

    <Fact>
    Public Sub AClearanceAddedToACandidateIsSavedWithIt()
        Dim window = Workspace.NewContact(2, "Clare", "Cleared")
        ' The first action picks the clearance type and types the reference. The second opens the
        ' dialog from the personal panel's link.
        Workspace.Filling(Of Certifications1)(Sub(f)
                                                  f.ToolStripDropDownButton1.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Right to Work").PerformClick()
                                                  f.TextBox3.Text = "P1234567"
                                                  ' WriteValue pushes the typed reference into the
                                                  ' bound row before OK is pressed.
                                                  f.TextBox3.DataBindings("Text").WriteValue()
                                                  f.Button1.PerformClick()
                                              End Sub, Sub() Workspace.Raise(window.PersonalPanel, "LinkLabel15_LinkClicked", New LinkLabelLinkClickedEventArgs(Nothing)))
        Assert.True(Workspace.CloseActive())
        Dim clearance = Workspace.Stored("Certifications", $"ContactId = '{window.Id}'").Single()
        ' Only the reference was typed; the certificate id and issuer asserted here come with the
        ' Right to Work item picked.
        Assert.Equal("CE2", clearance("CertificateId"))
        Assert.Equal("Home Office", clearance("Issuer"))
        Assert.Equal("P1234567", clearance("IssuerReference"))
        ' Saving a clearance also sets the contact's HasCertifications flag.
        Assert.True(CBool(Workspace.Stored("Contacts", $"ContactId = '{window.Id}'").Single()("HasCertifications")))
    End Sub

    <Fact>
    Public Sub TheLetterLinkMergesTheTemplatePicked()
        ' The letter template holds the first and last name merge fields.
        RRdata.DataFiles.SaveFile("Templates\Letters\welcome.doc", Text.Encoding.UTF8.GetBytes("Dear «FirstName» «LastName»"))
        ' A new folder with a fresh GUID in its name is used for each run, so Single below can
        ' only find this run's output.
        Dim output = IO.Path.Combine(IO.Path.GetTempPath(), "letters-" & Guid.NewGuid.ToString("N"))
        Environment.SetEnvironmentVariable("WORD_OUTPUT", output)
        Dim window = Workspace.NewContact(2, "Lettie", "Letter")
        Assert.Empty(Workspace.Filling(Of Mailer)(Sub(m)
                                                      ' The template is picked by its file name, merged
                                                      ' with Button1, and then the mailer is closed inside
                                                      ' the same action.
                                                      m.ListBox1.SelectedItem = "welcome.doc"
                                                      m.Button1.PerformClick()
                                                      m.Close()
                                                  End Sub, Sub() Workspace.Raise(window.PersonalPanel, "LinkLabel5_LinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))))
        ' The output folder is searched with all subfolders, and exactly one text file must hold
        ' the merged names.
        Assert.Equal("Dear Lettie Letter", IO.File.ReadAllText(IO.Directory.GetFiles(output, "*.txt", IO.SearchOption.AllDirectories).Single()))
        Workspace.Answering(Sub() Workspace.CloseActive())
    End Sub
End Class
