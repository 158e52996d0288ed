' Drives the vacancy screens the way a user would, through the Workspace helper. Each test makes
' its contacts, vacancies and shortlists with the windows' own handlers, calling private handlers
' by name through reflection. It then checks a grid, a sheet written to disk, or the rows the data
' server now holds. Tests share the "Server" collection, so they run one at a time against one
' fixture and one main window. Most tests close every tab they open and assert that it closed, so
' the window a test opens next becomes the active document.
Imports System.IO
Imports System.Reflection

' The vacancy work jobs from the program's start: the long list, the shortlist's summaries and exports,
' the job spec and the user's own lists.
<Collection("Server")>
Public Class VacancyWorkTests
    ''' <summary>
    ''' The fixture shared by the "Server" collection; only its Folder is used here, as the root for
    ''' sheet folders, templates and the job-spec file.
    ''' </summary>
    Private ReadOnly server As ServerFixture

    Public Sub New(server As ServerFixture)
        Me.server = server
        ' Ready returns at once when Main is already set, so only the first instance logs in and
        ' builds the windows; later tests reuse the same main window, explorers and tab
        ' controller.
        Workspace.Ready()
    End Sub

    Private Shared Function Drop(payload As String) As DragEventArgs
        ' The args a drop handler gets: the payload as comma-separated-value data at position 0,0,
        ' with Copy as both the allowed and the chosen effect.
        Return New DragEventArgs(New DataObject(DataFormats.CommaSeparatedValue, payload), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
    End Function

    ' The one control of type T inside a window.
    Private Shared Function Shown(Of T As Control)(window As Control) As T
        ' Depth-first: the window's direct children of type T come first, else each child is
        ' searched in order and the first non-Nothing result wins; Nothing when no control of type
        ' T exists.
        Return If(window.Controls.OfType(Of T).FirstOrDefault(), window.Controls.Cast(Of Control).Select(Function(c) Shown(Of T)(c)).FirstOrDefault(Function(c) c IsNot Nothing))
    End Function

    ' A new candidate shortlisted on a new vacancy, whose window stays open on its Candidates tab.
    Private Shared Function Shortlisted(first As String, last As String, company As String, position As String) As (Job As String, Vacancy As Vacancy3, List As ListCandidates3)
        Dim candidate = Workspace.NewContact(2, first, last)
        ' The contact's tab is closed so that the vacancy window opened next becomes the active
        ' document.
        Workspace.CloseActive()
        ' NewVacancy saves and closes the company window and returns the JobNumber; OpenVacancy
        ' then finds the vacancy by company name, taking the first match, which is why each test
        ' here uses its own company name.
        Dim job = Workspace.NewVacancy(company, position)
        Dim vacancy = Workspace.OpenVacancy(company)
        ' The vacancy window is left open on the Candidates tab, so callers must close it
        ' themselves.
        Return (job, vacancy, Workspace.Shortlist(vacancy, candidate.Id, first & " " & last))
    End Function

    ' The lines of the sheet the Excel stand-in writes into a new EXCEL_OUTPUT folder while the action runs.
    Private Function Sheet(name As String, action As Action) As String()
        ' A fresh folder on each call, so a sheet left by an earlier test can never match.
        Dim folder = Path.Combine(server.Folder, "excel-" & Guid.NewGuid().ToString("N"))
        ' The variable is process-wide and is set before the action runs, so whatever the action
        ' writes lands in this folder; it stays set after the call.
        Environment.SetEnvironmentVariable("EXCEL_OUTPUT", folder)
        action()
        ' The folder is polled every 100 ms for up to 10 seconds.
        Dim deadline = Date.Now.AddSeconds(10)
        Do
            ' The folder may not exist yet; the pattern matches any file ending in the sheet name,
            ' e.g. Sheet("Sheet1") matches "*.Sheet1.csv", and only the first match is read.
            Dim found = If(Directory.Exists(folder), Directory.GetFiles(folder, "*." & name & ".csv"), {})
            If found.Length > 0 Then
                Threading.Thread.Sleep(1000) ' the stand-in writes again after a later change
                Return File.ReadAllLines(found(0))
            End If
            ' The name of the missing sheet is the exception's message.
            If Date.Now > deadline Then Throw New FileNotFoundException(name)
            Threading.Thread.Sleep(100)
        Loop
    End Function

    <Fact>
    Public Sub AVacancyDroppedOnACandidatesLongListShowsOnTheVacancysLongList()
        ' The vacancy is made first so that its JobNumber can go into the drop payload.
        Dim job = Workspace.NewVacancy("Long Haul", "Trucker")
        Dim candidate = Workspace.NewContact(2, "Lena", "Longlist")
        Dim page = candidate.TabControl1.TabPages.Item("LongList")
        ' The tab is selected before its Control is read, as a user would open it.
        page.Selected = True
        Dim mine = CType(page.Control, CandidateVacancies)
        ' The sender is the grid, not the window, as with a real drop on the grid.
        Workspace.Raise(mine, "DataGridView1_DragDrop", Drop($"1,{job}"), mine.DataGridView1)
        Assert.Equal(1, mine.DataGridView1.Rows.Count)
        ' Closing saves the candidate's link, so the vacancy window opened next reads it from
        ' storage.
        Assert.True(Workspace.CloseActive())

        page = Workspace.OpenVacancy("Long Haul").TabControl1.TabPages.Item("LongList")
        page.Selected = True
        ' The grid is bound to a view, so each row's DataBoundItem is a DataRowView read by column
        ' name.
        Dim row = CType(CType(page.Control, LongList).DataGridView1.Rows(0).DataBoundItem, DataRowView)
        Assert.Equal("Lena Longlist", row("DisplayName"))
        Assert.Equal("Added", row("Status"))
        Assert.True(Workspace.CloseActive())
    End Sub

    <Fact>
    Public Sub TheFullSummaryListsTheShortlistInASheet()
        Dim list = Shortlisted("Fay", "Summary", "Summit Survey", "Surveyor").List
        Dim lines = Sheet("Candidates Summary", Sub() Workspace.Raise(list, "ToolStripMenuItem4_Click"))
        ' Every line starts with a comma, so the first column is empty; the title joins company
        ' and position with two spaces on either side of the dash.
        Assert.StartsWith(",Summit Survey  -  Surveyor,", lines(1))
        Assert.StartsWith(",Candidate,Job Title,Employer", lines(3))
        Assert.StartsWith(",Fay Summary,", lines(5))
        ' After "None" come the first and last names and a trailing empty cell.
        Assert.EndsWith(",None,Fay,Summary,", lines(5))
        Assert.True(Workspace.CloseActive())
    End Sub

    <Fact>
    Public Sub AShortlistTemplateDroppedOnTheShortlistIsFilledIn()
        Dim list = Shortlisted("Tom", "Template", "Tile Trade", "Tiler").List
        Dim templates = Path.Combine(server.Folder, "files", "Templates", "Documents")
        Directory.CreateDirectory(templates)
        ' An empty file at the path the drop payload names, so the template resolves to an
        ' existing file.
        File.WriteAllText(Path.Combine(templates, "Shortlist27.xls"), "")
        ' the template dragged in from the Documents explorer
        Dim lines = Sheet("Sheet1", Sub() Workspace.Raise(list, "DataGridView1_DragDrop", Drop("23,Templates\Documents\Shortlist27.xls,Templates\Documents,Shortlist27.xls"), list.DataGridView1))
        ' The filled-in sheet puts "company - position" in the fifth column of its third line and
        ' the names on its sixth line.
        Assert.StartsWith(",,,,Tile Trade - Tiler,", lines(2))
        Assert.StartsWith(",Tom,Template,", lines(5))
        Assert.True(Workspace.CloseActive())
    End Sub

    <Fact>
    Public Sub AJobSpecOpenedFromAFileIsStoredEditedAndEmailed()
        Dim made = Shortlisted("Eve", "Emailed", "Spec Steel", "Welder")
        Dim job = made.Job
        Dim page = made.Vacancy.TabControl1.TabPages.Item("JobSpec")
        page.Selected = True
        Dim spec = CType(page.Control, JobSpec)
        ' The spec is written in the fixture's folder, and its full path is typed into the Open
        ' dialog.
        Dim file = Path.Combine(server.Folder, "welder.txt")
        IO.File.WriteAllText(file, "Welder wanted for steel frames")
        ' the Open dialog: the file's name typed, Open clicked
        Workspace.Filling(Of Form)(Sub(f)
                                       ' The exact type check skips ComboBox subclasses, so the
                                       ' single plain ComboBox with empty text is taken as the
                                       ' file-name box.
                                       f.Controls.OfType(Of ComboBox).Single(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Text = "").Text = file
                                       f.Controls.OfType(Of Button).Single(Function(b) b.Text = "Open").PerformClick()
                                   End Sub, Sub() Workspace.Raise(spec, "ToolStripButton1_Click"))
        ' The loaded text is compared trimmed.
        Assert.Equal("Welder wanted for steel frames", spec.RichTextBox1.Text.Trim())
        spec.RichTextBox1.AppendText(" in Leeds")
        spec.RichTextBox1.Modified = True ' as typing leaves it

        ' E-Mail > Job Spec on the shortlist, the current spec picked from its menu
        Dim list = made.List
        ' A shortlisted row must be selected before the spec is sent.
        list.DataGridView1.Rows(0).Selected = True
        ' The current spec's Ref comes from the open vacancy's in-memory attachments; the
        ' MenuItem's Tag carries it as the picked menu entry would.
        Dim ref = made.Vacancy.DataSource.AttachmentsTable.Select("AttachmentType = 12").Single()("Ref").ToString
        Workspace.Raise(list, "SendJobSpec", sender:=New MenuItem With {.Tag = ref})
        Dim mailer = Workspace.Active(Of Emailer2)()
        ' The subject has two spaces before "Our Ref", and the attachment is the .rtf copy, not
        ' the .txt that was opened.
        Assert.Equal($"Job Spec for position of Welder  Our Ref: {job}", mailer.ComboBox1.Text)
        Assert.Equal("welder.rtf", mailer.ListView1.Items.Cast(Of ListViewItem).Single().Text)
        ' Any prompt on closing the mailer is answered Yes.
        Workspace.Answering(Sub() Workspace.CloseActive())

        ' CloseActive closes only the front tab, so the vacancy's tab is brought to the front
        ' after the mailer is gone.
        Workspace.Activate(made.Vacancy)
        Assert.True(Workspace.CloseActive())
        ' Once the vacancy is closed, the current spec is stored under the vacancy's JobSpecs
        ' folder, and a second row keeps the original file name.
        Dim current = Workspace.Stored("Attachments", $"Id = '{job}' AND AttachmentType = 12").Single()
        Assert.Equal($"Vacancies\JobSpecs\{job}\welder.rtf", current("Ref"))
        Assert.Single(Workspace.Stored("Attachments", $"Id = '{job}' AND AttachmentType = 8 AND Filename = 'welder.txt'"))
        ' The stored file is loaded as RTF, so the comparison includes the edit typed before the
        ' close.
        Dim stored As New RichTextBox With {.Rtf = RRdata.DataFiles.GetFileAsString(current("Ref").ToString)}
        Assert.Equal("Welder wanted for steel frames in Leeds", stored.Text.Trim())
    End Sub

    ' A vacancy saved with its salary boxes emptied opens its Search with its items; one with a salary
    ' also lists the candidates' salary wanted up to its top salary. The Vacancy page shows its company in a box of full width.
    <Theory>
    <InlineData("Salary Less", "")>
    <InlineData("Salary Top", "30000")>
    Public Sub AVacancysSearchListsItsItems(company As String, salary As String)
        ' An empty string, unlike Nothing, is still typed into both salary boxes, emptying them.
        Workspace.NewVacancy(company, "Rigger", salary)
        Dim vacancy = Workspace.OpenVacancy(company)
        ' Calls the private ActionsMenu with 0; Assert.Empty requires that no message box is shown
        ' while Search opens.
        Assert.Empty(Workspace.Answering(Sub() GetType(Vacancy3).GetMethod("ActionsMenu", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(vacancy, {0})))
        Dim items = Workspace.Active(Of SearchGUI)().Controller.SearchItems.Cast(Of SearchItem2).Select(Function(i) i.SearchString).ToList()
        Assert.Contains("JobTitle StartsWith Rigger", items)
        ' With "" the item "SalaryWanted <= " must be absent; with "30000", "SalaryWanted <=
        ' 30000" must be present.
        Assert.Equal(salary <> "", items.Contains("SalaryWanted <= " & salary))
        Dim box = Workspace.Active(Of SearchGUI)().RibbonPageGroup28.Controls.OfType(Of ToolStrip)().Single().Items.OfType(Of ToolStripControlHost)().First().Control
        Assert.Equal((company, 200), (box.Text, box.Width))
        ' The Search tab's prompt is answered No, then the vacancy's tab is closed.
        Workspace.Answering(Sub() Workspace.CloseActive(), DialogResult.No)
        Assert.True(Workspace.CloseActive())
    End Sub

    <Fact>
    Public Sub MyListsShowTheUsersCandidatesAndVacancies()
        Workspace.NewContact(2, "Mia", "Mine")
        ' The candidate's tab is closed to save it before the lists are shown.
        Workspace.CloseActive()
        Workspace.NewVacancy("Mine Shafts", "Miner")
        RRdata.DisplayForms.ShowForm(GetType(Listing2), "My Candidates", 2)
        ' The list control sits somewhere inside the listing window, so Shown searches its
        ' children.
        Dim candidates = Shown(Of ListContacts)(Workspace.Active(Of Listing2)())
        Assert.Contains("Mia Mine", candidates.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("DisplayName").Value.ToString))
        Assert.True(Workspace.CloseActive())
        RRdata.DisplayForms.ShowForm(GetType(Listing2), "My Vacancies", 3)
        Dim vacancies = Shown(Of ListVacancies)(Workspace.Active(Of Listing2)())
        Assert.Contains("Mine Shafts", vacancies.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("Company").Value.ToString))
        Assert.True(Workspace.CloseActive())
    End Sub

    <Fact>
    Public Sub MyCandidatesLeavesOutRestrictedCandidatesForAUserWithoutRestrictedAccess()
        ' The row is inserted straight into Contacts, marked Restricted and owned by Admin, the
        ' logged-in user, so only the restriction can keep it off the list.
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, LastName, DisplayName, Username, Restricted) Values ('RK-1', 2, 'Kept', 'Rita Kept', 'Admin', 'True')")
        CType(RSObjectModel.Application.Settings, Settings).AllowRestrictedAccess = False
        RRdata.DisplayForms.ShowForm(GetType(Listing2), "My Candidates", 2)
        Dim candidates = Shown(Of ListContacts)(Workspace.Active(Of Listing2)())
        Assert.DoesNotContain("Rita Kept", candidates.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("DisplayName").Value.ToString))
        Assert.True(Workspace.CloseActive())
    End Sub

    ' My Candidates, a candidate stored as a Contacts row alone (as a parsed CV is) clicked and Active
    ' picked from its Status link's menu: the status change is dated.
    <Fact>
    Public Sub ACandidateSetActiveInMyCandidatesHasItsStatusChangeDated()
        ' A candidate stored only as a Contacts row, with Passive status.
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, LastName, DisplayName, Username, ContactStatus) Values ('ST-1', 2, 'Status', 'Stan Status', 'Admin', 'Passive')")
        RRdata.DisplayForms.ShowForm(GetType(Listing2), "My Candidates", 2)
        Dim candidates = Shown(Of ListContacts)(Workspace.Active(Of Listing2)())
        ' The selection is cleared first, so the click handler sees only Stan's row.
        candidates.DataGridView1.ClearSelection()
        candidates.DataGridView1.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells("DisplayName").Value.ToString = "Stan Status").Selected = True
        Workspace.Raise(candidates, "DataGridview1_Click")
        Dim personal = Shown(Of DalroNor)(Workspace.Active(Of Listing2)())
        ' An "Active" item is added to the Status menu and passed as the sender, as picking it
        ' would.
        Workspace.Raise(personal, "Users5_Click", sender:=personal.ContextMenu1.MenuItems.Add("Active"))
        ' The date is checked on the active document's in-memory ContactsTable by key; it must
        ' equal Date.Today, a date with no time part.
        Assert.Equal(Date.Today, CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent).ContactsTable.Rows.Find("ST-1")("DateStatusChanged"))
        ' Any prompt on closing is answered Yes; whether the tab closed is not checked.
        Workspace.Answering(Sub() Workspace.CloseActive())
    End Sub

    ' Switching My Vacancies to the closed ones and back saves nothing: the salary range that the
    ' list shows in its Segment column is not written to the stored vacancy.
    <Fact>
    Public Sub SwitchingMyVacanciesToClosedAndBackLeavesTheVacanciesAsStored()
        ' A salary of 30000 gives the vacancy a range for the list's Segment column.
        Dim job = Workspace.NewVacancy("Segment Sails", "Sailmaker", "30000")
        RRdata.DisplayForms.ShowForm(GetType(Listing2), "My Vacancies", 3)
        Dim vacancies = Shown(Of ListVacancies)(Workspace.Active(Of Listing2)())
        ' The closed view and back again; Answering's empty list means no prompt, and so no save
        ' question, appeared.
        Assert.Empty(Workspace.Answering(Sub()
                                             vacancies.ToolStripButton4.PerformClick()
                                             vacancies.ToolStripButton3.PerformClick()
                                         End Sub))
        ' The stored Segment stays empty.
        Assert.Equal("", Workspace.Stored("Vacancies", $"JobNumber = '{job}'").Single()("Segment").ToString)
        Assert.True(Workspace.CloseActive())
    End Sub

    ' The About page (setting 404, ShowWebNotesInTab) is saved as About.txt and read as about.txt.
    <Fact>
    Public Sub AVacancysWebNotesAboutPageShowsWhatWasSavedWhenReopened()
        Dim settings = CType(RSObjectModel.Application.Settings, Settings)
        ' Set before the vacancy opens so the Web Notes tab exists; Finally puts it back even if
        ' an assert fails, because the settings object is shared by all tests.
        settings.ShowWebNotesInTab = True
        Try
            Workspace.NewVacancy("Web Weavers", "Weaver")
            Dim page = Workspace.OpenVacancy("Web Weavers").TabControl1.TabPages.Item("Web Notes")
            page.Selected = True
            ' Part finds RichTextBox1 anywhere inside the page by name and requires exactly one.
            Dim notes = Workspace.Part(Of RichTextBox)(page.Control, "RichTextBox1")
            notes.Text = "Weavers of fine webs"
            notes.Modified = True ' as typing leaves it
            Assert.True(Workspace.CloseActive())
            ' The reopened window reads the notes back from storage, not from the closed window.
            page = Workspace.OpenVacancy("Web Weavers").TabControl1.TabPages.Item("Web Notes")
            page.Selected = True
            Assert.Equal("Weavers of fine webs", Workspace.Part(Of RichTextBox)(page.Control, "RichTextBox1").Text)
            Assert.True(Workspace.CloseActive())
        Finally
            settings.ShowWebNotesInTab = False
        End Try
    End Sub
End Class
