' Drives joined-up screens end to end: each test opens a screen the way a user would (a side menu
' entry's Tag action, a selected tab, or a handler raised by name through Workspace.Raise). It
' then feeds the screen a drag payload, typed text or a filled dialog, and checks the grid it
' shows or the row Workspace.Stored reads back. Each test closes what it opened, asserting
' CloseActive returns True.
Imports System.Reflection

' The screens the program now opens: Applicants from the candidates page, the Kanban from a
' vacancy's long list, a candidate's Employments and References tabs, the diary's new-task box and
' My Contacts from the clients page.
<Collection("Server")>
Public Class ScreensJoinedTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so Workspace.Ready runs before every test; the
    ''' ServerFixture argument ties the class to the collection's shared fixture.
    ''' </summary>
    Public Sub New(server As ServerFixture)
        Workspace.Ready()
    End Sub

    ''' <summary>
    ''' Wraps payload as comma-separated-values data with Copy as both the allowed and the current
    ''' effect; these tests send a first field of 0 for a contact or 1 for a vacancy, followed by
    ''' the record's id.
    ''' </summary>
    Private Shared Function Drop(payload As String) As DragEventArgs
        Return New DragEventArgs(New DataObject(DataFormats.CommaSeparatedValue, payload), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
    End Function

    <Fact>
    Public Sub ACandidateDraggedOntoApplicantsShowsItsBoard()
        Dim candidate = Workspace.NewContact(2, "Abe", "Applicant")
        Workspace.CloseActive()
        ' AppTracker1's Load shows the candidates explorer through Form1's default instance (the main
        ' window when the program runs), which gets here the side menu Form1.SetupPanel makes
        Dim main = AlveRa.My.MyProject.Forms.Form1
        ' Form1's default instance gets a fresh tab layout, a Contacts page on a new leaf and the
        ' workspace's contacts list before the Applicants entry runs; reflection sets leaf1 and
        ' contactsList because those fields are private.
        main.TabbedGroups1.RootSequence.Clear()
        GetType(Form1).GetField("leaf1", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(main, main.TabbedGroups1.RootSequence.Item(0))
        main.leaf2 = main.TabbedGroups1.RootSequence.AddNewSequence.AddNewLeaf
        main.leaf2.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Contacts"))
        GetType(Form1).GetField("contactsList", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(main, Workspace.Contacts)
        ' Disposing the menu once the entry has run still leaves the tracker window it opened
        ' active, as the next step relies on.
        Using menu As New CandidatesMenu ' the side menu's candidates page
            menu.Show()
            Dim entry = menu.TreeView1.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "Applicants")
            CType(entry.Tag, Action)() ' what a click on the entry runs (ClientsMenu.TreeView1_NodeMouseClick)
        End Using
        Dim tracker = Workspace.Active(Of AppTracker1)()
        ' The payload 0,id,Abe Applicant,2 is a contact drop, raised with the grid as sender as a
        ' real drop on it would be.
        Workspace.Raise(tracker, "GridControl1_DragDrop", Drop($"0,{candidate.Id},Abe Applicant,2"), tracker.GridControl1)
        ' One dropped candidate gives exactly one tile, whose header is the stage Entered.
        Dim tile = CType(tracker.GridControl1.DataSource, List(Of Applicant)).Single()
        Assert.Equal(("Abe Applicant", "Entered"), (tile.ApplicantName, tile.Header))
        Assert.True(Workspace.CloseActive())
    End Sub

    <Fact>
    Public Sub TheKanbanOpenedFromAVacancysLongListShowsItsCandidates()
        Dim job = Workspace.NewVacancy("Kanban Kitchens", "Chef")
        Dim candidate = Workspace.NewContact(2, "Kay", "Kanban")
        Dim page = candidate.TabControl1.TabPages.Item("LongList")
        page.Selected = True
        Dim mine = CType(page.Control, CandidateVacancies)
        ' Dropping 1,job on the candidate's LongList tab joins the candidate and the vacancy,
        ' which the vacancy's own LongList must then show.
        Workspace.Raise(mine, "DataGridView1_DragDrop", Drop($"1,{job}"), mine.DataGridView1)
        Assert.True(Workspace.CloseActive())
        page = Workspace.OpenVacancy("Kanban Kitchens").TabControl1.TabPages.Item("LongList")
        page.Selected = True
        ' Button1 on the vacancy's LongList opens the LonglistKanban window, whose board caption
        ' joins company and job title with a dash.
        CType(page.Control, LongList).Button1.PerformClick()
        Dim board = Workspace.Active(Of LonglistKanban)().Kanban2
        Assert.Equal("Kanban Kitchens - Chef", board.TileView1.ViewCaption)
        ' Only the one candidate joined above may appear in the board's Name column.
        Assert.Equal({"Kay Kanban"}, CType(board.GridControl1.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) r("Name").ToString))
        Assert.True(Workspace.CloseActive())
    End Sub

    <Fact>
    Public Sub AnEmploymentAndAReferenceAddedToACandidateAreSeenAgain()
        Dim candidate = Workspace.NewContact(2, "Emma", "Employed")
        Dim page = candidate.TabControl1.TabPages.Item("Employments")
        page.Selected = True
        Dim jobs = CType(page.Control, Employments)
        ' Filling is given the dialog's fill steps first and then the action that opens it, here
        ' the Employments toolbar button.
        Workspace.Filling(Of EmploymentDetails)(Sub(f)
                                                    f.TextBox1.Text = "Acme Mills"
                                                    f.TextBox2.Text = "Weaver"
                                                    f.TextBox1.DataBindings("Text").WriteValue() ' as leaving the boxes does
                                                    f.TextBox2.DataBindings("Text").WriteValue()
                                                    f.Button1.PerformClick()
                                                End Sub, Sub() Workspace.Raise(jobs, "ToolStripButton1_Click"))
        page = candidate.TabControl1.TabPages.Item("References")
        page.Selected = True
        Dim refs = CType(page.Control, References)
        refs.DataGridView1.ClearSelection()
        ' Row 0's year cell holds 2018 (the next test asserts it), so this cell gives the start
        ' date 1 March 2018 checked after reopening.
        refs.DataGridView1.Rows(0).Cells(3).Selected = True ' March of the first year
        Workspace.Filling(Of RefDetails)(Sub(f)
                                             f.TextBox1.Text = "Mill manager"
                                             f.Button1.PerformClick()
                                         End Sub, Sub() Workspace.Raise(refs, "Button2_Click"))
        Assert.True(Workspace.CloseActive())

        ' Reopening the candidate from its id makes the checks below read what was saved, not what
        ' the closed window held.
        RRdata.DisplayForms.ShowForm(GetType(Contact2), "Emma Employed", candidate.Id, 2)
        Dim again = Workspace.Active(Of Contact2)()
        page = again.TabControl1.TabPages.Item("Employments")
        page.Selected = True
        Dim row = CType(CType(page.Control, Employments).DataGridView1.Rows.Cast(Of DataGridViewRow).Single().DataBoundItem, DataRowView)
        Assert.Equal(("Acme Mills", "Weaver"), (row("Company").ToString, row("JobTitle").ToString))
        page = again.TabControl1.TabPages.Item("References")
        page.Selected = True
        ' Saved periods are read from DataGridView2 as RefItems, apart from the month grid
        ' DataGridView1 that was marked.
        Dim period = CType(CType(page.Control, References).DataGridView2.Rows.Cast(Of DataGridViewRow).Single().DataBoundItem, RefItems)
        Assert.Equal(("Mill manager", #3/1/2018#), (period.Notes, period.StartDate))
        Assert.True(Workspace.CloseActive())
    End Sub

    ' Cancel in the obtained dialog puts back the marks the months had; Clear leaves the year alone.
    <Fact>
    Public Sub AReferenceCancelKeepsTheEarlierMarkAndAClearKeepsTheYear()
        Dim candidate = Workspace.NewContact(2, "Rita", "Referee")
        Dim page = candidate.TabControl1.TabPages.Item("References")
        page.Selected = True
        Dim refs = CType(page.Control, References)
        Dim march = refs.DataGridView1.Rows(0).Cells(3)
        refs.DataGridView1.ClearSelection()
        march.Selected = True
        ' The chasing mark is the 3 asserted after the cancelled dialog.
        Workspace.Raise(refs, "Button3_Click") ' chasing
        march.Selected = True
        ' Setting DialogResult to Cancel ends the obtained dialog without its values, so the
        ' earlier mark must remain.
        Workspace.Filling(Of RefDetails)(Sub(f) f.DialogResult = DialogResult.Cancel, Sub() Workspace.Raise(refs, "Button2_Click"))
        Assert.Equal(3, CInt(march.Value))
        ' With the year cell and March both selected, Clear sets March to -1 but keeps 2018 in the
        ' year cell.
        refs.DataGridView1.Rows(0).Cells(0).Selected = True
        march.Selected = True
        Workspace.Raise(refs, "Button5_Click") ' clear
        Assert.Equal((2018, -1), (CInt(refs.DataGridView1.Rows(0).Cells(0).Value), CInt(march.Value)))
        Assert.True(Workspace.CloseActive())
    End Sub

    <Fact>
    Public Sub ATaskTypedIntoTheTaskListIsSavedAndTickedDone()
        Dim diary = CType(RRdata.DisplayForms.ShowForm(GetType(IDEDiary), "Diary"), IDEDiary)
        Dim tasks = diary.taskForm1
        tasks.TextBox1.Text = "Ring the bank"
        ' Enter in the task box adds the task; Workspace.Enter supplies the key event.
        Workspace.Raise(tasks, "TextBox1_KeyDown", Workspace.Enter())
        Assert.Equal({"Ring the bank"}, tasks.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("Column3").Value.ToString))
        Dim saved = Workspace.Stored("DiaryTable", "Subject = 'Ring the bank'").Single()
        ' The stored task is type 2, under user Admin and dated today.
        Assert.Equal(("2", "Admin", Date.Today), (saved("Type").ToString, saved("Username").ToString, CDate(saved("ItemDate"))))
        ' A content click on column 0 of row 0 ticks the new task, and the store is read again to
        ' see TaskCompleted saved.
        Workspace.Raise(tasks, "DataGridView1_CellContentClick", New DataGridViewCellEventArgs(0, 0))
        Assert.True(CBool(Workspace.Stored("DiaryTable", "Subject = 'Ring the bank'").Single()("TaskCompleted")))
        Assert.True(Workspace.CloseActive())
    End Sub

    ' Clients > My Contacts: the user's basic contacts (all users' after All Contacts); a click shows
    ' one in Personal and Logs, a double-click opens its window, To Candidate takes it off the list.
    <Fact>
    Public Sub MyContactsFromTheClientsPageListsTheUsersBasicContactsAndMovesOneToCandidates()
        ' Two basic contacts (Descriptor 0): one owned by Admin, listed at first, and one by Bob,
        ' listed only after All Contacts.
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, DisplayName, FirstName, LastName, Username) Values " &
                                    "('MC1', 0, 'Mo Mine', 'Mo', 'Mine', 'Admin'), ('MC2', 0, 'Oz Other', 'Oz', 'Other', 'Bob')")
        RRdata.DataSave.SQLNonQuery("Insert Into LogItems (LogItemId, ItemId, LogDate, Subject, Type) Values ('MCL1', 'MC1', '2024-01-02', 'Met Mo', 0)")
        Using menu As New ClientsMenu
            menu.Show()
            CType(menu.TreeView1.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "My Contacts").Tag, Action)()
        End Using
        Dim mine = Workspace.Active(Of MyContacts)()
        Dim grid = CType(GetType(MyContacts).GetProperty("DataGridView1", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(mine), DataGridView)
        ' listed reads the grid afresh on each call, so each assertion sees the list as the last
        ' click left it.
        Dim listed = Function() grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("ContactId").Value.ToString).ToArray
        Assert.Equal({"MC1"}, listed())
        Workspace.Raise(mine, "AccordionControlElement6_Click")
        Assert.Equal({"MC1", "MC2"}, listed())
        grid.Rows(0).Selected = True
        Workspace.Raise(mine, "DataGridView1_Click")
        Assert.Equal("Mo Mine", Workspace.Part(Of TextBox)(mine, "TextBox1").Text)
        Dim logs = Workspace.Part(Of LogPanel)(mine, "LogPanel").DataGridView1
        Assert.Equal({"Met Mo"}, logs.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, DataRowView)("Subject").ToString))
        Workspace.Raise(mine, "DataGridView1_DoubleClick")
        Assert.Equal("MC1", CStr(RSObjectModel.Application.ActiveDocument.Id))
        Assert.True(Workspace.CloseActive())
        ' Closing the contact's window means MyContacts must be made active again before its To
        ' Candidate element is raised.
        Workspace.Activate(mine)
        Workspace.Raise(mine, "AccordionControlElement10_Click")
        Assert.Equal({"MC2"}, listed())
        ' To Candidate stores Descriptor 2, the value NewContact is given for candidates in these
        ' tests, and logs the change.
        Assert.Equal("2", Workspace.Stored("Contacts", "ContactId = 'MC1'").Single()("Descriptor").ToString)
        Assert.Single(Workspace.Stored("LogItems", "ItemId = 'MC1' And Subject = 'Changed from Contact to Candidate'"))
        Assert.True(Workspace.CloseActive())
    End Sub
End Class
