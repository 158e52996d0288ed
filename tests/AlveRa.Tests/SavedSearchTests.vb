' Search & Mailings: a search saved before is loaded once when the search window opens, and
' Perform Search runs it again; company and vacancy searches list what they find, and the
' Searches page shows its panes again after them.
<Collection("Server")>
Public Class SavedSearchTests
    ''' <summary>
    ''' Takes the fixture only so xUnit runs this class in the "Server" collection; the constructor
    ''' keeps nothing.
    ''' </summary>
    Public Sub New(server As ServerFixture)
    End Sub

    <Fact>
    Public Sub ASavedSearchIsListedOnceAndRunsAgain()
        Dialogs.LogIn("Admin", "admin")
        Workspace.Open()
        ' The saved search's SearchString names its one item, City1, which the SearchItems row
        ' below defines as City StartsWith Lon.
        RRdata.DataSave.SQLNonQuery("Insert Into Searches (SearchId, Name, SearchTable, SearchFor, SearchString, IncludePlaced, Access, Originator, TeamCode) Values ('SAVED1', 'Londoners', 'Contacts', 'Candidates', 'City1', 0, 'Private', 'Admin', '')")
        RRdata.DataSave.SQLNonQuery("Insert Into SearchItems (SearchItemId, SearchId, Name, SearchType, SearchField, ItemIndex, SearchString, StringValue, Operator, HitsCount, IsNumeric, CertificateId) Values ('SAVED1I', 'SAVED1', 'City1', 'Properties', 'City', 1, 'City StartsWith Lon', 'Lon', 'StartsWith', '', 0, '')")
        Dim gui As SearchGUI = Nothing
        Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() gui = CType(RRdata.DisplayForms.ShowForm(GetType(SearchGUI), "Search"), SearchGUI))))
        ' Assert.Single both finds the saved search and checks that opening the window loaded it
        ' only once.
        Dim saved As Search = Assert.Single(gui.Controller.Searches.Cast(Of Search).Where(Function(s) s.SearchId = "SAVED1"))
        Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() gui.Controller.RunSearch(saved))))
        ' The results tab's title takes the saved search's Name.
        Assert.Equal("Search Results - Londoners", gui.Controller.ResultsTab.Title)
    End Sub

    <Theory>
    <InlineData("Companies", "CompanyName", "Seek Co")>
    <InlineData("Vacancies", "Salary1", "30000")>
    Public Sub ACompanyOrVacancySearchListsWhatItFinds(table As String, column As String, shown As String)
        Dialogs.LogIn("Admin", "admin")
        Workspace.Open()
        ' Companies are matched on CompanyName and vacancies on their Company column; both tables
        ' get a "Seek Co" row, so the StartsWith Seek item finds one row in either case.
        Dim field = If(table = "Companies", "CompanyName", "Company")
        ' Ids carry the table name, so the two theory cases never collide on a key.
        RRdata.DataSave.SQLNonQuery($"Insert Into Companies (CompanyId, CompanyName) Values ('SEEK-{table}', 'Seek Co')")
        RRdata.DataSave.SQLNonQuery($"Insert Into Vacancies (JobNumber, Status, Company, JobTitle, Salary, Salary1) Values ('SEEK-{table}', 0, 'Seek Co', 'Seeker', 25000, 30000)")
        RRdata.DataSave.SQLNonQuery($"Insert Into Searches (SearchId, Name, SearchTable, SearchFor, SearchString, IncludePlaced, Access, Originator, TeamCode) Values ('SEEK-{table}', 'Seekers', '{table}', '{table}', 'Seek1', 0, 'Private', 'Admin', '')")
        RRdata.DataSave.SQLNonQuery($"Insert Into SearchItems (SearchItemId, SearchId, Name, SearchType, SearchField, ItemIndex, SearchString, StringValue, Operator, HitsCount, IsNumeric, CertificateId) Values ('SEEK-{table}I', 'SEEK-{table}', 'Seek1', 'Properties', '{field}', 1, '{field} StartsWith Seek', 'Seek', 'StartsWith', '', 0, '')")
        Dim gui As SearchGUI = Nothing
        Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() gui = CType(RRdata.DisplayForms.ShowForm(GetType(SearchGUI), "Search"), SearchGUI))))
        Dim saved As Search = Assert.Single(gui.Controller.Searches.Cast(Of Search).Where(Function(s) s.SearchId = "SEEK-" & table))
        Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() gui.Controller.RunSearch(saved))))
        ' Contains allows other rows in the results; for vacancies the check reads the Salary1
        ' column, seeded as 30000.
        Assert.Contains(shown, gui.SearchResults1.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(column).Value.ToString()))
        ' back to the Searches page, where the panes the results filled are shown again
        Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() gui.RibbonControl1.SelectedPage = gui.RibbonControl1.Pages(0))))
    End Sub
End Class
