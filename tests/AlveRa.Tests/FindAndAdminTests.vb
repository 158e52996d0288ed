' Runs the Find box, the quick search and the Admin menu's jobs end to end through one main window
' that the first test instance builds and every later instance reuses. The constructor logs in,
' opens the workspace, registers a Contacts explorer and routes Application.OnOpen to Form1's
' OnOpenItem, so each record or search a test opens becomes the active inspector that Active(Of T)
' reads back. Each test seeds rows with plain SQL (AddCandidate writes the paired Contacts and
' Candidates rows), then clicks a menu item or button or invokes a private handler. Dialogs are
' answered by Confirming, which says Yes to message boxes and fills in and submits file dialogs;
' it is Friend Shared so other test classes call it too. Results are checked in the database, in
' files under the server fixture's folder, or in the active window's controls.
Imports System.IO
Imports System.Reflection

' The tool bar's Find box, the quick search (MiniSearch) and the Admin menu's jobs (recover a
' deleted item, clear hot lists, import an RS file, back up, templates, re-skill, extract e-mail
' addresses), run through the main window's handlers and the forms they open.
<Collection("Server")>
Public Class FindAndAdminTests
    ''' <summary>
    ''' Shared because xUnit builds a new instance of the class for each test; keeping the window
    ''' here lets every test drive the same Form1.
    ''' </summary>
    Private Shared main As Form1
    Private ReadOnly server As ServerFixture

    Public Sub New(server As ServerFixture)
        Me.server = server
        ' Only the first instance logs in and builds the window; later instances just keep their
        ' fixture.
        If main IsNot Nothing Then Return
        Dialogs.LogIn("Admin", "admin")
        Workspace.Open()
        ' records open through Application.Open, which Form1_Load hands to Form1.OnOpenItem; their
        ' tabs give the focus to the Contacts explorer (Form1.SetupPanel)
        main = New Form1
        RSObjectModel.Application.Explorers.Add(New RSObjectModel.Explorer("Contacts", New ContactsView, main))
        ' OnOpenItem is not public, so the delegate is built by name and bound to main; main is
        ' never shown here, so Form1_Load does not run and the handler has to be attached by hand.
        AddHandler RSObjectModel.Application.OnOpen, CType([Delegate].CreateDelegate(GetType(RSObjectModel.Application.ItemEventHandler), main, "OnOpenItem"), RSObjectModel.Application.ItemEventHandler)
    End Sub

    ' A candidate as the program keeps one: a Contacts row and its Candidates row.
    Private Shared Sub AddCandidate(id As String, last As String, ref As Integer)
        ' The values go into the SQL text unescaped, so callers pass fixed ids and names with no
        ' quotes in them.
        RRdata.DataSave.SQLNonQuery(String.Format("Insert Into Contacts (ContactId, Descriptor, FirstName, LastName, DisplayName, Type, CandidateRef) Values ('{0}', 2, 'Ann', '{1}', 'Ann {1}', 'Candidate', {2})", id, last, ref))
        RRdata.DataSave.SQLNonQuery(String.Format("Insert Into Candidates (ContactId, Placed) Values ('{0}', 0)", id))
    End Sub

    ''' <summary>
    ''' Whatever inspector the workspace last made active; CType throws if that window is of another
    ''' type, which fails the test.
    ''' </summary>
    Private Shared Function Active(Of T)() As T
        Return CType(RSObjectModel.Application.ActiveDocument.Inspector, T)
    End Function

    ''' <summary>
    ''' Looks the field up on FileDialog itself, so target must be a FileDialog; it is used only to
    ''' reach the dialog's file name box and its Open button.
    ''' </summary>
    Private Shared Function Field(target As Object, name As String) As Object
        Return GetType(FileDialog).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(target)
    End Function

    ' Runs the action answering Yes to each message box (its text returned) and choosing the file
    ' in a file dialog, as typing its name and clicking Open does.
    Friend Shared Function Confirming(action As Action, Optional file As String = Nothing) As List(Of String)
        ' Texts are kept in the order the boxes appear, so callers can assert a question followed
        ' by its confirmation.
        Dim seen As New List(Of String)
        Dialogs.Handling(Sub(f)
                             If Dialogs.MessageText(f) IsNot Nothing Then
                                 seen.Add(Dialogs.MessageText(f))
                                 f.DialogResult = DialogResult.Yes
                                 Return
                             End If
                             ' The ?. leaves owner as Nothing for forms without such a field, and
                             ' those forms are then left untouched.
                             Dim owner = f.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(f)
                             If TypeOf owner Is FileDialog Then
                                 CType(Field(owner, "fileNameComboBox"), ComboBox).Text = file
                                 CType(Field(owner, "openSaveButton"), Button).PerformClick()
                             End If
                         End Sub, action)
        Return seen
    End Function

    ' A file on this PC, as a user picks it.
    Private Function LocalFile(name As String, text As String) As String
        ' Assigning to the function name sets its result; WriteAllText overwrites an existing
        ' file, so a rerun starts from the same text.
        LocalFile = Path.Combine(server.Folder, name)
        File.WriteAllText(LocalFile, text)
    End Function

    <Fact>
    Public Sub FindCandidateNoOpensTheCandidate()
        AddCandidate("FND-1", "Finder", 4711)
        main.ToolStripMenuItem5.PerformClick()
        ' A preferred size asked for against Size.Empty is the box's natural width, which must
        ' reach 100 pixels.
        Assert.True(main.ToolStripTextBox1.GetPreferredSize(Drawing.Size.Empty).Width >= 100, "the Find box is laid out too narrow to type in")
        main.ToolStripTextBox1.Text = "4711"
        Dim keyUp = GetType(Form1).GetMethod("ToolStripTextBox1_KeyUp", BindingFlags.Instance Or BindingFlags.NonPublic)
        ' The private KeyUp handler is called directly with Enter, which runs the lookup of the
        ' number typed.
        Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() keyUp.Invoke(main, {main.ToolStripTextBox1, New KeyEventArgs(Keys.Enter)}))))
        Assert.Equal("FND-1", Active(Of Contact2)().Id)
        ' After a successful lookup the box is emptied, ready for the next number.
        Assert.Equal("", main.ToolStripTextBox1.Text)
    End Sub

    <Fact>
    Public Sub QuickSearchForCandidatesFindsNoClientOfThatName()
        AddCandidate("QS-1", "Quimby", 4712)
        ' A client sharing the surname; since only "Ann Quimby" may come back, this row proves the
        ' candidate search leaves clients out.
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, FirstName, LastName, DisplayName, Type) Values ('QS-2', 1, 'Bo', 'Quimby', 'Bo Quimby', 'Client')")
        Using form As New MiniSearch
            form.Show()
            form.TextBox1.Text = "Quim"
            Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() form.Button1.PerformClick())))
        End Using
        ' MiniSearch opens its results in a SearchGUI, which is by then the active inspector.
        Dim found = Active(Of SearchGUI)().SearchResults1.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("DisplayName").Value.ToString())
        Assert.Equal({"Ann Quimby"}, found)
    End Sub

    ' The search's Change Hits Count On Selected, on the skill of a quick search, sets its count.
    <Fact>
    Public Sub AQuickSearchsSkillTakesANewHitsCount()
        Using form As New MiniSearch
            form.Show()
            form.TextBox3.Text = "Welding"
            ' Only the search window it opens matters here, so the messages it returns are not
            ' checked.
            Dialogs.Answering(Sub() Workspace.InLoop(Sub() form.Button1.PerformClick()))
        End Using
        ' SearchSelection is a private field of SearchGUI, read by reflection to reach the
        ' criteria tree.
        Dim selection = CType(GetType(SearchGUI).GetField("SearchSelection", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Active(Of SearchGUI)()), SelectSearch)
        ' Find with True searches the whole tree, and Single fails unless exactly one node is
        ' keyed "Skill1".
        Dim skill As TreeNode = selection.TreeView1.Nodes.Find("Skill1", True).Single()
        selection.TreeView1.SelectedNode = skill
        Dim seen As New List(Of String)
        ' Message boxes are recorded and closed, so any error shows up in seen; the count prompt
        ' is told apart by its text box, given 3 and accepted.
        Dialogs.Handling(Sub(box)
                             If Dialogs.MessageText(box) IsNot Nothing Then
                                 seen.Add(Dialogs.MessageText(box))
                                 box.Close()
                             ElseIf box.Controls.OfType(Of TextBox).Any Then
                                 box.Controls.OfType(Of TextBox).First.Text = "3"
                                 box.AcceptButton.PerformClick()
                             End If
                         End Sub, Sub() selection.ChangeHitsCountToolStripMenuItem.PerformClick())
        Assert.Empty(seen)
        Assert.Equal("Skill Equals Welding Hits >=3", skill.Text)
    End Sub

    <Fact>
    Public Sub ADeletedCandidateIsRecoveredFromTheDeletedFolder()
        AddCandidate("DEL-1", "Gone", 4713)
        Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() RRdata.DisplayForms.ShowForm(GetType(Contact2), "Ann Gone", "DEL-1", 2))))
        Dim window = Active(Of Contact2)()
        ' DeleteContact is private; Confirming answers Yes to its question, and what the boxes
        ' said is not checked here.
        Confirming(Sub() Workspace.InLoop(Sub() GetType(Contact2).GetMethod("DeleteContact", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(window, Nothing)))
        Assert.Empty(RRdata.DataServer.SelectFromTable("Contacts", "ContactId = 'DEL-1'").Rows)
        Using form As New DeletedItems
            form.Show()
            form.ListBox1.SelectedItem = "Ann Gone"
            ' Double-clicking the name asks first and, once answered Yes, reports the recovery.
            Assert.Equal({"Are you sure you want to recover Ann Gone ?", "Item Recovered ok"},
                         Confirming(Sub() GetType(DeletedItems).GetMethod("ListBox1_DoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {form.ListBox1, EventArgs.Empty})))
        End Using
        Assert.Equal("Ann Gone", RRdata.DataServer.GetItem("Contacts", "DEL-1", "DisplayName"))
        ' Recovery brings back the candidate's Candidates row as well as its Contacts row, exactly
        ' one of it.
        Assert.Single(RRdata.DataServer.SelectFromTable("Candidates", "ContactId = 'DEL-1'").Rows)
    End Sub

    <Fact>
    Public Sub ClearingMyClientsThenCompaniesHotListLeavesTheOtherEntries()
        AddCandidate("HOT-1", "Hot", 4714)
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, DisplayName) Values ('HOT-2', 1, 'Cal Client')")
        ' HL1 and HL2 are both Admin's with Type 0 and differ only in the contact they point to
        ' (candidate against client); HL3 has Type 1 and HL4 is another user's.
        RRdata.DataSave.SQLNonQuery("Insert Into HotLists (HotListId, ObjectId, Username, Type) Values ('HL1', 'HOT-1', 'Admin', 0), ('HL2', 'HOT-2', 'Admin', 0), ('HL3', 'HOT-CO', 'Admin', 1), ('HL4', 'HOT-2', 'Pat', 0)")
        ' Reread on each call and sorted, so the checks do not hang on row order; the LIKE keeps
        ' out rows other tests added.
        Dim left = Function() RRdata.DataServer.SelectFromTable("HotLists", "HotListId LIKE 'HL%'").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).OrderBy(Function(x) x)
        Assert.Equal({"Are you sure you want to clear your HotList entries for Clients ?", "Your Clients HotList has been cleared"},
                     Confirming(Sub() main.MyClientsHotListToolStripMenuItem.PerformClick()))
        ' Clearing clients drops only HL2: HL1 stays though it shares user and Type, and HL4 stays
        ' as Pat's.
        Assert.Equal({"HL1", "HL3", "HL4"}, left())
        Confirming(Sub() main.MyCompaniesHotlistToolStripMenuItem.PerformClick())
        ' Clearing companies then drops the Type 1 entry HL3, leaving the first test's survivors
        ' minus it.
        Assert.Equal({"HL1", "HL4"}, left())
    End Sub

    <Fact>
    Public Sub ImportingAnRSFileSavesItsRecords()
        ' A NewDataSet root holding one element per row, named after its table with a child per
        ' column, the layout DataSet writes as XML.
        Dim xml As String = LocalFile("import.xml", "<NewDataSet><Contacts><ContactId>IMP-1</ContactId><Descriptor>1</Descriptor><DisplayName>Ivan Import</DisplayName></Contacts>" &
                          "<Companies><CompanyId>IMP-CO</CompanyId><CompanyName>Imported Ltd</CompanyName></Companies></NewDataSet>")
        ' The path is handed to Confirming, so the import's open dialog picks this file.
        Assert.Equal({"Data Import ok"}, Confirming(Sub() main.ImportRSFileToolStripMenuItem.PerformClick(), xml))
        Assert.Equal("Ivan Import", RRdata.DataServer.GetItem("Contacts", "IMP-1", "DisplayName"))
        Assert.Equal("Imported Ltd", RRdata.DataServer.GetItem("Companies", "IMP-CO", "CompanyName"))
    End Sub

    <Fact>
    Public Sub AnRSFileRepeatingAKeyIsImportedUnderNewKeys()
        Dim xml As String = LocalFile("twice.xml", "<NewDataSet><Contacts><ContactId>DUP-1</ContactId><DisplayName>First Dup</DisplayName></Contacts>" &
                          "<Contacts><ContactId>DUP-1</ContactId><DisplayName>Second Dup</DisplayName></Contacts></NewDataSet>")
        ' Both rows share the key DUP-1, so the import reports the constraint error before its
        ' usual success message.
        Assert.Equal({"Constraint error in Contacts - this is being corrected", "Data Import ok"}, Confirming(Sub() main.ImportRSFileToolStripMenuItem.PerformClick(), xml))
        ' each row in error gets "X" + its key + a running count
        Assert.Equal("First Dup", RRdata.DataServer.GetItem("Contacts", "XDUP-10", "DisplayName"))
        ' Both rows are renamed, the first as well: DUP-1 with count 0 gives XDUP-10 and with
        ' count 1 gives XDUP-11.
        Assert.Equal("Second Dup", RRdata.DataServer.GetItem("Contacts", "XDUP-11", "DisplayName"))
    End Sub

    <Fact>
    Public Sub BackingUpWritesACopyOfTheDatabase()
        Assert.Equal({"Database backup successful - please check the backup file"}, Confirming(Sub() main.BackupDatabaseToolStripMenuItem.PerformClick()))
        Assert.NotEmpty(Directory.GetFiles(server.Folder, "test.db.*.bak"))
    End Sub

    <Fact>
    Public Sub ATemplateSavedFromThisPCIsListedInItsFolder()
        ' The {FirstName} placeholder must come through byte for byte, as the final check reads
        ' the copy back.
        Dim local As String = LocalFile("welcome.htm", "<p>Dear {FirstName}</p>")
        Using form As New Templates
            form.Show()
            form.ComboBox1.SelectedItem = "Letters"
            ' Button2 opens a file dialog that Confirming fills with the local path; no message
            ' box may appear.
            Assert.Empty(Confirming(Sub() form.Button2.PerformClick(), local))
            Assert.Contains("welcome.htm", form.ListBox1.Items.Cast(Of Object).Select(Function(x) x.ToString()))
        End Using
        ' The copy lands under files\Templates in a folder named after the category chosen in
        ' ComboBox1.
        Assert.Equal("<p>Dear {FirstName}</p>", File.ReadAllText(Path.Combine(server.Folder, "files", "Templates", "Letters", "welcome.htm")))
    End Sub

    <Fact>
    Public Sub ReSkillingASectorCountsTheSkillInTheCandidatesCVs()
        AddCandidate("RSK-1", "Skilled", 4715)
        RRdata.DataSave.SQLNonQuery("Update Contacts Set Sector = 'Engineering' Where ContactId = 'RSK-1'")
        ' The skill is tied to the Engineering sector through the subquery, so re-skilling that
        ' sector looks for it.
        RRdata.DataSave.SQLNonQuery("Insert Into Skills (SkillId, Skill, SkillType, SectorId) Values ('SK-W', 'Welding', 0, (Select SectorId From Sectors Where Sector = 'Engineering'))")
        Directory.CreateDirectory(Path.Combine(server.Folder, "files", "CVs"))
        File.WriteAllText(Path.Combine(server.Folder, "files", "CVs", "rsk.txt"), "Welding and pipe welding; MIG welding.")
        ' Ref is relative to the files folder, matching where the CV was written just above.
        RRdata.DataSave.SQLNonQuery("Insert Into Attachments (AttachmentId, Id, AttachmentType, Ref) Values ('A-RSK', 'RSK-1', 2, 'CVs\rsk.txt')")
        Using form As New ReSkill2
            form.Show()
            form.ComboBox1.SelectedIndex = form.ComboBox1.FindStringExact("Engineering")
            Assert.Equal({"Re-skill all the candidates in Engineering ?"}, Confirming(Sub() form.Button1.PerformClick()))
            Assert.Equal("1 candidates re-skilled", form.Label2.Text)
        End Using
        ' The CV text holds "Welding", "welding" and "welding", so the count of 3 shows the match
        ' ignores case.
        Assert.Equal("3", RRdata.DataServer.SelectFromTable("SkillInstances", "ObjectId = 'RSK-1'").Rows(0)("HitsCount").ToString())
    End Sub

    <Fact>
    Public Sub EMailAddressesAreExtractedFromTheChosenCVs()
        Dim cv As String = LocalFile("cv.txt", "Ann Lee, Ann.Lee@Example.com; ann.lee@example.com, referee: bob@mail.example.org. Not: ann@home")
        Using form As New ExtractEmailAddresses
            form.Show()
            Confirming(Sub() form.Button1.PerformClick(), cv)
            ' Two lines: the address is lowercased and listed once, the referee's address follows,
            ' and ann@home is left out.
            Assert.Equal({"ann.lee@example.com", "bob@mail.example.org"}, form.TextBox1.Lines)
            Assert.Equal("2 addresses in 1 files", form.Label1.Text)
        End Using
    End Sub
End Class
