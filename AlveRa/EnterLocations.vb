' A form for editing a two-level list of locations and their sub-locations, held in the
' application's custom tables. On load it binds one source to the Locations table and, only if a
' SubLocations table exists, a second source to SubLocations, then builds the tree from them. Each
' top-level node carries its location ID in Tag and an empty Name. Each child node carries its
' sub-location ID in Tag and its parent location ID in Name, and the handlers use an empty or
' non-empty Name to tell the two levels apart. Every add or delete rebuilds the whole tree, so
' node references taken before a change no longer belong to the tree.
Imports System.IO
Imports System.Deployment.Application

Public Class EnterLocations
    ''' <summary>
    ''' Set once on load; when False, AddSubLocations adds no children and the add-sub-location
    ''' handler adds no row even after its prompt.
    ''' </summary>
    Private hasSubLocations As Boolean
    Private itemFont As Font
    Private LocationFont As Font

    Private Sub EnterLocations_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ShowHelp()
        itemFont = New Font("Tahoma", 8.75, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        LocationFont = New Font("Arial", 9.5, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        TreeView1.Font = New Font("Arial", 9.5, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        ' The sort stays on the source, so every rebuild lists locations alphabetically.
        BindingSource1.DataSource = RSObjectModel.Application.CustomTables
        BindingSource1.DataMember = "Locations"
        BindingSource1.Sort = "Location ASC"
        If RSObjectModel.Application.CustomTables.Tables.Contains("SubLocations") Then
            BindingSource2.DataSource = RSObjectModel.Application.CustomTables
            BindingSource2.DataMember = "SubLocations"
            BindingSource2.Sort = "SubLocation ASC"
            hasSubLocations = True
        Else
            hasSubLocations = False
        End If
        ' This must follow the binding setup, because PopulateTree enumerates BindingSource1 and
        ' relies on hasSubLocations being set.
        PopulateTree()
        TreeView1.CollapseAll()
    End Sub

    Private Sub ShowHelp()
        Dim hfl As String
        ' The docs are kept under the program folder. If the file is missing the help box stays empty.
        hfl = RRdata.programFolder & "EVRORO\RSClient"
        hfl = hfl & "\Docs\LocationsHelp.rtf"
        If File.Exists(hfl) Then RichTextBox1.LoadFile(hfl)
    End Sub

    Private Sub PopulateTree()
        Dim tn As TreeNode
        Try
            TreeView1.Nodes.Clear()
            ' The first column is taken as the location ID; it becomes Tag and is later used to
            ' filter sub-locations and to find the row to delete.
            For Each drv As DataRowView In BindingSource1
                tn = New TreeNode(drv("Location").ToString, 0, 0)
                tn.Tag = drv(0).ToString
                tn.NodeFont = LocationFont
                ' An empty Name is what marks a node as a Location for the add, delete and
                ' priority handlers.
                tn.Name = ""
                TreeView1.Nodes.Add(tn)
                AddSubLocations(tn)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub AddSubLocations(ByRef nd As TreeNode)
        Dim tn As TreeNode
        Try
            If hasSubLocations Then
                ' Filters children by parent ID, so a Tag of L7 gives LocationId = 'L7'. The
                ' filter remains on BindingSource2 after this call, which is why the delete
                ' handler clears it before searching.
                BindingSource2.Filter = String.Format("LocationId = '{0}'", nd.Tag)
                If BindingSource2.Count = 0 Then Exit Sub
                For Each drv As DataRowView In BindingSource2
                    tn = New TreeNode(drv("SubLocation"), 1, 1)
                    tn.Tag = drv(0)
                    ' A non-empty Name marks a sub-location, and because TreeView Nodes.Find
                    ' matches on Name, it also lets all children of one location be found by that
                    ' location's ID.
                    tn.Name = nd.Tag
                    tn.NodeFont = itemFont
                    nd.Nodes.Add(tn)
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub BarButtonItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        Dim resp As String, drv As DataRowView
        resp = InputBox("Please enter a new Location or Cancel")
        If String.IsNullOrEmpty(resp) Then Exit Sub
        ' New rows are filled by position: column 0 gets a fresh key, column 1 gets the name, and
        ' column 2 gets Collation 0 (no priority) when that column exists.
        drv = CType(BindingSource1.AddNew, DataRowView)
        drv(0) = RSObjectModel.Application.Factory.GetStringKey 'location ID
        drv(1) = resp
        If RRdata.dtLocations.Columns.Contains("Collation") = True Then drv(2) = 0
        drv.EndEdit()
        PopulateTree()
        ' After the rebuild, the new location is located among the top-level nodes by its ID and
        ' selected.
        For Each nd As TreeNode In TreeView1.Nodes
            If nd.Tag = drv(0) Then
                TreeView1.SelectedNode = nd
                Exit For
            End If
        Next
    End Sub

    Private Sub BarButtonItem2_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        If TreeView1.SelectedNode IsNot Nothing Then
            If Not String.IsNullOrEmpty(TreeView1.SelectedNode.Name) Then
                MessageBox.Show("You cannot add a Sub Location to another Sub Location")
            Else
                Dim LocationID As String, SubLocation As String, drv As DataRowView
                Dim nds() As TreeNode
                LocationID = TreeView1.SelectedNode.Tag
                SubLocation = InputBox("Please enter a Sub Location for " & TreeView1.SelectedNode.Text & " or Cancel")
                If hasSubLocations AndAlso Not String.IsNullOrEmpty(SubLocation) Then
                    ' Column order here is ID, sub-location text, then parent location ID, which
                    ' AddSubLocations later filters on.
                    drv = CType(BindingSource2.AddNew, DataRowView)
                    drv(0) = RSObjectModel.Application.Factory.GetStringKey 'Sublocation ID
                    drv(1) = SubLocation
                    drv(2) = TreeView1.SelectedNode.Tag
                    drv.EndEdit()
                    PopulateTree()
                    ' Everything is collapsed and then only the parent is expanded, so the new
                    ' child is visible.
                    TreeView1.CollapseAll()
                    For Each nd As TreeNode In TreeView1.Nodes
                        If nd.Tag = LocationID Then
                            nd.Expand()
                            Exit For
                        End If
                    Next
                    ' Searching Name with children included returns every sub-location of this
                    ' location. The first one whose text equals the entered value is selected, so
                    ' with duplicate names the earlier one in the array wins.
                    nds = TreeView1.Nodes.Find(LocationID, True)
                    If nds.Length > 0 Then
                        For Each nd As TreeNode In nds
                            If nd.Text = SubLocation Then
                                TreeView1.SelectedNode = nd
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub BarButtonItem5_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem5.ItemClick
        TreeView1.ExpandAll()
    End Sub

    Private Sub BarButtonItem6_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem6.ItemClick
        TreeView1.CollapseAll()
    End Sub

    Private Sub BarButtonItem7_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem7.ItemClick
        If TreeView1.SelectedNode IsNot Nothing Then
            Dim nd As TreeNode, idx As Integer
            nd = TreeView1.SelectedNode
            If String.IsNullOrEmpty(nd.Name) Then 'Location
                If MessageBox.Show("Are you sure you want to delete the Location " & TreeView1.SelectedNode.Text & " ?",
                                "Delete Location", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
                ' Clearing the filter lets Find search the whole table, whatever filter was left
                ' from earlier.
                BindingSource1.RemoveFilter()
                idx = BindingSource1.Find("LocationId", nd.Tag.ToString)
                BindingSource1.Remove(BindingSource1.Item(idx))
                BindingSource1.EndEdit()
            Else 'delete SubLocation
                If MessageBox.Show("Are you sure you want to delete the Sub Location " & TreeView1.SelectedNode.Text & " ?",
                                "Delete Sub Location", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
                ' BindingSource2 still carries the filter from the last AddSubLocations call,
                ' which would hide rows of other locations from Find.
                BindingSource2.RemoveFilter()
                idx = BindingSource2.Find("SubLocationId", nd.Tag)
                BindingSource2.Remove(BindingSource2.Item(idx))
                BindingSource2.EndEdit()
            End If
            ' Rebuilding the tree drops the deleted node; the selection is not restored.
            PopulateTree()
        End If
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        RichTextBox1.Dispose()
        BindingSource1.Dispose()
        BindingSource2.Dispose()
        Me.Close()
    End Sub

    Private Sub BarButtonItem3_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem3.ItemClick
        ' Priority applies only to top-level nodes and only when a Collation column exists. It
        ' sets Collation to 1 on the row found by primary key from the node's Tag.
        If RSObjectModel.Application.CustomTables.Tables("Locations").Columns.Contains("Collation") = True Then
            If TreeView1.SelectedNode IsNot Nothing AndAlso String.IsNullOrEmpty(TreeView1.SelectedNode.Name) Then
                Dim dr = RRdata.dtLocations.Rows.Find(TreeView1.SelectedNode.Tag)
                If dr IsNot Nothing Then
                    dr("Collation") = 1
                    dr.EndEdit()
                    MessageBox.Show("Location " & TreeView1.SelectedNode.Text & " has priority in the list")
                End If
            End If
        End If
    End Sub

    Private Sub BarButtonItem4_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem4.ItemClick
        If RSObjectModel.Application.CustomTables.Tables("Locations").Columns.Contains("Collation") = True Then
            If TreeView1.SelectedNode IsNot Nothing AndAlso String.IsNullOrEmpty(TreeView1.SelectedNode.Name) Then
                Dim dr = RRdata.dtLocations.Rows.Find(TreeView1.SelectedNode.Tag)
                If dr IsNot Nothing Then
                    ' Clearing priority sets Collation back to 0, the same value new locations
                    ' receive on creation; if no row matches the Tag, nothing changes and no
                    ' message is shown.
                    dr("Collation") = 0
                    dr.EndEdit()
                    MessageBox.Show("Location " & TreeView1.SelectedNode.Text & " list priority cancelled")
                End If
            End If
        End If
    End Sub
End Class
