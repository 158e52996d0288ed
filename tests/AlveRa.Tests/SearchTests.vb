' The search builder's call-outcome items (AddSearch): each adds a call-log criterion carrying
' the outcome's status code; Add joins each new criterion with the ticked Default Operator,
' whatever is ticked under Previous Results.
<Collection("Server")>
Public Class SearchTests
    Public Sub New(server As ServerFixture)
    End Sub

    <Fact>
    Public Sub EachCallOutcomeItemAddsACallLogCriterionWithItsCode()
        Dialogs.LogIn("Admin", "admin")
        Workspace.Open()
        Dim gui As SearchGUI = Nothing
        Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() gui = CType(RRdata.DisplayForms.ShowForm(GetType(SearchGUI), "Search"), SearchGUI))))
        Dim search As New Search With {.SearchFor = "Candidates", .SearchId = "S1"}
        Using form As New AddSearch(search)
            form.Show()
            Dim items = {form.Outcome1ToolStripMenuItem, form.Outcome2ToolStripMenuItem, form.Outcome3ToolStripMenuItem, form.Outcome4ToolStripMenuItem,
                         form.Outcome5ToolStripMenuItem, form.Outcome6ToolStripMenuItem, form.Outcome7ToolStripMenuItem, form.Outcome8ToolStripMenuItem}
            Dim codes = {0, 1, 3, 5, 7, 8, 9, 11}
            For i = 0 To items.Length - 1
                items(i).PerformClick()
                Dim added As SearchItem2 = gui.Controller.SearchItems(gui.Controller.SearchItems.Count - 1)
                Assert.Equal("CallLogs", added.SearchType)
                Assert.Equal(codes(i).ToString(), added.HitsCount)
                Assert.Equal(items(i).Text, added.StringValue)
            Next
            Assert.Equal("Do not call", form.Outcome8ToolStripMenuItem.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AddJoinsWithTheTickedDefaultOperator()
        Dialogs.LogIn("Admin", "admin")
        Workspace.Open()
        Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() RRdata.DisplayForms.ShowForm(GetType(SearchGUI), "Search"))))
        Using form As New AddSearch(New Search With {.SearchFor = "Candidates", .SearchId = "S2"})
            form.Show()
            form.RadioButton4.Checked = True
            form.RadioButton3.Checked = True
            form.Outcome1ToolStripMenuItem.PerformClick()
            form.Outcome2ToolStripMenuItem.PerformClick()
            Assert.Equal("CallLogs1 AND CallLogs2", form.RichTextBox1.Text)
        End Using
    End Sub
End Class
