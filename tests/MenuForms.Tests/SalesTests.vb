' The sales jobs: the sales calls list made, ticked, saved and read back; a candidate put into the organiser's stages.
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

    ' Sales Calls: Hot List shows the user's hot list; a client dragged onto it is saved with the
    ' list under its own id when the tab is closed.
    <Fact>
    Public Sub AClientDroppedOnTheHotListIsSavedInTheCallListUnderItsId()
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, DisplayName, FirstName, LastName) Values ('HL1', 1, 'Hal Hot', 'Hal', 'Hot'), ('HL2', 1, 'Dot Drop', 'Dot', 'Drop')")
        RRdata.DataSave.SQLNonQuery("Insert Into HotLists (HotListId, ObjectId, Username, UserId, Type) Values ('HLK1', 'HL1', 'Admin', 'U1', 0)")
        InDocumentArea(Sub()
                           Dim calls = SalesCalls()
                           calls.Controller.GetHotList()
                           Dim onDragDrop = GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                           onDragDrop.Invoke(Grid(calls), {New DragEventArgs(New DataObject(DataFormats.CommaSeparatedValue, "0,HL2"), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)})
                           Dim page = CType(calls.Parent, Crownwood.DotNetMagic.Controls.TabPage)
                           Assert.Equal({"Do you want to save the current call list ?"}, Dialogs.Answering(Sub() Assert.True(Workspace.Controller.CloseTabPage(page))))
                           page.Dispose()
                       End Sub)
        Assert.Equal({"HL1", "HL2"}, RRdata.DataServer.SQLQuery("Select ObjectId From HotLists Where Type = 2 And Username = 'Admin' Order By ObjectId").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
    End Sub

    ' Organiser, as its drop handlers call the board's model (OrganiserMain's Load reaches the main
    ' window's default instance, so the form itself is not built here): a candidate dragged in joins
    ' the board unassigned, and its tile dropped on the Available stage is saved there.
    <Fact>
    Public Sub ACandidateDraggedIntoTheOrganiserIsSavedInTheStageItIsMovedTo()
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, DisplayName, FirstName, LastName) Values ('OR1', 2, 'Olga Org', 'Olga', 'Org')")
        Dim board As New OrganiserModel
        board.AddCandidate("OR1")
        Assert.Equal("UnAssigned", Stage("OR1"))
        Dim tiles = board.GetCandidates()
        Assert.Equal({"OR1:UnAssigned", ":PlacedNotStarted", ":Finishing", ":Onboarding", ":Available"}, tiles.Select(Function(t) t.ContactId & ":" & t.ItemEvent.ToString))
        board.UpdateCollectionsStatus(tiles.FindIndex(Function(t) t.ContactId = "OR1"), "Available")
        Assert.Equal("Available", Stage("OR1"))
        Assert.Equal(OrganiserModel.OrgEvent.Available, New OrganiserModel().GetCandidates().Single(Function(t) t.ContactId = "OR1").ItemEvent)
    End Sub

    ' A contact on two users' boards: moving or removing it on this login's board leaves the other
    ' user's board as it was.
    <Fact>
    Public Sub MovingOrRemovingACandidateChangesOnlyThisUsersBoard()
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, DisplayName, FirstName, LastName) Values ('OR2', 2, 'Otto Org', 'Otto', 'Org')")
        RRdata.DataSave.SQLNonQuery("Insert Into Collections (ListItemId, ObjectId, Username, ItemType, Status) Values ('OR2-B', 'OR2', 'Betty', 5, 'Onboarding')")
        Dim board As New OrganiserModel
        board.AddCandidate("OR2")
        Dim tiles = board.GetCandidates()
        board.UpdateCollectionsStatus(tiles.FindIndex(Function(t) t.ContactId = "OR2"), "Available")
        board.RemoveCandidate("OR2")
        Assert.Equal({"Betty:Onboarding"}, RRdata.DataServer.SQLQuery("Select Username, Status From Collections Where ItemType = 5 And ObjectId = 'OR2'").Rows.Cast(Of DataRow).Select(Function(r) r(0) & ":" & r(1)))
    End Sub

    Private Shared Function Stage(id As String) As String
        Return RRdata.DataServer.SQLQuery($"Select Status From Collections Where ItemType = 5 And Username = 'Admin' And ObjectId = '{id}'").Rows.Cast(Of DataRow).Single()(0).ToString
    End Function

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
