Imports System.Data
Imports DevExpress.XtraBars
Imports System.Windows.Forms.TreeNode
Imports ComponentFactory.Krypton.Toolkit
''' <summary>
''' Dialog that edits the Disciplines table as a tree. Node Tag marks the kind: -1 is the Discipline
''' Lists heading, -2 the Non Listed heading, 1 a list, 0 a discipline. A list or discipline node's
''' Name holds its row key from column 0.
''' </summary>
Public Class EnterDisciplines2
    Dim MenusController1 As MenusController
    Dim topNode As TreeNode, unLabelled As TreeNode
    Dim cutNodes As New ArrayList
    Dim itemFont As Font, labelFont As Font

    Private Sub EnterDisciplines2_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        MenusController1 = CType(RSObjectModel.Application.ActiveDocument.DataObject, MenusController)
        itemFont = New Font("Microsoft Sans Serif", 8.75, FontStyle.Regular, GraphicsUnit.Point, 0)
        labelFont = New Font("Arial", 9.5, FontStyle.Regular, GraphicsUnit.Point, 0)
        BindingSource1.DataSource = RSObjectModel.Application.CustomTables
        BindingSource1.DataMember = "Disciplines"
        ' The tree is built from separate DataViews, so its order comes from TreeView1.Sort, not
        ' from this sort.
        BindingSource1.Sort = "Discipline ASC"
        PopulateTree()

    End Sub

    ''' <summary>
    ''' Rebuilds every node from the table. Any node reference held from before the call belongs to
    ''' the old tree, so callers find nodes again by key afterwards.
    ''' </summary>
    Private Sub PopulateTree()

        TreeView1.Nodes.Clear()
        BindingSource1.RemoveFilter() 'Clear filter if set by Invoicing

        topNode = New TreeNode("Discipline Lists ", 2, 2)
        topNode.Name = "Groups"
        topNode.Tag = -1
        topNode.ForeColor = Color.Blue
        topNode.NodeFont = labelFont
        TreeView1.Nodes.Add(topNode)
        unLabelled = New TreeNode("Non Listed Disciplines ", 2, 2)
        unLabelled.Name = "NoGroups"
        unLabelled.Tag = -2
        unLabelled.ForeColor = Color.Blue
        unLabelled.NodeFont = labelFont
        TreeView1.Nodes.Add(unLabelled)
        ' Lists must be added before disciplines, because AddDisciplineNodes finds each parent
        ' among the list nodes already under topNode.
        AddLabelNodes(topNode)
        AddDisciplineNodes()

        TreeView1.Sort()

        TreeView1.CollapseAll()
        topNode.Expand()
        unLabelled.Expand()

        ' Empty headings are removed after expanding. topNode and unLabelled still refer to them,
        ' so later calls on these fields do not fail.
        If topNode.Nodes.Count = 0 Then
            TreeView1.Nodes("Groups").Remove()
        End If
        If unLabelled.Nodes.Count = 0 Then
            TreeView1.Nodes("NoGroups").Remove()
        End If

    End Sub

    Private Sub AddDisciplineNodes()

        Dim dv As New DataView(RSObjectModel.Application.CustomTables.Tables("Disciplines"))
        dv.RowFilter = "DiscType=0"
        Dim parentNode As TreeNode

        For Each drv As DataRowView In dv
            If drv.Row.IsNull("ParentId") Then
                unLabelled.Nodes.Add(NewNode(drv(0), drv("Discipline").ToString))
            Else
                ' A ParentId that matches no list, such as the key of a deleted list, puts the
                ' discipline under Non Listed.
                parentNode = FindListNode(drv("ParentId").ToString, topNode)
                If parentNode Is Nothing Then
                    unLabelled.Nodes.Add(NewNode(drv(0), drv("Discipline").ToString))
                Else
                    parentNode.Nodes.Add(NewNode(drv(0), drv("Discipline").ToString))
                End If
            End If
        Next
        dv.Dispose()

    End Sub

    Private Function NewNode(Id As String, text As String) As TreeNode

        NewNode = New TreeNode(text) With {.Tag = 0, .ImageIndex = 3, .SelectedImageIndex = 3, .ForeColor = Color.DimGray, .Name = Id, .NodeFont = itemFont}

    End Function

    Private Sub AddLabelNodes(ByRef parentNode As TreeNode)

        Dim dv As New DataView(RSObjectModel.Application.CustomTables.Tables("Disciplines"))
        dv.RowFilter = "DiscType=1"
        Dim tn As TreeNode

        For Each drv As DataRowView In dv
            tn = New TreeNode(drv("Discipline").ToString, 1, 0)
            tn.Tag = 1
            tn.Name = drv(0)
            tn.NodeFont = labelFont
            parentNode.Nodes.Add(tn)
        Next
        dv.Dispose()

    End Sub

    ''' <summary>
    ''' Depth-first search that returns the first node whose Name equals Id, including the starting
    ''' node itself.
    ''' </summary>
    Private Function FindListNode(ByVal Id As String, ByRef node As TreeNode) As TreeNode

        If node.Name = Id Then
            Return node
        End If

        Dim resultNode As TreeNode
        For Each tn As TreeNode In node.Nodes
            resultNode = FindListNode(Id, tn)
            If Not resultNode Is Nothing Then Return resultNode
        Next tn
        Return Nothing

    End Function

    Private Sub BarButtonItem1_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem1.ItemClick

        If TreeView1.SelectedNode Is Nothing Then
            KryptonMessageBox.Show("Please select a label for pasting Disciplines into")
            Exit Sub
        End If

        Dim DiscType As Integer = 0
        'Must be in either the NoLabels heading, or in a Discipline List
        Select Case CInt(TreeView1.SelectedNode.Tag)
            Case -1, 0
                KryptonMessageBox.Show("Please create or select a list before adding a Discipline", "New Discipline")
                Exit Sub
        End Select
        ' The selected node's Name becomes ParentId. A value that matches no list places the
        ' discipline under Non Listed when the tree is rebuilt.
        Dim ParentId As String = TreeView1.SelectedNode.Name

        Dim msg As String = KryptonInputBox.Show("Please enter the name of the new Discipline", "New Discipline")
        If String.IsNullOrEmpty(msg.Trim) Then Exit Sub

        Dim dt As DataTable = RSObjectModel.Application.CustomTables.Tables("Disciplines")
        Dim dr As DataRow = dt.NewRow
        dr(0) = RSObjectModel.Application.Factory.GetStringKey
        dr(1) = msg.Trim
        dr("DiscType") = DiscType
        dr("ParentId") = ParentId
        dt.Rows.Add(dr)
        PopulateTree()
        For Each tn As TreeNode In TreeView1.Nodes
            FindNode(dr(0), tn)
        Next
    End Sub

    Private Sub BarButtonItem2_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem2.ItemClick

        Dim DiscType As Integer = 1
        Dim msg As String = KryptonInputBox.Show("Please enter the name of the new List", "New List")
        If String.IsNullOrEmpty(msg.Trim) Then Exit Sub
        Dim dt As DataTable = RSObjectModel.Application.CustomTables.Tables("Disciplines")
        Dim dr As DataRow = dt.NewRow
        dr(0) = RSObjectModel.Application.Factory.GetStringKey
        dr(1) = msg.Trim
        dr("DiscType") = DiscType
        dr("ParentId") = Nothing
        dt.Rows.Add(dr)
        PopulateTree()
        ' Only direct children of topNode are scanned, since lists are never nested.
        For Each tn As TreeNode In topNode.Nodes
            If tn.Name = dr(0) Then
                TreeView1.SelectedNode = tn
            End If
        Next
    End Sub

    Private Sub BarButtonItem3_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem3.ItemClick

        TreeView1.ExpandAll()

    End Sub

    Private Sub BarButtonItem4_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem4.ItemClick

        TreeView1.CollapseAll()
        topNode.Expand()

    End Sub

    Private Sub BarButtonItem5_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem5.ItemClick

        Try
            cutNodes.Clear()
            ' Checked disciplines are collected first and removed afterwards. Removing nodes while
            ' enumerating a Nodes collection would change the collection during the loop.
            For Each tn As TreeNode In TreeView1.Nodes
                CutItems(tn)
            Next

            For Each tn As TreeNode In cutNodes
                ' Removal only hides the nodes. Their rows are untouched until Paste, so any
                ' rebuild before Paste shows them again.
                tn.Remove()
            Next

            TreeView1.Refresh()
            TreeView1.CollapseAll()
            topNode.Expand()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub CutItems(ByRef nd As TreeNode)
        If nd.Checked And nd.Tag = 0 Then
            cutNodes.Add(nd)
        End If
        For Each tn As TreeNode In nd.Nodes
            CutItems(tn)
        Next
    End Sub

    Private Sub BarButtonItem6_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem6.ItemClick

        Try
            If cutNodes.Count = 0 Then Exit Sub
            If TreeView1.SelectedNode Is Nothing Then
                KryptonMessageBox.Show("Please select a label for pasting Disciplines into")
                Exit Sub
            End If
            If TreeView1.SelectedNode.Tag = -1 Then
                KryptonMessageBox.Show("Please select or create a label in Disciplines Lists")
                Exit Sub
            End If
            If TreeView1.SelectedNode.Tag = 0 Then
                KryptonMessageBox.Show("You cannot paste into a Discipline, select a Label")
                Exit Sub
            End If

            ' After the rebuild, only the first pasted discipline is scrolled into view.
            Dim disciplineId As String = CType(cutNodes(0), TreeNode).Name
            Dim dr As DataRow = Nothing
            Dim parentId As String = TreeView1.SelectedNode.Name

            For Each tn As TreeNode In cutNodes
                ' Rows.Find needs a primary key on the Disciplines table.
                dr = RSObjectModel.Application.CustomTables.Tables("Disciplines").Rows.Find(tn.Name.ToString)
                If Not dr Is Nothing Then
                    dr("ParentId") = parentId
                End If
            Next

            BindingSource1.EndEdit()
            PopulateTree()

            For Each tn As TreeNode In TreeView1.Nodes
                FindNode(disciplineId, tn)
            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub FindNode(ByVal disciplineId As String, ByRef node As TreeNode)

        If node.Name = disciplineId Then
            node.EnsureVisible()
            node.Expand()
        Else
            For Each tn As TreeNode In node.Nodes
                FindNode(disciplineId, tn)
            Next
        End If

    End Sub

    Private Sub BarButtonItem7_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem7.ItemClick

        Try
            If TreeView1.SelectedNode Is Nothing Then Exit Sub
            If CInt(TreeView1.SelectedNode.Tag) <> 0 Then
                KryptonMessageBox.Show("Please select a Discipline")
                Exit Sub
            End If

            Dim disciplineId As String = TreeView1.SelectedNode.Name
            Dim msg As String = KryptonInputBox.Show("Please edit the selected Discipline", "Edit Discipline Name", TreeView1.SelectedNode.Text)
            If String.IsNullOrEmpty(msg) Then Exit Sub

            ' The node text changes even when no matching row is found below.
            TreeView1.SelectedNode.Text = msg
            Dim dr As DataRow = RSObjectModel.Application.CustomTables.Tables("Disciplines").Rows.Find(disciplineId)
            If dr Is Nothing Then Exit Sub
            dr("Discipline") = msg
            dr.EndEdit()
            BindingSource1.EndEdit()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub BarButtonItem8_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItem8.ItemClick

        Try
            ' Checked disciplines and checked lists are deleted. Disciplines of a deleted list
            ' keep its key as ParentId and appear under Non Listed on rebuild, because the default
            ' DataView filter skips deleted rows.
            For Each tn As TreeNode In TreeView1.Nodes
                DeleteNodes(tn)
            Next

            BindingSource1.EndEdit()
            PopulateTree()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub DeleteNodes(ByRef nd As TreeNode)
        Dim dr As DataRow
        If nd.Checked Then
            Select Case CInt(nd.Tag)
                Case 0, 1
                    dr = RSObjectModel.Application.CustomTables.Tables("Disciplines").Rows.Find(nd.Name.ToString)
                    If Not dr Is Nothing Then dr.Delete()
            End Select
        End If
        ' Children are visited even when their parent was deleted, so checked disciplines inside a
        ' checked list are deleted as well.
        For Each tn As TreeNode In nd.Nodes
            DeleteNodes(tn)
        Next
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        BindingSource1.EndEdit()
        MenusController1 = Nothing
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub TreeView1_DragDrop(sender As Object, e As DragEventArgs) Handles TreeView1.DragDrop

        ' The format name is the full type name of the node passed to DoDragDrop in ItemDrag.
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
            Dim sourceNode As TreeNode = e.Data.GetData("System.Windows.Forms.TreeNode")
            Dim point As Point = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
            Dim targetNode As TreeNode = CType(sender, TreeView).GetNodeAt(point)
            If Not targetNode Is Nothing Then
                ' Only disciplines can be moved, and never onto the Discipline Lists heading or a discipline.
                If sourceNode.Tag <> 0 Then Exit Sub
                If targetNode.Tag = -1 OrElse targetNode.Tag = 0 Then Exit Sub
                BindingSource1(BindingSource1.Find("DisciplineId", sourceNode.Name))("ParentId") = targetNode.Name
                ' On the Non Listed heading, the ParentId set just above is replaced by Nothing.
                If targetNode.Tag = -2 Then BindingSource1(BindingSource1.Find("DisciplineId", sourceNode.Name))("ParentId") = Nothing
                BindingSource1.EndEdit()
                PopulateTree()
                For Each tn As TreeNode In TreeView1.Nodes
                    ' sourceNode belongs to the old tree, but its Name is still the row key used
                    ' to find the rebuilt node.
                    FindNode(sourceNode.Name, tn)
                Next
            End If
        End If

    End Sub

    Private Sub TreeView1_DragEnter(sender As Object, e As DragEventArgs) Handles TreeView1.DragEnter

        ' The move is always offered here. The rules are checked only in DragDrop.
        e.Effect = DragDropEffects.Move

    End Sub

    Private Sub TreeView1_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles TreeView1.ItemDrag

        TreeView1.DoDragDrop(e.Item, DragDropEffects.Move)

    End Sub

    Private Sub ExpandAllItemsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExpandAllItemsToolStripMenuItem.Click

        TreeView1.ExpandAll()

    End Sub

    Private Sub CollapseAllItemsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CollapseAllItemsToolStripMenuItem.Click

        TreeView1.CollapseAll()
        topNode.Expand()

    End Sub

    Private Sub RenameSelectedItemToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RenameSelectedItemToolStripMenuItem.Click

        BarButtonItem7.PerformClick()

    End Sub

End Class
