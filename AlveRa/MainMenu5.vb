''' <summary>
''' The main menu in the side area: an explorer entry raises MainMenuClick with its Form1.ShowForm
''' index; an add-in's entry (Application.MainMenuItems) clicks that item.
''' </summary>
Public Class MainMenu5

    ''' <summary>
    ''' Index is the integer tag of an explorer node, e.g. 6 for Candidates.
    ''' </summary>
    Public Event MainMenuClick(ByVal Index As Integer)

    Private Sub MainMenu5_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim explorers As New Dictionary(Of String, Integer) From {
            {"Clients", 0}, {"Candidates", 6}, {"Companies", 1}, {"Vacancies", 2}, {"CVs", 3},
            {"Documents", 7}, {"Basic Contacts", 8}, {"Leads", 9}, {"LinkedIn", 10}, {"Help", 5}}
        For Each entry In explorers
            TreeView1.Nodes.Add(New TreeNode(entry.Key) With {.Tag = entry.Value})
        Next
        For Each item As RSObjectModel.MainMenuItem In RSObjectModel.Application.MainMenuItems
            AddItem(item)
        Next
        ' Items added to the collection after load are appended through OnItemAdded, so add-ins
        ' registered later still get a node.
        AddHandler RSObjectModel.Application.MainMenuItems.OnItemCollectionAdd, AddressOf OnItemAdded
    End Sub

    Private Sub OnItemAdded(collection As RSObjectModel.CollectionBase, e As RSObjectModel.ItemEventArgs)
        If TypeOf e.Item Is RSObjectModel.MainMenuItem Then AddItem(CType(e.Item, RSObjectModel.MainMenuItem))
    End Sub

    Private Sub AddItem(item As RSObjectModel.MainMenuItem)
        TreeView1.Nodes.Add(New TreeNode(item.Name) With {.Tag = item})
    End Sub

    Private Sub TreeView1_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        ' The node's tag decides the action: an add-in item gets its own Click with its Tag, any
        ' other tag is the boxed integer from the explorers table.
        If TypeOf e.Node.Tag Is RSObjectModel.MainMenuItem Then
            Dim item As RSObjectModel.MainMenuItem = CType(e.Node.Tag, RSObjectModel.MainMenuItem)
            item.Click(item.Tag)
        Else
            ' CInt unboxes the explorer's index; it would fail on a tag of any other type.
            RaiseEvent MainMenuClick(CInt(e.Node.Tag))
        End If
    End Sub
End Class
