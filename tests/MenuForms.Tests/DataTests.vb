' Tests of the data screens that each act through a form or a static helper and then read the
' server back with RRdata.DataServer.SQLQuery, or read the template folder, to check what was
' kept. They share global state: RRdata.sLogInName, RRdata.userId and
' RSObjectModel.Application.LoginName are process-wide, so the tests that change them set them
' back, the Key Clients theory inside a Finally. Dialogs.Answering returns the texts of the
' messages shown during its action, so an empty result means nothing was reported.
' Dialogs.Handling instead passes each dialog to a handler that fills it in and answers it. Rows
' inserted with fixed ids stay on the shared server unless a test deletes them.
Imports System.IO

' The jobs that bring in or keep data: an Excel import, a standard SMS text, a reminder, a named list,
' a company list whose rows show their companies' logs.
<Collection("Server")>
Public Class DataTests
    ''' <summary>
    ''' The collection's shared fixture; its Folder is where the SMS template file is looked for.
    ''' </summary>
    Private ReadOnly server As ServerFixture

    ''' <summary>
    ''' xUnit passes in the one ServerFixture instance of the "Server" collection, so every test
    ''' class in it sees the same server and folder.
    ''' </summary>
    Public Sub New(server As ServerFixture)
        Me.server = server
    End Sub

    ' The sheet holds two new people, a blank row and a third person with the first one's address.
    <Fact>
    Public Sub AnExcelSheetIsImportedAsCandidates()
        ' Using disposes the import form before the database is queried.
        Using form = Shown(New ImportExcel)
            ' The workbook is read from the test run's base directory, so candidates.xlsx has to
            ' be copied next to the test assembly.
            form.OpenSheet(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "candidates.xlsx"))
            ' Answering yields the messages as separate strings, and Contains needs one of them to
            ' equal this text exactly, not merely to hold it.
            Assert.Contains("2 imported, 2 skipped", Dialogs.Answering(Sub() form.ToolStripButton2.PerformClick()))
        End Using
        ' The inner join keeps only contacts that also got a Candidates row, and the example.com
        ' filter keeps other tests' contacts out. Ordering by LastName puts O'Neill before Walker,
        ' and the apostrophe must survive into the stored name.
        Dim imported As DataTable = RRdata.DataServer.SQLQuery("Select c.DisplayName, c.Type, c.City, k.Placed From Contacts c Join Candidates k On k.ContactId = c.ContactId Where c.Email Like '%@example.com' Order By c.LastName")
        ' Each row is flattened as DisplayName|Type|City|Placed, so a newly imported candidate
        ' must have Type "Candidate" and Placed False.
        Assert.Equal({"Bob O'Neill|Candidate|York|False", "Alice Walker|Candidate|Leeds|False"},
                     imported.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)))
    End Sub

    <Fact>
    Public Sub SheetHeadingsMatchFieldsIgnoringCaseSpacesAndPunctuation()
        ' Headings are given in sheet order. Both "E-mail Address" and "Email" fit the Email
        ' field, and the expected map keeps the first one. "Town" is taken for City, and "Shoe
        ' Size", which fits no field, is left out.
        Dim map = ImportExcel.MapColumns({"E-mail Address", "SURNAME", "first name", "Town", "Email", "Shoe Size"})
        ' The map runs from field name to the heading it was matched to, not the other way round.
        Assert.Equal(New Dictionary(Of String, String) From {{"Email", "E-mail Address"}, {"LastName", "SURNAME"}, {"FirstName", "first name"}, {"City", "Town"}}, map)
    End Sub

    <Fact>
    Public Sub AStandardSMSTextIsSavedAndOfferedWhenTexting()
        ' TextBox1 takes the template's name and TextBox2 its body.
        Using form = Shown(New SMSTexts)
            form.TextBox1.Text = "Interview"
            form.TextBox2.Text = "Hi [FirstName], see you at 10"
            ' A successful save shows no message.
            Assert.Empty(Dialogs.Answering(Sub() form.Button1.PerformClick()))
        End Using
        Assert.Equal("Hi [FirstName], see you at 10", File.ReadAllText(Path.Combine(server.Folder, "files", "Templates", "SMS", "Interview.txt")))
        ' The texting form is opened with an empty argument, and its ComboBox1 must offer the
        ' saved name, without the .txt ending.
        Using form = Shown(New QuickText(""))
            Assert.Contains("Interview", form.ComboBox1.Items.Cast(Of String))
        End Using
    End Sub

    ''' <summary>
    ''' The name becomes a file name, so a space and a digit are accepted, while a name of only a
    ''' space and names holding /, \ or : are refused.
    ''' </summary>
    <Theory>
    <InlineData("Interview 2", True)>
    <InlineData(" ", False)>
    <InlineData("a/b", False)>
    <InlineData("a\b", False)>
    <InlineData("a:b", False)>
    Public Sub ATextsNameIsAFileName(name As String, valid As Boolean)
        Assert.Equal(valid, SMSTexts.ValidName(name))
    End Sub

    <Fact>
    Public Sub RecipientsAreNumbersWithNamesAndTheTextTakesEachFirstName()
        ' Commas split recipients and "|" splits one recipient's fields, with spaces trimmed. The
        ' empty entry between ", ," is dropped. The first recipient keeps three fields (number,
        ' name, first name) and the second has only its number.
        Dim recipients = QuickText.ParseRecipients(" 0770 | Alice Walker | Alice , ,0771")
        Assert.Equal({"0770,Alice Walker,Alice", "0771"}, recipients.Select(Function(r) String.Join(",", r)))
        ' The placeholder is matched without regard to case, and every occurrence is replaced.
        Assert.Equal("Hi Alice, hi Alice", QuickText.Personalise("Hi [FIRSTNAME], hi [firstname]", "Alice"))
        ' A missing first name empties the placeholder rather than leaving it or failing.
        Assert.Equal("Hi ", QuickText.Personalise("Hi [FirstName]", Nothing))
    End Sub

    <Fact>
    Public Sub ADueReminderIsShownAndCleared()
        NewDiary()
        ' The note's Username must equal the logged-in name for it to count as this user's
        ' reminder.
        RRdata.sLogInName = "Admin"
        Dim note As DataRow = RRdata.DiaryData.GetNewEntry
        note("Type") = 0
        note("Username") = "Admin"
        note("ItemDate") = Date.Now
        note("Time") = "09:30"
        note("Subject") = "Call Dan"
        note("Text") = "About the finance vacancy"
        ' A reminder time one minute past makes it due when the reminders are next checked.
        note("Reminder") = Date.Now.AddMinutes(-1)
        ' The row exists only in the in-memory DiaryTable until the Save further down.
        RRdata.DiaryData.DiaryTable.Rows.Add(note)
        Using main As New Form1
            ' OnDiaryUpdate is a non-public instance method of Form1, so reflection calls it. It
            ' fills ToolStripDropDownButton3 with the due reminders, each item's text starting
            ' with the subject.
            GetType(Form1).GetMethod("OnDiaryUpdate", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, Nothing)
            Dim item As ToolStripItem = main.ToolStripDropDownButton3.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text.StartsWith("Call Dan"))
            Dim shown As String = ""
            ' The Reminder window is read and closed from a Timer tick. A Windows Forms timer
            ' ticks on the UI thread's message loop, which keeps running while the click is inside
            ' its handler, and closing the window lets PerformClick return.
            Dim timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       ' ToList takes a copy first, because closing a form removes
                                       ' it from Application.OpenForms while the loop runs.
                                       For Each r In Application.OpenForms.OfType(Of Reminder).ToList
                                           shown = r.Label2.Text & ": " & r.TextBox1.Text
                                           r.Close()
                                       Next
                                   End Sub
            timer.Start()
            item.PerformClick()
            ' Disposing stops the timer, so it cannot tick into later tests.
            timer.Dispose()
            ' Label2 carries the subject and TextBox1 the note's text, joined here as "subject:
            ' text".
            Assert.Equal("Call Dan: About the finance vacancy", shown)
            ' Opening a reminder takes its item out of the drop-down.
            Assert.DoesNotContain(item, main.ToolStripDropDownButton3.DropDownItems.Cast(Of ToolStripItem))
        End Using
        ' The cleared reminder reaches the server only through Save. GetItem is keyed by note(0),
        ' the row's first column.
        RRdata.DiaryData.Save()
        Assert.Equal("", RRdata.DataServer.GetItem("DiaryTable", note(0), "Reminder"))
        ' The entry goes again, so the diary tests' week finds no other entry on today.
        note.Delete()
        RRdata.DiaryData.Save()
    End Sub

    ' A login name with a quote in it still finds its due reminders.
    <Fact>
    Public Sub ADueReminderIsShownForALoginNameWithAQuote()
        NewDiary()
        RRdata.sLogInName = "Dan O'Neil"
        Dim note As DataRow = RRdata.DiaryData.GetNewEntry
        note("Type") = 0
        note("Username") = "Dan O'Neil"
        note("ItemDate") = Date.Now
        note("Time") = "10:15"
        note("Subject") = "Call Eve"
        note("Reminder") = Date.Now.AddMinutes(-1)
        RRdata.DiaryData.DiaryTable.Rows.Add(note)
        Using main As New Form1
            ' The name with a quote goes through the reminder lookup without any error message
            ' being shown.
            Assert.Empty(Dialogs.Answering(Sub() GetType(Form1).GetMethod("OnDiaryUpdate", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, Nothing)))
            Assert.Contains(main.ToolStripDropDownButton3.DropDownItems.Cast(Of ToolStripItem), Function(i) i.Text.StartsWith("Call Eve"))
            main.ToolStripDropDownButton3.HideDropDown()
        End Using
        ' The row was added but never saved, so Delete simply detaches it and no Save is needed.
        note.Delete()
        ' The login name is put back for the tests that follow.
        RRdata.sLogInName = "Admin"
    End Sub

    <Fact>
    Public Sub ANamedListIsMadeAndTakesContacts()
        RSObjectModel.Application.LoginName = "Admin"
        ' The contact is written straight to the server so it can be added to the list by id.
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, DisplayName, LastName) Values ('L1', 2, 'Lee Ray', 'Ray')")
        InDocumentArea(Sub()
                           Dim form = CType(RRdata.DisplayForms.ShowForm(GetType(ListsForm), "Lists"), ListsForm)
                           ' Typing answers the name prompt that ToolStripButton2 opens with the
                           ' given text.
                           Typing("Leeds accountants", Sub() form.ToolStripButton2.PerformClick())
                           Dim list As DataRow = RRdata.DataServer.SQLQuery("Select ListId, AccessModifier, Username From Collections Where ListName = 'Leeds accountants'").Rows(0)
                           ' A new list starts out Private and belongs to the logged-in user.
                           Assert.Equal({"Private", "Admin"}, {list("AccessModifier"), list("Username")})
                           ' The model is pointed at the new list by the name and the ListId read
                           ' back from Collections.
                           Dim model As New ListsModel With {.CurrentListName = "Leeds accountants", .CurrentListId = list("ListId").ToString}
                           model.GetListContacts(model.CurrentListId, False)
                           model.AddContactToList("L1", model.CurrentListName, model.CurrentListId)
                           ' Reloading after the add must show no message, and ListTable then
                           ' holds the list's contacts.
                           Assert.Empty(Dialogs.Answering(Sub() model.GetListContacts(model.CurrentListId, False)))
                           Assert.Equal({"Lee Ray"}, model.ListTable.Rows.Cast(Of DataRow).Select(Function(r) r("DisplayName").ToString))
                           Dim again = Dialogs.Answering(Sub()
                                                             Typing("Leeds accountants", Sub() form.ToolStripButton2.PerformClick())
                                                         End Sub)
                           ' The messages are joined so that a substring check can find "already
                           ' exists" in any of them.
                           Assert.Contains("already exists", String.Join("", again))
                       End Sub)
    End Sub

    ' Two users may each keep a named list of the same name; opening one lists only its own contacts.
    <Fact>
    Public Sub ANamedListSharingAnotherUsersNameShowsOnlyItsOwnContacts()
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, DisplayName, LastName) Values ('HB1', 2, 'Hal Best', 'Best')")
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, DisplayName, LastName) Values ('HB2', 2, 'Hope Bell', 'Bell')")
        InDocumentArea(Sub()
                           RSObjectModel.Application.LoginName = "Sue"
                           Dim model As New ListsModel
                           ' Sue's list is made first. CreateList returns the new list's id, which
                           ' goes straight to AddContactToList.
                           model.AddContactToList("HB2", "Hull buyers", model.CreateList("Hull buyers", "Private", "", 2))
                           RSObjectModel.Application.LoginName = "Admin"
                           ' A fresh model for Admin, so nothing loaded for Sue carries over.
                           model = New ListsModel
                           ' CreateList accepts a name that another user's list already has.
                           Dim listId = model.CreateList("Hull buyers", "Private", "", 2)
                           model.AddContactToList("HB1", "Hull buyers", listId)
                           Assert.Empty(Dialogs.Answering(Sub() model.GetListContacts(listId, False)))
                           ' Both lists are called "Hull buyers", yet only Admin's contact may be
                           ' listed.
                           Assert.Equal({"Hal Best"}, model.ListTable.Rows.Cast(Of DataRow).Select(Function(r) r("DisplayName").ToString))
                       End Sub)
    End Sub

    ' Named Lists' Transfer List to other Consultant on a company list gives it to the user chosen.
    <Fact>
    Public Sub ACompanyListIsTransferredToTheUserChosen()
        RSObjectModel.Application.LoginName = "Admin"
        RRdata.userId = "U1"
        ' The list's own row has ListItemId equal to ListId and belongs to Sue. Only this row's
        ' Username should change.
        RRdata.DataSave.SQLNonQuery("Insert Into Collections (ListItemId, ListId, ListName, ItemType, Username, AccessModifier) Values ('TL', 'TL', 'Builders', 4, 'Sue', 'Public')")
        ' The lists' tree has groups at its top level and lists beneath them, each list node's Tag
        ' holding its id, so SelectMany over the children finds it.
        Using lists = Shown(New ListSelection(4))
            lists.TreeView1.SelectedNode = lists.TreeView1.Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).Single(Function(n) CStr(n.Tag) = "TL")
            ' Handling sees every dialog shown during the click. TryCast skips all but the users
            ' picker, where Admin is chosen and Button1 confirms.
            Dialogs.Handling(Sub(box)
                                 Dim users = TryCast(box, UsersExplorer)
                                 If users Is Nothing Then Return
                                 users.ListBox1.SelectedIndex = users.ListBox1.FindStringExact("Admin")
                                 users.Button1.PerformClick()
                             End Sub, Sub() lists.TransferListToOtherConsultantToolStripMenuItem.PerformClick())
        End Using
        ' The owner has changed from Sue to the user picked.
        Assert.Equal("Admin", RRdata.DataServer.SQLQuery("Select Username From Collections Where ListItemId = 'TL'").Rows(0)(0).ToString)
    End Sub

    ' Named Lists: notes typed for a list are kept when its group's header is clicked before another
    ' list, and when that list, notes typed, is double-clicked, which picks it as OK does.
    <Fact>
    Public Sub NotesTypedForAListAreSavedWhenAGroupHeaderIsClickedOrTheListDoubleClicked()
        RSObjectModel.Application.LoginName = "Admin"
        RRdata.userId = "U1"
        RRdata.DataSave.SQLNonQuery("Insert Into Collections (ListItemId, ListId, ListName, ItemType, Username, AccessModifier) Values ('NA', 'NA', 'Alpha', 4, 'Admin', 'Public'), ('NB', 'NB', 'Beta', 4, 'Admin', 'Public')")
        Using lists = Shown(New ListSelection(4))
            Dim node = lists.TreeView1.Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).Single(Function(n) CStr(n.Tag) = "NA")
            lists.TreeView1.SelectedNode = node
            lists.RichTextBox1.Text = "Call in May"
            ' Setting Text in code leaves Modified False, so it is set by hand, as real typing
            ' would set it.
            lists.RichTextBox1.Modified = True
            ' Selecting the group header is the first point at which Alpha's notes must be saved.
            lists.TreeView1.SelectedNode = node.Parent
            lists.TreeView1.SelectedNode = node.Parent.Nodes.Cast(Of TreeNode).Single(Function(n) CStr(n.Tag) = "NB")
            lists.RichTextBox1.Text = "Ring in June"
            lists.RichTextBox1.Modified = True
            ' OnDoubleClick is protected, so reflection raises the tree's DoubleClick without any
            ' mouse input.
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lists.TreeView1, {EventArgs.Empty})
            ' The double click picks Beta, the node current at that moment.
            Assert.Equal("NB", lists.SelectedListId)
        End Using
        ' Ordered by ListItemId, NA's notes come before NB's.
        Assert.Equal({"Call in May", "Ring in June"}, RRdata.DataServer.SQLQuery("Select Notes From Collections Where ListItemId In ('NA', 'NB') Order By ListItemId").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
    End Sub

    ' For a core company the Public group shows as Key Clients; a user who is not the administrator
    ' still may not move a list out of it.
    <Theory>
    <InlineData(False, "You must be an Administrator to change Public to Private")>
    <InlineData(True, "You must be an Administrator to change Public to Archived")>
    Public Sub OnlyTheAdministratorMovesAListOutOfKeyClients(archive As Boolean, message As String)
        ' The cast to the concrete Settings type reaches IsCoreCompany.
        Dim settings = CType(RSObjectModel.Application.Settings, Settings)
        ' The id gives "KCFalse" or "KCTrue", so the two theory rows insert different rows.
        Dim id = "KC" & archive.ToString
        RRdata.DataSave.SQLNonQuery($"Insert Into Collections (ListItemId, ListId, ListName, ItemType, Username, AccessModifier) Values ('{id}', '{id}', 'Key Firms', 4, 'Admin', 'Public')")
        ' Both the object model's login name and RRdata's are switched, so the screen sees Sue,
        ' not the administrator.
        RSObjectModel.Application.LoginName = "Sue"
        RRdata.sLogInName = "Sue"
        settings.IsCoreCompany = True
        ' The Finally puts the core-company flag and the login names back even when an assertion
        ' fails.
        Try
            Using lists = Shown(New ListSelection(4))
                lists.TreeView1.SelectedNode = lists.TreeView1.Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).Single(Function(n) CStr(n.Tag) = id)
                ' VB needs Call to invoke a member on an If(...) expression as a statement.
                ' Exactly one message, the refusal, may show.
                Assert.Equal({message}, Dialogs.Answering(Sub() Call If(archive, lists.ToArchiveToolStripMenuItem, lists.ToPrivateToolStripMenuItem).PerformClick()))
            End Using
        Finally
            settings.IsCoreCompany = False
            RRdata.sLogInName = "Admin"
            RSObjectModel.Application.LoginName = "Admin"
        End Try
        ' After the refusal the list is still in the Public group on the server.
        Assert.Equal("Public", RRdata.DataServer.SQLQuery($"Select AccessModifier From Collections Where ListItemId = '{id}'").Rows(0)(0).ToString)
    End Sub

    ' Company Lists > Select List opens a list of two companies; a click on each row shows its log.
    <Fact>
    Public Sub ACompanyListRowShowsItsCompanysLog()
        RSObjectModel.Application.LoginName = "Admin"
        RRdata.userId = "U1"
        RRdata.DataSave.SQLNonQuery("Insert Into Collections (ListItemId, ListId, ListName, ItemType, Username, AccessModifier) Values ('FL', 'FL', 'Firms', 4, 'Admin', 'Private')")
        For Each id In {"F1", "F2"}
            ' Each company gets one log item whose ItemId is its CompanyId, and one member row in
            ' list FL whose ObjectId points at the company.
            RRdata.DataSave.SQLNonQuery($"Insert Into Companies (CompanyId, CompanyName) Values ('{id}', 'Firm {id}')")
            RRdata.DataSave.SQLNonQuery($"Insert Into LogItems (LogItemId, ItemId, LogDate, Subject, Type) Values ('L{id}', '{id}', '2026-01-02', 'Called {id}', 2)")
            RRdata.DataSave.SQLNonQuery($"Insert Into Collections (ListItemId, ListId, ListName, ObjectId, ItemType) Values ('I{id}', 'FL', 'Firms', '{id}', 1)")
        Next
        InDocumentArea(Sub()
                           Dim form = CType(RRdata.DisplayForms.ShowForm(GetType(CompanyLists), "Company Lists"), CompanyLists)
                           ' The Select List button opens the list picker, where FL is chosen and
                           ' Button1 accepts it.
                           Dialogs.Handling(Sub(box)
                                                Dim lists = TryCast(box, ListSelection)
                                                If lists Is Nothing Then Return
                                                lists.TreeView1.SelectedNode = lists.TreeView1.Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).Single(Function(n) CStr(n.Tag) = "FL")
                                                lists.Button1.PerformClick()
                                            End Sub, Sub() form.BarButtonItem1.PerformClick())
                           Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
                           ' The grid is reached through a non-public property named
                           ' DataGridview1, and the log panel through the non-public field Logs.
                           Dim grid = CType(GetType(CompanyLists).GetProperty("DataGridview1", flags).GetValue(form), DataGridView)
                           Dim logs = CType(GetType(CompanyLists).GetField("Logs", flags).GetValue(form), LogPanel)
                           For Each row As DataGridViewRow In grid.Rows
                               row.Selected = True
                               ' The row is selected before the grid's Click is raised, so the
                               ' click handler loads the log of the selected row's company.
                               GetType(Control).GetMethod("OnClick", flags).Invoke(grid, {EventArgs.Empty})
                               ' Each row must show only its own company's log item, which shows
                               ' the panel follows the row clicked rather than staying on the
                               ' first.
                               Assert.Equal({"Called " & row.Cells("CompanyId").Value}, logs.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, DataRowView)("Subject")))
                           Next
                           form.Close()
                       End Sub)
    End Sub

    ' Find Key on the Data Manager's contacts takes a bracket in the key as typed.
    <Fact>
    Public Sub DataManagersFindKeyTakesABracketAsTyped()
        ' A ContactId with square brackets in it.
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, DisplayName) Values ('DM[1]', 2, 'Dee Em')")
        Using form = Shown(New DataManager)
            form.ComboBox1.SelectedItem = "Contacts"
            form.ToolStripButton1.PerformClick()
            ' The key "DM[1" holds an unclosed bracket. No message may show, and the find must
            ' still match the id.
            Assert.Empty(Dialogs.Answering(Sub() Typing("DM[1", Sub() form.ToolStripButton3.PerformClick())))
            ' The grid's view is narrowed to the single contact whose id starts with the key, so
            ' it matches by prefix and not exactly.
            Assert.Equal({"DM[1]"}, CType(form.DataGrid1.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) r("ContactId").ToString))
        End Using
    End Sub
End Class
