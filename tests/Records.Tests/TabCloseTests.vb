' Closing a record's tab that is not the last one brings the next record's tab to the front with
' its window shown.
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
End Class
