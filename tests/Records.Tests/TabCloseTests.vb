' Closing a record's tab that is not the last one brings the next record's tab to the front with
' its window shown; closing a contact's tab without an edit keeps what other screens wrote.
<Collection("Server")>
Public Class TabCloseTests
    Public Sub New(server As ServerFixture)
        Workspace.Ready()
    End Sub

    ' A new client, candidate and company; the candidate's tab closed.
    <Fact>
    Public Sub ClosingTheMiddleTabShowsTheNextRecord()
        Dim client = Workspace.NewContact(1, "Ann", "Tabs")
        Dim candidate = Workspace.NewContact(2, "Ben", "Tabs")
        Dim company = Workspace.NewCompany("Tabs Ltd")
        Workspace.Activate(candidate)
        Workspace.Answering(Sub() Workspace.CloseActive())
        Assert.True(company.Visible)
        For Each window In {company, client}
            Workspace.Activate(window)
            Workspace.Answering(Sub() Workspace.CloseActive())
        Next
    End Sub

    ' A saved candidate opened again, its JobTitle changed behind the tab (as Admin > SQL Command
    ' does), its Job Title box left unedited (its binding writes the loaded value back), the tab closed.
    <Fact>
    Public Sub ClosingAnUneditedContactKeepsWhatAnotherScreenWrote()
        Dim id = Workspace.NewContact(2, "Una", "Edited").Id
        Assert.True(Workspace.CloseActive())
        RRdata.DisplayForms.ShowForm(GetType(Contact2), "Una Edited", id, 2)
        RRdata.DataSave.SQLNonQuery($"Update Contacts Set JobTitle = 'Welder' Where ContactId = '{id}'")
        Workspace.Active(Of Contact2)().Controls.Find("TextBox2", True).Select(Function(c) c.DataBindings("Text")).Single(Function(b) b IsNot Nothing AndAlso b.BindingMemberInfo.BindingField = "JobTitle").WriteValue()
        Assert.True(Workspace.CloseActive())
        Assert.Equal("Welder", Workspace.Stored("Contacts", $"ContactId = '{id}'").Single()("JobTitle"))
    End Sub
End Class
