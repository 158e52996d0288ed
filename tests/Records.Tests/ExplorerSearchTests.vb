' The Contacts explorer's search as its search box runs it: the box wide enough to see, the list
' filled without an error, in name order, with the record keys out of sight.
<Collection("Server")>
Public Class ExplorerSearchTests
    Public Sub New(server As ServerFixture)
        Workspace.Ready()
    End Sub

    <Fact>
    Public Sub ClientsFoundByPartOfTheirNameAreListedInNameOrder()
        For Each first In {"Zoe", "Adam"}
            Workspace.NewContact(1, first, "Seeker")
            Workspace.CloseActive()
        Next
        Dim view = Workspace.Contacts
        Dim seen = Workspace.Answering(Sub()
                                           view.ClientSelect()
                                           Workspace.Raise(view, "ToolStripMenuItem15_Click")
                                           view.ToolStripTextBox1.Text = "eeke"
                                           Workspace.Raise(view, "Textbox1_KeyUp", Workspace.Enter())
                                       End Sub)
        Assert.Empty(seen)
        Assert.True(view.ToolStripTextBox1.GetPreferredSize(Drawing.Size.Empty).Width >= 100, "the search box is laid out too narrow to see")
        Assert.Equal({"Adam Seeker", "Zoe Seeker"}, view.DataGrid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("DisplayName").Value.ToString()))
        Assert.False(view.DataGrid.Columns("ContactId").Visible)
    End Sub
End Class
