' The Contacts and Companies explorers' searches as their menus and search box run them: the box
' wide enough to see, the list filled without an error, in name order, with the record keys out
' of sight; and the Candidates explorer's Set Availability.
<Collection("Server")>
Public Class ExplorerSearchTests
    Public Sub New(server As ServerFixture)
        Workspace.Ready()
    End Sub

    <Fact>
    Public Sub ClientsFoundByPartOfTheirNameAreListedInNameOrder()
        ' Zoe is made first, so a list in insertion order would fail the name-order check.
        For Each first In {"Zoe", "Adam"}
            Workspace.NewContact(1, first, "Seeker")
            Workspace.CloseActive()
        Next
        Dim view = Workspace.Contacts
        Dim seen = Workspace.Answering(Sub()
                                           ' Picks the client list and the search field before the
                                           ' text is typed and Enter runs the search.
                                           view.ClientSelect()
                                           Workspace.Raise(view, "ToolStripMenuItem15_Click")
                                           ' The text lies inside the surname, so the search must
                                           ' match part of a name, not only its start.
                                           view.ToolStripTextBox1.Text = "eeke"
                                           Workspace.Raise(view, "Textbox1_KeyUp", Workspace.Enter())
                                       End Sub)
        Assert.Empty(seen)
        ' GetPreferredSize with an empty size gives the width the box lays itself out at; below
        ' 100 counts as too narrow.
        Assert.True(view.ToolStripTextBox1.GetPreferredSize(Drawing.Size.Empty).Width >= 100, "the search box is laid out too narrow to see")
        Assert.Equal({"Adam Seeker", "Zoe Seeker"}, view.DataGrid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("DisplayName").Value.ToString()))
        ' The key column stays in the grid but is hidden.
        Assert.False(view.DataGrid.Columns("ContactId").Visible)
    End Sub

    <Fact>
    Public Sub WithPersonalViewsOnlyTheUsersOwnClientsAreListed()
        ' Two clients sharing a surname, one owned by Admin and one by another user.
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, LastName, DisplayName, Username) Values ('PV-1', 1, 'Ownview', 'Pat Ownview', 'Admin'), ('PV-2', 1, 'Ownview', 'Olly Ownview', 'Other')")
        Dim view = Workspace.Contacts
        ' Set just around the search and reset in Finally, so a failing search does not leave the
        ' flag on for later tests.
        RRdata.PersonalViewsOnly = True
        Try
            Assert.Empty(Workspace.Answering(Sub()
                                                 view.ClientSelect()
                                                 Workspace.Raise(view, "ToolStripMenuItem15_Click")
                                                 view.ToolStripTextBox1.Text = "Ownview"
                                                 Workspace.Raise(view, "Textbox1_KeyUp", Workspace.Enter())
                                             End Sub))
        Finally
            RRdata.PersonalViewsOnly = False
        End Try
        ' Only the Admin-owned client is listed.
        Assert.Equal({"Pat Ownview"}, view.DataGrid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("DisplayName").Value.ToString()))
    End Sub

    <Fact>
    Public Sub AllHotListsListsTheHotListedCompanies()
        ' Two companies, only HOT-C1 given a HotLists row below.
        RRdata.DataSave.SQLNonQuery("Insert Into Companies (CompanyId, CompanyName) Values ('HOT-C1', 'Hot One Ltd'), ('HOT-C2', 'Cold Ltd')")
        RRdata.DataSave.SQLNonQuery("Insert Into HotLists (HotListId, ObjectId, Username, Type) Values ('HC1', 'HOT-C1', 'Admin', 1)")
        Assert.Empty(Workspace.Answering(Sub() Workspace.Raise(Workspace.Companies, "AllHotListsToolStripMenuItem_Click")))
        Assert.Equal({"Hot One Ltd"}, Workspace.Companies.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("CompanyName").Value.ToString()))
        Workspace.Raise(Workspace.Companies, "ToolStripMenuItem4_Click") ' back to Company Name, the other tests' search
    End Sub

    <Fact>
    Public Sub AllHotListsLeavesOutRestrictedCompaniesForAUserWithoutRestrictedAccess()
        RRdata.DataSave.SQLNonQuery("Insert Into Companies (CompanyId, CompanyName, Restricted) Values ('HOT-R1', 'Open Hot Ltd', 'False'), ('HOT-R2', 'Secret Hot Ltd', 'True')")
        ' Both hot-listed by Pat rather than Admin, so All Hot Lists has to list other users'
        ' entries too.
        RRdata.DataSave.SQLNonQuery("Insert Into HotLists (HotListId, ObjectId, Username, Type) Values ('HR1', 'HOT-R1', 'Pat', 1), ('HR2', 'HOT-R2', 'Pat', 1)")
        ' Without restricted access, the company stored as Restricted must be left out.
        CType(RSObjectModel.Application.Settings, Settings).AllowRestrictedAccess = False
        Assert.Empty(Workspace.Answering(Sub() Workspace.Raise(Workspace.Companies, "AllHotListsToolStripMenuItem_Click")))
        Dim names = Workspace.Companies.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("CompanyName").Value.ToString())
        Assert.Contains("Open Hot Ltd", names)
        Assert.DoesNotContain("Secret Hot Ltd", names)
        Workspace.Raise(Workspace.Companies, "ToolStripMenuItem4_Click") ' back to Company Name, the other tests' search
    End Sub

    <Fact>
    Public Sub CandidatesAreFoundByTheirThirdEmailAddress()
        ' Tess has the searched text only in Email3 and Fay only in Email, so searching the wrong
        ' column fails the check.
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, LastName, DisplayName, Email, Email3) Values ('E3-1', 2, 'Third', 'Tess Third', 'tess@one.test', 'tess@third.test'), ('E3-2', 2, 'First', 'Fay First', 'fay@third.test', '')")
        Dim view = Workspace.Contacts
        Assert.Empty(Workspace.Answering(Sub()
                                             view.CandidateSelect()
                                             Workspace.Raise(view, "Email3AddressToolStripMenuItem_Click")
                                             view.ToolStripTextBox1.Text = "@third"
                                             Workspace.Raise(view, "Textbox1_KeyUp", Workspace.Enter())
                                         End Sub))
        ' Only the Email3 match is listed.
        Assert.Equal({"Tess Third"}, view.DataGrid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("DisplayName").Value.ToString()))
        Workspace.Raise(view, "ByLastNameToolStripMenuItem_Click") ' back to By Last Name, the other tests' search
    End Sub

    <Fact>
    Public Sub UnavailableTodayChangesTheRowAvailableTodayWrote()
        ' A candidate with no Availability row yet.
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, LastName, DisplayName) Values ('AV-1', 2, 'Avail', 'Ava Avail')")
        Dim view = Workspace.Contacts
        Workspace.Answering(Sub()
                                view.CandidateSelect()
                                Workspace.Raise(view, "ToolStripMenuItem15_Click")
                                view.ToolStripTextBox1.Text = "Ava Avail"
                                Workspace.Raise(view, "Textbox1_KeyUp", Workspace.Enter())
                                ' Row 0 is the only match for the full name.
                                view.DataGrid.Rows(0).Selected = True
                                ' Available Today writes a row; Unavailable Today must change that
                                ' row rather than add one, since Single below fails on two.
                                Workspace.Raise(view, "AvailableTodayToolStripMenuItem_Click")
                                Workspace.Raise(view, "UnavailableTodayToolStripMenuItem_Click")
                            End Sub)
        Dim row = Workspace.Stored("Availability", "ContactId = 'AV-1'").Single()
        ' The date stays today while only the status changes.
        Assert.Equal(Date.Today, CDate(row("DateAvailable")).Date)
        Assert.Equal("Unavailable", row("Status"))
        ' Puts the search back to By Last Name, the search the other tests expect.
        Workspace.Raise(view, "ByLastNameToolStripMenuItem_Click")
    End Sub
End Class
