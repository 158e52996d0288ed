' A company's Vacancies tab and a candidate's Attachments tab, opened, show only the columns their
' forms set up.
<Collection("Server")>
Public Class GridColumnsTests
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so Workspace.Ready runs before every
    ''' test. The fixture comes from the shared "Server" collection and is not otherwise used here.
    ''' </summary>
    Public Sub New(server As ServerFixture)
        Workspace.Ready()
    End Sub

    <Fact>
    Public Sub VacanciesAndAttachmentsShowTheirSetColumns()
        Workspace.NewVacancy("Column Works", "Welder")
        Dim company = Workspace.OpenCompany("Column Works")
        ' The tab is selected before the grid is read, so the assertion sees the columns as the
        ' open tab shows them.
        company.TabControl1.TabPages.Item("Vacancies").Selected = True
        Assert.Equal({"DisplayName", "JobTitle", "Location", "PermanentJob", "RegDate", "Sector", "Username", "UserReference", "VacancyId"}, Shown(Workspace.Part(Of Control)(company, "CompanyVacancies")))
        Assert.True(Workspace.CloseActive())

        Dim candidate = Workspace.NewContact(2, "Colin", "Columns")
        candidate.TabControl1.TabPages.Item("Attachments").Selected = True
        Assert.Equal({"DateAttached", "Filename", "Folder", "JobNumber", "Text"}, Shown(candidate.TabControl1.TabPages.Item("Attachments").Control))
        Assert.True(Workspace.CloseActive())
    End Sub

    ''' <summary>
    ''' Only visible columns count. Their names are sorted, so the expected arrays can be listed
    ''' alphabetically whatever order the grid holds its columns in.
    ''' </summary>
    Private Function Shown(form As Control) As IEnumerable(Of String)
        Return Workspace.Part(Of DataGridView)(form, "DataGridView1").Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.Name).OrderBy(Function(n) n)
    End Function
End Class
