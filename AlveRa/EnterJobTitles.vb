' Lets the user arrange job titles from the shared JobTitles table into named lists, shown in a
' tree with one node per list, one per sector found in RRdata.dtSectors, and one for titles that
' fit neither. Every edit (adding titles or lists, deleting, renaming, cut and paste, drag and
' drop) changes the underlying DataRows first and then calls PopulateTree to rebuild the whole
' tree from the data. The tree is never patched in place, so each handler looks its node back up
' by key after the rebuild. Node Tag values carry the node kind: -1 is the list root, -2 is the
' non-assigned root, 2 is a list, 3 is a sector and 0 is a job title. Handlers check these Tag
' values before acting.
Imports System.Windows.Forms
Imports System.Drawing
Imports DevExpress.XtraBars
Imports DevExpress.XtraRichEdit.Internal
Imports DevExpress.XtraBars.Docking2010.Base
Imports ComponentFactory.Krypton.Toolkit

Public Class EnterJobTitles
    ''' <summary>
    ''' Root for lists and sectors, rebuilt by every PopulateTree call; it is removed from the tree
    ''' when it has no children, but the field keeps the instance so Expand calls still work.
    ''' </summary>
    Dim topNode As TreeNode
    ''' <summary>
    ''' Root for job titles whose SectorId matches neither a list nor a sector row; it is also
    ''' removed from the tree when empty.
    ''' </summary>
    Dim unLabelled As TreeNode
    ''' <summary>
    ''' Only settings rows with Id 73 pass its filter, and BarButtonItem2 creates new lists with
    ''' that Id, so this view holds exactly the lists.
    ''' </summary>
    Dim dvSettings As DataView
    Dim dtSettings As DataTable
    ''' <summary>
    ''' Shared by AddTitleNodes, which resets its RowFilter for each parent, and by the Find calls
    ''' that reach the whole table through .Table.
    ''' </summary>
    Dim dvJobTitles As DataView
    Dim itemFont, labelFont As Drawing.Font
    ''' <summary>
    ''' Maps a sector key to its trimmed name, so each sector node is created once even when many
    ''' titles point at it.
    ''' </summary>
    Dim sectorNames As New Dictionary(Of String, String)
    ''' <summary>
    ''' Checked title nodes removed by the cut handler, kept until a paste assigns them a new
    ''' SectorId.
    ''' </summary>
    Dim cutNodes As New ArrayList

    Private Sub EnterJobTitles_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        itemFont = New Font("Tahoma", 8.75, FontStyle.Regular, GraphicsUnit.Point, 0)
        labelFont = New Font("Arial", 9.5, FontStyle.Regular, GraphicsUnit.Point, 0)
        BindingSource1.DataSource = RSObjectModel.Application.CustomTables
        BindingSource1.DataMember = "JobTitles"
        BindingSource1.Sort = "JobTitle ASC"
        ' A separate view from BindingSource1, so changing its RowFilter in AddTitleNodes does not
        ' disturb the binding's sort or filter.
        dvJobTitles = New DataView(RSObjectModel.Application.CustomTables.Tables("JobTitles"))
        dtSettings = RSObjectModel.Application.CustomTables.Tables("Settings")
        dvSettings = New DataView(dtSettings)
        dvSettings.RowFilter = "Id=73"
        PopulateTree()
        ' PopulateTree already collapses and expands; repeating it here has no extra effect on the
        ' freshly built tree.
        TreeView1.CollapseAll()
        topNode.Expand()
    End Sub

    Private Sub EnterJobTitles_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' The fonts are shared by every node through NodeFont, so they are disposed only when the
        ' form closes, not on each rebuild.
        If itemFont IsNot Nothing Then
            itemFont.Dispose()
            itemFont = Nothing
        End If
        If labelFont IsNot Nothing Then
            labelFont.Dispose()
            labelFont = Nothing
        End If
    End Sub


    Private Sub PopulateTree()
        Try
            ' The dictionary must be emptied together with the nodes, otherwise sectors seen in an
            ' earlier build would be skipped and disappear.
            sectorNames.Clear()
            TreeView1.Nodes.Clear()
            ' Clears any filter so the second loop in AddLabelNodes sees every job title.
            BindingSource1.RemoveFilter()
            topNode = New TreeNode("Job Title Lists ", 5, 5)
            topNode.Name = "Groups"
            topNode.Tag = -1
            topNode.ForeColor = Color.Blue
            topNode.NodeFont = labelFont
            TreeView1.Nodes.Add(topNode)
            unLabelled = New TreeNode("Non-Assigned Job Titles  ", 5, 5)
            unLabelled.Name = "NoGroups"
            unLabelled.Tag = -2
            unLabelled.ForeColor = Color.Blue
            unLabelled.NodeFont = labelFont
            TreeView1.Nodes.Add(unLabelled)
            AddLabelNodes(topNode)
            ' Sorting happens before empty roots are removed; the roots are added first so
            ' AddLabelNodes always has a parent to fill.
            TreeView1.Sort()
            TreeView1.CollapseAll()
            topNode.Expand()
            If topNode.Nodes.Count = 0 Then
                topNode.Remove()
            End If
            If unLabelled.Nodes.Count = 0 Then
                unLabelled.Remove()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' First adds every list row with its titles, then walks all job titles to find sector keys
    ''' that are not lists. For example, a title with SectorId "S7" and no settings row "S7" looks
    ''' up "S7" in dtSectors: if found, one sector node named from it is added with all titles for
    ''' "S7"; if not found, the title alone goes under the non-assigned root.
    ''' </summary>
    Private Sub AddLabelNodes(ByRef parentNode As TreeNode)
        Dim ro As DataRowView
        Dim dr As DataRow = Nothing
        Dim nd As TreeNode
        Dim node As TreeNode
        Try
            For Each ro In dvSettings
                nd = New TreeNode(ro("StrValue1").ToString, 1, 0)
                nd.Tag = 2
                nd.Name = ro(0).ToString
                nd.NodeFont = labelFont
                ' Lists always go under topNode, whichever node is passed in.
                topNode.Nodes.Add(nd)
                AddTitleNodes(nd)
            Next

            For Each ro In BindingSource1
                ' Rows.Find needs a primary key on the Settings table; a match means the title was
                ' already placed under its list by the first loop.
                dr = dtSettings.Rows.Find(ro("SectorId").ToString)
                If dr Is Nothing Then
                    ' A key already in sectorNames means its sector node and all its titles exist,
                    ' so later titles with the same key are skipped here.
                    If Not sectorNames.ContainsKey(ro("SectorId").ToString) Then
                        dr = RRdata.dtSectors.Rows.Find(ro("SectorId").ToString)
                        If dr Is Nothing Then
                            node = New TreeNode(ro("JobTitle").ToString, 4, 4)
                            node.Tag = 0
                            node.Name = ro(0).ToString
                            node.NodeFont = labelFont
                            unLabelled.Nodes.Add(node)
                        ElseIf dr.RowState <> DataRowState.Deleted Then
                            ' The key is recorded before AddTitleNodes so duplicates are caught on
                            ' later rows of the same loop.
                            sectorNames.Add(ro("SectorId").ToString, dr("Sector").ToString.Trim)
                            nd = New TreeNode(dr("Sector").ToString, 1, 0)
                            nd.Tag = 3
                            ' The sector node's Name is the sector row key, which AddTitleNodes
                            ' uses as the SectorId filter value.
                            nd.Name = dr(0).ToString
                            nd.NodeFont = labelFont
                            parentNode.Nodes.Add(nd)
                            AddTitleNodes(nd)
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Fills one parent with the titles whose SectorId equals the parent's Name; for Name "K12" the
    ''' filter becomes SectorId = 'K12'.
    ''' </summary>
    Private Sub AddTitleNodes(ByVal parentnode As TreeNode)
        Dim node As TreeNode
        Try
            dvJobTitles.RowFilter = String.Format("SectorId = '{0}'", parentnode.Name.ToString)
            For Each ro As DataRowView In dvJobTitles
                node = New TreeNode(ro("JobTitle").ToString, 4, 4)
                node.Tag = 0
                node.Name = ro(0).ToString
                node.NodeFont = labelFont
                parentnode.Nodes.Add(node)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub BarButtonItem1_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        Dim Id As String
        Dim Txt As String
        Dim newRow As DataRowView
        If TreeView1.SelectedNode Is Nothing Then
            KryptonMessageBox.Show("Please select a List to receive the new Job Title")
            Exit Sub
        End If
        ' The list root and title nodes cannot take a new title; lists, sectors and the
        ' non-assigned root can.
        Select Case CInt(TreeView1.SelectedNode.Tag)
            Case -1, 0
                KryptonMessageBox.Show("Please create or select a list before adding a Job Title", "New Job Title")
                Exit Sub
        End Select
        Id = TreeView1.SelectedNode.Name
        Txt = KryptonInputBox.Show("Please enter the name of the new Job Title", "New Job Title")
        If Not String.IsNullOrEmpty(Txt) Then
            ' AddNew goes through BindingSource1, so the row joins the JobTitles table once
            ' EndEdit commits it.
            newRow = BindingSource1.AddNew
            ' Column 0 holds the key that becomes the node Name, and FindNode later uses it to
            ' reveal the new title.
            newRow(0) = RSObjectModel.Application.Factory.GetStringKey
            newRow(1) = Txt
            ' The non-assigned root has no data row, so the title is stored with an empty SectorId
            ' instead of the node name.
            If Id = "NoGroups" Then
                newRow("SectorId") = ""
            Else
                newRow("SectorId") = Id
            End If
            newRow.EndEdit()
            ' The tree is rebuilt from data, and then every root is searched so the new title is
            ' scrolled into view and expanded.
            PopulateTree()
            For Each nd As TreeNode In TreeView1.Nodes
                FindNode(CStr(newRow.Item(0)), nd)
            Next
        End If
    End Sub

    Private Sub BarButtonItem7_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem7.ItemClick
        'delete checked titles
        Try
            ' Walks every root recursively, deleting data rows for checked nodes, and then
            ' rebuilds so the tree matches the data.
            For Each nd As TreeNode In TreeView1.Nodes
                DeleteNodes(nd)
            Next
            BindingSource1.EndEdit()
            PopulateTree()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Handles checked nodes by kind: titles and list rows are deleted, while checked sectors only
    ''' release their titles. Descent stops at a checked sector, because its titles lose their
    ''' SectorId instead of being deleted.
    ''' </summary>
    Private Sub DeleteNodes(ByRef nd As TreeNode)
        Dim dr As DataRow
        If nd.Checked Then
            Select Case CInt(nd.Tag)
                Case 0
                    dr = dvJobTitles.Table.Rows.Find(nd.Name.ToString)
                    If Not dr Is Nothing Then
                        dr.Delete()
                    End If
                Case 2
                    dr = dtSettings.Rows.Find(nd.Name.ToString)
                    If Not RRdata.dtAddIns Is Nothing Then
                        dr.Delete()
                    End If
                Case 3
                    RemoveSectorName(nd)
                    Exit Sub
            End Select
        End If
        For Each node As TreeNode In nd.Nodes
            DeleteNodes(node)
        Next
    End Sub

    Private Sub RemoveSectorName(ByRef nd As TreeNode)
        Dim rows() As DataRow
        Dim row As DataRow
        ' Selects titles in the full table, not through the filtered view, so every title under
        ' the sector is included.
        rows = RSObjectModel.Application.CustomTables.Tables("JobTitles").Select(String.Format("SectorId = '{0}'", nd.Name))
        For Each row In rows
            ' With DBNull as SectorId, the next rebuild finds neither a list nor a sector for
            ' these titles and puts them under the non-assigned root.
            row.Item("SectorId") = DBNull.Value
            row.EndEdit()
        Next
        BindingSource1.EndEdit()
    End Sub

    Private Sub BarButtonItem2_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick

        Dim listName As String
        listName = KryptonInputBox.Show("Please enter the name of the new List", "New List")
        If Not String.IsNullOrEmpty(listName) Then
            ' The new list is stored as a settings row; Id 73 makes it pass the dvSettings filter
            ' and appear under topNode on rebuild.
            Dim dr As DataRow = dtSettings.NewRow
            dr(0) = RSObjectModel.Application.Factory.GetStringKey
            dr("Id") = 73
            dr("Username") = "Admin"
            dr("StrValue1") = listName
            dr("UserId") = RRdata.userId
            dr("SettingDate") = Date.Now
            dr.EndEdit()
            dtSettings.Rows.Add(dr)
            PopulateTree()
            ' Only direct children of topNode are checked, since lists are always added there; the
            ' new list is selected so a following add targets it.
            For Each nd As TreeNode In topNode.Nodes
                If nd.Name.ToString = dr(0) Then
                    nd.EnsureVisible()
                    TreeView1.SelectedNode = nd
                End If
            Next
        End If

    End Sub

    Private Sub BarButtonItem3_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem3.ItemClick
        TreeView1.ExpandAll()
    End Sub

    Private Sub BarButtonItem4_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem4.ItemClick
        TreeView1.CollapseAll()
    End Sub

    Private Sub BarButtonItem5_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem5.ItemClick
        Try
            ' A new cut replaces any earlier one that was not pasted.
            cutNodes.Clear()
            For Each nd As TreeNode In TreeView1.Nodes
                CutItems(nd)
            Next
            ' Nodes are removed only after the recursive walk, so the collections being iterated
            ' do not change mid-walk.
            For Each nd As TreeNode In cutNodes
                nd.Remove()
            Next
            TreeView1.Refresh()
            TreeView1.CollapseAll()
            topNode.Expand()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try


    End Sub
    Private Sub CutItems(ByRef nd As TreeNode)
        ' Only checked job title nodes are collected; lists and sectors never pass this test.
        If nd.Checked And (nd.Tag = 0 Or nd.Tag = 1) Then
            cutNodes.Add(nd)
        End If
        For Each nde As TreeNode In nd.Nodes
            CutItems(nde)
        Next
    End Sub

    Private Sub BarButtonItem6_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem6.ItemClick
        Try
            Dim Id As String
            Dim dr As DataRow
            Dim sId As String
            ' Paste does nothing unless a cut has filled cutNodes; the selected node must be a
            ' list, a sector or the non-assigned root.
            If cutNodes.Count = 0 Then Exit Sub
            If TreeView1.SelectedNode Is Nothing Then
                KryptonMessageBox.Show("Please select a label for pasting Job Titles into")
                Exit Sub
            End If
            If TreeView1.SelectedNode.Tag = -1 Then
                KryptonMessageBox.Show("Please select or create a label in Job Title Lists")
                Exit Sub
            End If
            If TreeView1.SelectedNode.Tag = 0 Then
                KryptonMessageBox.Show("You cannot paste into a Job Title, select a Label")
                Exit Sub
            End If
            ' The first cut title is remembered so it can be revealed after the rebuild.
            Id = CType(cutNodes.Item(0), TreeNode).Name

            dr = Nothing
            ' The target node's Name becomes the new SectorId, which moves each title under that
            ' node on the next PopulateTree.
            sId = TreeView1.SelectedNode.Name
            For Each nd As TreeNode In cutNodes
                dr = dvJobTitles.Table.Rows.Find(nd.Name.ToString)
                If dr IsNot Nothing Then
                    dr("SectorId") = sId
                End If
            Next
            BindingSource1.EndEdit()
            PopulateTree()
            For Each nd As TreeNode In TreeView1.Nodes
                FindNode(Id, nd)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Recursively expands and scrolls to every node whose Name equals the key; the search does not
    ''' stop after the first match, so each root is searched.
    ''' </summary>
    Private Sub FindNode(ByVal skillId As String, ByRef node As TreeNode)
        If node.Name = skillId Then
            node.EnsureVisible()
            node.Expand()
            Exit Sub
        End If
        For Each nd As TreeNode In node.Nodes
            FindNode(skillId, nd)
        Next
    End Sub

    Private Sub TreeView1_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        Dim sourceNode As TreeNode
        Dim targetPoint As Point
        Dim targetNode As TreeNode
        Dim TitleId As String
        ' Retrieve the node being dragged to the new location.
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
            sourceNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
        Else
            Exit Sub
        End If
        ' Do not allow Label nodes to be dragged
        If sourceNode.Tag < 0 Or sourceNode.Tag > 0 Then
            Exit Sub
        End If
        TitleId = sourceNode.Name
        ' The drop position arrives in screen coordinates and must be converted to client
        ' coordinates before GetNodeAt.
        targetPoint = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
        ' Find the destination node.
        targetNode = CType(sender, TreeView).GetNodeAt(targetPoint)
        If targetNode Is Nothing Then
            Exit Sub
        End If
        ' Dropping on a title is rejected, so a title can only land on a container node.
        If targetNode.Tag = 0 Or targetNode.Tag = 1 Then
            Exit Sub
        End If
        ' Finds the title's row in the binding by its JobTitleId key and points it at the target
        ' node's Name; the tree itself is not moved but rebuilt.
        BindingSource1(BindingSource1.Find("JobTitleId", sourceNode.Name))("SectorId") = targetNode.Name
        BindingSource1.EndEdit()
        PopulateTree()
        For Each nd As TreeNode In TreeView1.Nodes
            FindNode(TitleId, nd)
        Next
    End Sub

    Private Sub TreeView1_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
        ' Move is accepted for anything entering the tree; the DragDrop handler does the real
        ' checks.
        e.Effect = DragDropEffects.Move
    End Sub

    Private Sub TreeView1_ItemDrag(sender As Object, e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
        ' Set the drag node and initiate the DragDrop.
        TreeView1.DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub


    Private Sub ExpandSelectedItemToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExpandSelectedItemToolStripMenuItem.Click
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        TreeView1.SelectedNode.ExpandAll()
    End Sub

    Private Sub ExpandAllItemsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExpandAllItemsToolStripMenuItem.Click
        TreeView1.ExpandAll()
    End Sub

    Private Sub CollapseAllItemsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CollapseAllItemsToolStripMenuItem.Click
        TreeView1.CollapseAll()
        topNode.Expand()
    End Sub

    Private Sub RenameSelectedItemToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RenameSelectedItemToolStripMenuItem.Click
        Dim nd As TreeNode = TreeView1.SelectedNode
        Dim dr As DataRow
        Dim newName As String
        If nd Is Nothing Then Exit Sub
        ' Only lists can be renamed, since only they are stored as editable settings rows.
        If nd.Tag <> 2 Then Exit Sub
        newName = KryptonInputBox.Show("Enter new name for selected item", "Rename Item")
        If String.IsNullOrEmpty(newName) Then Exit Sub
        ' The node Name is the settings row key, so the new name is written back to StrValue1 and
        ' shows after the rebuild.
        dr = dtSettings.Rows.Find(nd.Name)
        If Not dr Is Nothing Then
            dr.Item("StrValue1") = newName
            dr.EndEdit()
        End If
        PopulateTree()
    End Sub

    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        ' Pending edits are committed before the views are disposed and OK is returned to the
        ' caller.
        BindingSource1.EndEdit()
        dvJobTitles.Dispose()
        dvSettings.Dispose()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
