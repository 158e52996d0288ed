' The pick-a-value dialogs that record screens open: what each lists, and what it hands back on OK.
<Collection("Server")>
Public Class PickerTests
    ''' <summary>
    ''' The fixture is kept so that SelectColsSavesTheTicksWhereTheListsReadThem can build its
    ''' settings file path under the fixture's folder.
    ''' </summary>
    Private ReadOnly server As ServerFixture

    Public Sub New(server As ServerFixture)
        Me.server = server
    End Sub

    ''' <summary>
    ''' With True, SelectSector lists only the sectors named in RRdata.TeamSectorList. Only IT is
    ''' expected, so the second team entry must not add a row, and its apostrophe must not break the
    ''' dialog's lookup.
    ''' </summary>
    <Fact>
    Public Sub SelectSectorListsOnlyTheTeamSectorsWhenAsked()
        RRdata.TeamSectorList = New List(Of String) From {"IT", "O'Neil"}
        ' TeamSectorList is shared state, so the Finally clears it and later tests that open
        ' SelectSector see no team restriction.
        Try
            Using dialog As New SelectSector(True)
                dialog.Show()
                Assert.Equal({"IT"}, dialog.ListBox1.Items.Cast(Of DataRowView).Select(Function(r) r("Sector").ToString))
                ' PrimeSector is True only because CheckBox1 is ticked before OK. SE3 is the id
                ' that the test server holds for IT.
                dialog.CheckBox1.Checked = True
                dialog.Button1.PerformClick()
                Assert.Equal(("IT", "SE3", True), (dialog.SelectedSector, dialog.SelectedSectorId, dialog.PrimeSector))
            End Using
            ' With False, the team list is ignored, and every sector on the test server is
            ' expected to be listed, which is three rows.
            Using dialog As New SelectSector(False)
                dialog.Show()
                Assert.Equal(3, dialog.ListBox1.Items.Count)
            End Using
        Finally
            RRdata.TeamSectorList = Nothing
        End Try
    End Sub

    ' A shortlisted candidate's public CV is listed ticked, so OK as it opens hands it back.
    <Fact>
    Public Sub SelectPublicCVHandsBackTheCVsListedTicked()
        ' An attachment row for contact PC1 and the file its Ref points at are both created, so
        ' the dialog has a real CV to list for that contact.
        RRdata.DataSave.SQLNonQuery("Insert Into Attachments (AttachmentId, Id, Type, AttachmentType, Ref) Values ('PCV1', 'PC1', 0, 21, 'PublicCVs\pia_cv.txt')")
        RRdata.DataFiles.SaveStringToFile("Pia Public", "PublicCVs\pia_cv.txt")
        ' The shortlist is built by hand. Its ContactId, PC1, is what links the shortlist row SL1
        ' to the attachment above.
        Dim shortlist As New DataTable
        For Each column In {"ShortListId", "ContactId", "FirstName", "LastName", "DisplayName"}
            shortlist.Columns.Add(column)
        Next
        shortlist.Rows.Add("SL1", "PC1", "Pia", "Public", "Pia Public")
        Dim picked As New List(Of PublicCVRef)
        ' The dialog fills the picked list that is passed in. The id list names which shortlist
        ' rows to look up.
        Using dialog As New SelectPublicCV(New List(Of String) From {"SL1"}, shortlist, picked)
            dialog.Show()
            ' OK is pressed without ticking anything, so a CV can only come back if it was listed
            ' ticked.
            dialog.Button1.PerformClick()
        End Using
        ' FileRef keeps the relative path exactly as it is stored in the attachment's Ref column.
        Assert.Equal({"PublicCVs\pia_cv.txt"}, picked.Select(Function(r) r.FileRef))
    End Sub

    ''' <summary>
    ''' Typing into TextBox1 filters the titles as a substring search. Plus signs, brackets and
    ''' apostrophes must match literally, not as LIKE wildcards or quote marks, and the lowercase
    ''' search shows that case is ignored.
    ''' </summary>
    <Fact>
    Public Sub SelectJobTitleFindsTitlesWithWildcardCharactersLiterally()
        ' The rows are added to the shared RRdata.dtPosition table itself. The Finally's
        ' RejectChanges is what removes them, and it would also undo any other change to that
        ' table not yet accepted.
        Dim titles As DataTable = RRdata.dtPosition
        titles.Rows.Add("JT-A", "C++ [Dev]")
        titles.Rows.Add("JT-B", "C Developer")
        titles.Rows.Add("JT-C", "O'Neil's clerk")
        Try
            Using dialog As New SelectJobTitle
                dialog.Show()
                ' Only the title with brackets contains this text, so exactly one entry may
                ' remain.
                dialog.TextBox1.Text = "++ [D"
                Assert.Equal(1, dialog.ListBox1.Items.Count)
                dialog.TextBox1.Text = "o'neil"
                Assert.Equal(1, dialog.ListBox1.Items.Count)
                ' Clearing the filter lists every title again so FindStringExact can locate the
                ' entry. Clearing SelectedIndex first leaves exactly one title selected.
                dialog.TextBox1.Text = ""
                dialog.ListBox1.SelectedIndex = -1
                dialog.ListBox1.SelectedIndices.Add(dialog.ListBox1.FindStringExact("C++ [Dev]"))
                dialog.Button1.PerformClick()
                ' SelectedTitles is keyed by the title's id, so the picked text is found under
                ' JT-A.
                Assert.Equal("C++ [Dev]", dialog.SelectedTitles("JT-A"))
            End Using
        Finally
            titles.RejectChanges()
        End Try
    End Sub

    ''' <summary>
    ''' Audit's third value names D-F, the Finance id, so the tree nests Audit under Finance. OK
    ''' must accept only a leaf.
    ''' </summary>
    <Fact>
    Public Sub SelectDisciplinesGivesADisciplineButNotAList()
        Dim disciplines As DataTable = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Disciplines")
        disciplines.Rows.Add("D-F", "Finance", DBNull.Value, 1)
        disciplines.Rows.Add("D-A", "Audit", "D-F", 0)
        Try
            Using dialog As New SelectDisciplines
                dialog.Show()
                Dim finance As TreeNode = dialog.TreeView1.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "Finance")
                dialog.TreeView1.SelectedNode = finance
                ' Pressing OK on a node with children is refused: no discipline is set and
                ' DialogResult stays None.
                dialog.Button1.PerformClick()
                Assert.Equal(("", DialogResult.None), (dialog.SelectedDiscipline, dialog.DialogResult))
                ' finance.Nodes(0) is Audit, the only child added.
                dialog.TreeView1.SelectedNode = finance.Nodes(0)
                dialog.Button1.PerformClick()
                Assert.Equal("Audit", dialog.SelectedDiscipline)
            End Using
        Finally
            ' RejectChanges drops the two added rows from the shared Disciplines table.
            disciplines.RejectChanges()
        End Try
    End Sub

    ''' <summary>
    ''' SetSelection is called directly, once for each level of the tree. A team node gives its
    ''' users, a user node gives that user alone, and the first top node gives no user list but sets
    ''' allUsers. On the test server, the Main team holds only Admin.
    ''' </summary>
    <Fact>
    Public Sub TeamsExplorerSelectsATeamsUsersOrOneUserOrAll()
        Using dialog As New TeamsExplorer
            dialog.Show()
            Dim team As TreeNode = dialog.TreeView1.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "Main")
            dialog.SetSelection(team)
            Assert.Equal({"Admin"}, dialog.selectedUsers)
            Assert.Equal((False, "Main"), (dialog.allUsers, dialog.selectedItem))
            dialog.SetSelection(team.Nodes(0))
            Assert.Equal({"Admin"}, dialog.selectedUsers)
            dialog.SetSelection(dialog.TreeView1.Nodes(0))
            Assert.Equal((0, True), (dialog.selectedUsers.Count, dialog.allUsers))
        End Using
    End Sub

    ''' <summary>
    ''' The level is read from the last parenthesised part of the node text. Earlier parentheses
    ''' stay in the language name, and text with no parentheses gives an empty level.
    ''' </summary>
    <Theory>
    <InlineData("French (Fluent)", "French", "Fluent")>
    <InlineData("Spanish", "Spanish", "")>
    <InlineData("Greek (Ancient) (Basic)", "Greek (Ancient)", "Basic")>
    Public Sub LanguageLevelReadsTheLevelInTheNodeText(nodeText As String, language As String, level As String)
        Using dialog As New LanguageLevel(nodeText, "A1")
            dialog.Show()
            Assert.Equal((language, level), (dialog.Label1.Text, dialog.ComboBox1.Text))
            ' Whatever text is in the combo box on OK becomes SelectedFluency, including a typed
            ' value.
            dialog.ComboBox1.Text = "Native"
            dialog.Button1.PerformClick()
            Assert.Equal("Native", dialog.SelectedFluency)
        End Using
    End Sub

    ''' <summary>
    ''' Condition builds DataView filter text. For a string column, Like wraps the value in % on
    ''' both sides and brackets the column name. A value with apostrophes must be quoted so the
    ''' filter still parses and matches.
    ''' </summary>
    <Fact>
    Public Sub SecondarySearchConditionsFilterTheContacts()
        Dim contacts As New DataTable
        contacts.Columns.Add("Location", GetType(String))
        contacts.Columns.Add("CVDate", GetType(Date))
        contacts.Columns.Add("Stars", GetType(Integer))
        contacts.Rows.Add("North London", #3/1/2024#, 3)
        contacts.Rows.Add("O'Hara's", #1/5/2023#, 1)
        ' count applies a filter to the two-row table and returns how many rows pass, so each
        ' Condition is checked by its effect as well as by its text.
        Dim count = Function(filter As String) New DataView(contacts, filter, "", DataViewRowState.CurrentRows).Count
        Assert.Equal("[Location] LIKE '%Lon%'", SecondarySearch.Condition("Location", "Like", "Lon", GetType(String)))
        Assert.Equal(1, count(SecondarySearch.Condition("Location", "=", "O'Hara's", GetType(String))))
        ' The value is parsed from ISO date text. Only the later row's CVDate is past it, so one
        ' row passes.
        Assert.Equal(1, count(SecondarySearch.Condition("CVDate", ">", "2024-02-01", GetType(Date))))
        ' Stars 1 is under 2 and Stars 3 is not, so one row passes.
        Assert.Equal(1, count(SecondarySearch.Condition("Stars", "<", "2", GetType(Integer))))
        ' A value that cannot be read as the column's type throws FormatException instead of
        ' producing a filter.
        Assert.Throws(Of FormatException)(Function() SecondarySearch.Condition("CVDate", "=", "soon", GetType(Date)))
    End Sub

    ''' <summary>
    ''' SelectCols writes the ticks back into the dictionary passed to it. SaveColumns then writes
    ''' one "name,True/False" line per entry, in the dictionary's order.
    ''' </summary>
    <Fact>
    Public Sub SelectColsSavesTheTicksWhereTheListsReadThem()
        Dim columns As New Dictionary(Of String, Boolean) From {{"DisplayName", True}, {"Email", True}}
        Dim file As String = IO.Path.Combine(server.Folder, "RSFormSettings", "MyContacts.txt")
        Using dialog As New SelectCols(columns)
            dialog.Show()
            ' Index 1 is Email, the second entry, so unticking it must write False into the
            ' dictionary on OK.
            dialog.CheckedListBox1.SetItemChecked(1, False)
            dialog.Button1.PerformClick()
        End Using
        Assert.False(columns("Email"))
        SelectCols.SaveColumns(file, columns)
        Assert.Equal({"DisplayName,True", "Email,False"}, IO.File.ReadAllLines(file))
    End Sub
End Class
