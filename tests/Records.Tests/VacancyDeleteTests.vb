' The vacancy jobs on its own window from the program's start: Delete on its actions menu and the
' notes on its details.
<Collection("Server")>
Public Class VacancyDeleteTests
    Public Sub New(server As ServerFixture)
        Workspace.Ready()
    End Sub

    <Fact>
    Public Sub ADeletedVacancyStaysDeletedAndItsWindowCloses()
        Dim job = Workspace.NewVacancy("Demolition Ltd", "Wrecker")
        Dim vacancy = Workspace.OpenVacancy("Demolition Ltd")
        Dim actions = vacancy.OutlookPanelEx3.Controls.OfType(Of ContactsMenu2).Single()
        Dim seen = Workspace.Answering(Sub() Workspace.Raise(actions, "ToolStripButton2_Click"))
        Assert.Equal({"Are you sure you want to delete this vacancy ?"}, seen)
        Assert.Equal(99, CInt(Workspace.Stored("Vacancies", $"JobNumber = '{job}'").Single()("Status")))
        Assert.DoesNotContain(RSObjectModel.Application.Tabs.Cast(Of RSObjectModel.Tab), Function(t) t.Document.Inspector Is vacancy)
    End Sub

    <Fact>
    Public Sub NotesTypedOnAVacancysDetailsAreSaved()
        Dim job = Workspace.NewVacancy("Notary Hall", "Notary")
        Dim window = Workspace.OpenCompany("Notary Hall")
        ' the vacancy clicked on the Vacancies tab, its notes typed, Save pressed
        Dim vacancies = Workspace.Part(Of Control)(window, "CompanyVacancies")
        Workspace.Part(Of DataGridView)(vacancies, "DataGridView1").Rows(0).Selected = True
        Workspace.Raise(vacancies, "DataGridView1_Click")
        Dim notes = Workspace.Part(Of RichTextBox)(window.OutlookPanelEx2.Controls.OfType(Of VacancySummary).Single(), "RichTextBox1")
        notes.Focus()
        notes.Text = "Night shifts only"
        Dim explorer = window.OutlookPanelEx1.Controls.OfType(Of BranchExplorer).Single()
        Workspace.Answering(Sub() Workspace.Raise(explorer, "ToolStripButton1_Click"))
        Assert.Equal("Night shifts only", Workspace.Stored("Vacancies", $"JobNumber = '{job}'").Single()("VacancyDetails").ToString)
        Assert.True(Workspace.CloseActive())
    End Sub

    <Fact>
    Public Sub AVacancyClosedWhereTheTableHasNoProgressStageIsClosed()
        Dim job = Workspace.NewVacancy("Closure Works", "Closer")
        Dim window = Workspace.OpenCompany("Closure Works")
        ' a Vacancies table without the ProgressStage column, as some databases have
        window.DataSource.VacanciesTable.Columns.Remove("ProgressStage")
        ' the vacancy picked on the Vacancies tab, Close chosen and the reason dialog confirmed
        Dim vacancies = Workspace.Part(Of Control)(window, "CompanyVacancies")
        Workspace.Part(Of DataGridView)(vacancies, "DataGridView1").Rows(0).Selected = True
        Assert.Empty(Workspace.Answering(Sub() Workspace.Raise(vacancies, "ToolStripMenuItem2_Click"), DialogResult.OK))
        Assert.True(Workspace.CloseActive())
        Assert.Equal(1, CInt(Workspace.Stored("Vacancies", $"JobNumber = '{job}'").Single()("Status")))
    End Sub

    <Fact>
    Public Sub AllVacanciesAfterSteppingToAnotherCompanyListsThatCompanys()
        Workspace.NewVacancy("First Step Ltd", "Stepper")
        Dim job = Workspace.NewVacancy("Second Step Ltd", "Strider")
        Dim window = Workspace.OpenCompany("First Step Ltd")
        ' the explorer's Next company button in the same window, then All Vacancies on the Vacancies tab
        Dim nextId = Workspace.Stored("Vacancies", $"JobNumber = '{job}'").Single()("CompanyId").ToString
        Assert.Empty(Workspace.Answering(Sub() GetType(Company2).GetMethod("NextCompany", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(window, {nextId})))
        Dim vacancies = Workspace.Part(Of Control)(window, "CompanyVacancies")
        Workspace.Raise(vacancies, "ShowAllToolStripMenuItem_Click")
        Assert.Equal({"Strider"}, Workspace.Part(Of DataGridView)(vacancies, "DataGridView1").Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("JobTitle").Value.ToString))
        Assert.True(Workspace.CloseActive())
    End Sub
End Class
