' The sales calls job: the call list made from the clients, a call ticked, the list saved and read back.
<Collection("Server")>
Public Class SalesTests
    Public Sub New(server As ServerFixture)
        RRdata.sLogInName = "Admin"
        RRdata.userId = "U1"
        RSObjectModel.Application.LoginName = "Admin"
    End Sub

    ' Sales Calls: Show List lists the clients; a click on Called ticks one, closing the tab saves the
    ' list (Called as Type 3), and the next Sales Calls tab lists it again.
    <Fact>
    Public Sub TheClientsShownAreSavedAsTheCallListWithTheCallsMade()
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, DisplayName, FirstName, LastName) Values ('SC1', 1, 'Sam Seller', 'Sam', 'Seller')")
        InDocumentArea(Sub()
                           Dim calls = SalesCalls()
                           Assert.Empty(Grid(calls).Rows)
                           Assert.Equal({"This will show all Clients in the database - Continue ?"}, Dialogs.Answering(Sub() calls.Controller.ShowClients()))
                           Dim row = Sam(calls)
                           Dim click = GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                           click.Invoke(Grid(calls), {New DataGridViewCellEventArgs(Grid(calls).Columns("Check1").Index, row.Index)})
                           Dim page = CType(calls.Parent, Crownwood.DotNetMagic.Controls.TabPage)
                           Assert.Equal({"Do you want to save the current call list ?"}, Dialogs.Answering(Sub() Assert.True(Workspace.Controller.CloseTabPage(page))))
                           page.Dispose()
                           row = Sam(SalesCalls())
                           Assert.Equal({"Sam", "True"}, {row.Cells("FirstName").Value.ToString, row.Cells("Check1").Value.ToString})
                       End Sub)
        Assert.Equal("3", RRdata.DataServer.SQLQuery("Select Type From HotLists Where ObjectId = 'SC1' And Username = 'Admin'").Rows.Cast(Of DataRow).Single()(0).ToString)
    End Sub

    ' Clients (tool strip) > Sales Calls; the Clients page stays open as the desktop tab does.
    Private Shared Function SalesCalls() As CallList
        Dim menu = CType(RRdata.DisplayForms.ShowForm(GetType(ClientsMenu), "ClientsMenu"), ClientsMenu)
        CType(menu.TreeView1.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "Sales Calls").Tag, Action)()
        Return CType(RSObjectModel.Application.ActiveDocument.Inspector, CallList)
    End Function

    Private Shared Function Grid(calls As CallList) As DataGridView
        Return CType(calls.TabControl1.TabPages(0).Controls(0), ClientCallList).DataGridView1
    End Function

    Private Shared Function Sam(calls As CallList) As DataGridViewRow
        Return Grid(calls).Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells("ContactId").Value.ToString = "SC1")
    End Function
End Class
