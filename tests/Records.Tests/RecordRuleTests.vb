' The rules and refusals the record jobs rest on.
<Collection("Server")>
Public Class RecordRuleTests
    Public Sub New(server As ServerFixture)
        Workspace.Ready()
    End Sub

    <Fact>
    Public Sub AnArchivedContactIsNotOpened()
        Dim open = RSObjectModel.Application.Documents.Count
        ' The contact is asked for with an id that is not in the data, and the refusal message is
        ' collected from the dialogs shown.
        Dim seen = Workspace.Answering(Sub() RRdata.DisplayForms.ShowForm(GetType(Contact2), "Old", "archived-1", 3))
        Assert.Contains("This contact has been archived and must be recovered before opening", seen)
        ' An unchanged document count shows that the refusal opened no window.
        Assert.Equal(open, RSObjectModel.Application.Documents.Count)
    End Sub

    <Fact>
    Public Sub ANewContactLeftWithoutANameIsNotSaved()
        RRdata.DisplayForms.ShowForm(GetType(Contact2), "New Client", "", 1)
        ' The id is read while the window is still active, because the window is gone after the
        ' close below.
        Dim id = Workspace.Active(Of Contact2)().Id
        Dim closed As Boolean
        Dim seen = Workspace.Answering(Sub() closed = Workspace.CloseActive())
        Assert.True(closed)
        Assert.Contains("The new contact has no name - close without saving ?", seen)
        ' No Contacts row with that id means the nameless contact was discarded, not saved.
        Assert.Empty(Workspace.Stored("Contacts", $"ContactId = '{id}'"))
    End Sub

    <Fact>
    Public Sub AVacancyNeedsAClientOfTheCompany()
        Dim window = Workspace.NewCompany("Lonely Ltd")
        Dim explorer = window.OutlookPanelEx1.Controls.OfType(Of BranchExplorer).Single()
        ' The company has no client yet, so the vacancy button is refused. The vacancy table is
        ' then checked to be still empty.
        Dim seen = Workspace.Answering(Sub() Workspace.Raise(explorer, "KryptonButton1_Click"))
        Assert.Contains("Enter a Client before entering a Vacancy", seen)
        Assert.Equal(0, window.DataSource.VacanciesTable.Rows.Count)
        Assert.True(Workspace.CloseActive())
    End Sub

    <Fact>
    Public Sub ACandidateDroppedTwiceIsShortlistedOnce()
        Dim candidate = Workspace.NewContact(2, "Dora", "Double")
        Workspace.CloseActive()
        Dim job = Workspace.NewVacancy("Twin Towers", "Glazier")
        Dim vacancy = Workspace.OpenVacancy("Twin Towers")
        Workspace.Shortlist(vacancy, candidate.Id, "Dora Double")
        ' The same candidate is shortlisted a second time; Single over the stored rows shows that
        ' the second drop added nothing.
        Workspace.Shortlist(vacancy, candidate.Id, "Dora Double")
        Assert.Single(Workspace.Stored("CandidatesList2", $"JobNumber = '{job}'"))
    End Sub

    <Fact>
    Public Sub PlacingTheSameCandidateAgainCanBeDeclined()
        Dim candidate = Workspace.NewContact(2, "Abe", "Again")
        Workspace.CloseActive()
        Dim job = Workspace.NewVacancy("Repeat Roofing", "Roofer")
        Dim list = Workspace.Shortlist(Workspace.OpenVacancy("Repeat Roofing"), candidate.Id, "Abe Again")
        Dim accepted = Workspace.Part(Of CheckBox)(list, "CheckBox8")
        ' Setting Checked does not raise Click, so the binding is written to the data row at once
        ' and the click handler is raised by hand with the box as sender.
        accepted.Checked = True
        accepted.DataBindings("Checked").WriteValue()
        Workspace.Raise(list, "CheckBox_Click", sender:=accepted)
        Workspace.Filling(Of Placed)(Sub(f) f.Button1.PerformClick(), Sub() Workspace.Raise(list, "Button1_Click"))
        Workspace.CloseActive()
        Assert.Single(Workspace.Stored("Placements", $"VacancyId = '{job}'"))

        ' the closed vacancy again, as the recent list or its company opens it
        RRdata.DisplayForms.ShowForm(GetType(Vacancy3), "Repeat Roofing", job)
        ' The reopened vacancy builds a new ListCandidates3, so the list is fetched again from its
        ' Candidates page.
        Dim page = Workspace.Active(Of Vacancy3)().TabControl1.TabPages.Item("Candidates")
        page.Selected = True
        list = CType(page.Control, ListCandidates3)
        ' DialogResult.No answers the "Add again" question, so the stored placement count must
        ' stay at one.
        Dim seen = Workspace.Filling(Of Placed)(Sub(f) f.Button1.PerformClick(), Sub() Workspace.Raise(list, "Button1_Click"), DialogResult.No)
        Assert.Contains("Abe Again is already in the Placements list - Add again ?", seen)
        Workspace.CloseActive()
        Assert.Single(Workspace.Stored("Placements", $"VacancyId = '{job}'"))
    End Sub

    <Fact>
    Public Sub PlacedOnAnEmptyShortlistDoesNothing()
        Workspace.NewVacancy("Bare Bricks", "Bricklayer")
        Dim page = Workspace.OpenVacancy("Bare Bricks").TabControl1.TabPages.Item("Candidates")
        page.Selected = True
        ' The test passes if the click on an empty shortlist throws nothing and the window then
        ' closes.
        Workspace.Raise(page.Control, "Button1_Click")
        Assert.True(Workspace.CloseActive())
    End Sub

    <Fact>
    Public Sub ACompanyClosesAfterAnotherContactWindowHasClosed()
        Dim company = Workspace.NewCompany("Order Co")
        Workspace.NewContact(1, "Olga", "Other")
        ' The contact opened last is closed first, then the company is activated and closed. No
        ' message may appear, and the company must be stored exactly once.
        Dim seen = Workspace.Answering(Sub()
                                           Assert.True(Workspace.CloseActive())
                                           Workspace.Activate(company)
                                           Assert.True(Workspace.CloseActive())
                                       End Sub)
        Assert.Empty(seen)
        Assert.Single(Workspace.Stored("Companies", "CompanyName = 'Order Co'"))
    End Sub
End Class
