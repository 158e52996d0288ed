''' <summary>
''' Shows a folder hierarchy in a tree and a list of main folder names in a combo box, and reports
''' the user's choices to the hosting code through events. Callers build the tree with AddFolder and
''' name the parent by its text, so a parent must be added before its children. ClearTree empties
''' the tree. Pressing on a node raises FolderSelected and starts a drag of its name. Choosing a
''' combo entry raises MainFolderSelected with its text and index.
''' </summary>
Public Class OutlookPanel

    Event FolderSelected(ByVal Name As String)
    Event ImportClicked()
    Event MainFolderSelected(ByVal Name As String, ByVal index As Integer)

    Private Sub OutlookPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The tree's node paths join names with commas instead of the default backslash.
        Me.TreeView1.PathSeparator = ","
    End Sub
    Sub AddFolder(ByVal Root As String, ByVal Folder As String)
        AddToTree(Me.TreeView1, Root, Folder)
        TreeView1.ExpandAll()
    End Sub
    Sub AddMainFolder(ByVal folder As String)
        Me.ComboBox1.Items.Add(folder)
    End Sub
    Sub NoButtons()
    End Sub
    Sub ClearTree()
        Me.TreeView1.Nodes.Clear()
    End Sub

    Private Sub AddToTree(ByVal Tree As System.Windows.Forms.TreeView, ByVal sRootName As String, ByVal sNewNode As String)
        Dim Node As TreeNode
        Dim tn As New TreeNode

        Try

            tn.Text = sNewNode
            tn.Tag = sNewNode
            Tree.BeginUpdate()

            ' An empty root name makes the folder a top-level node.
            If sRootName = "" Then
                Tree.Nodes.Add(tn)
                Tree.EndUpdate()

                Exit Sub
            End If

            ' Each top-level subtree is searched in order, and the first node whose tag equals the
            ' root name gets the new child, so with duplicate names the earlier node wins. If no
            ' node matches, the folder is dropped without an error.
            For Each Node In Tree.Nodes
                Dim ChildNode As TreeNode

                ChildNode = FindNode(Node, sRootName)
                If Not (ChildNode Is Nothing) Then
                    Tree.SelectedNode = ChildNode
                    Tree.SelectedNode.Nodes.Add(tn)
                    Node.Expand()
                    Tree.EndUpdate()
                    Exit Sub
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Tree.EndUpdate()
    End Sub

    Private Function FindNode(ByVal Node As TreeNode, ByVal Item As String) As TreeNode
        FindNode = Nothing
        Dim ChildNodes As TreeNodeCollection = Node.Nodes
        ' The node itself is checked first, then its children, depth first.
        If Node.Tag = Item Then
            Return Node
        End If

        If Not ChildNodes Is Nothing Then
            For Each ChildNode As TreeNode In ChildNodes
                If ChildNode.Tag = Item Then
                    Return ChildNode
                End If
                Dim RtnNode As TreeNode = FindNode(ChildNode, Item)
                If Not (RtnNode Is Nothing) Then
                    Return RtnNode
                End If
            Next
            Return Nothing
        End If
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        RaiseEvent ImportClicked()
    End Sub

    Private Sub TreeView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDown
        Dim s As String
        If Me.TreeView1.GetNodeAt(New Point(e.X, e.Y)) Is Nothing Then Exit Sub
        s = CType((Me.TreeView1.GetNodeAt(New Drawing.Point(e.X, e.Y)).Tag), String)
        RaiseEvent FolderSelected(s)


        Dim da As New DataObject(DataFormats.StringFormat, s)
        ' A copy drag starts on every press over a node, after FolderSelected has run, and carries
        ' the folder name as plain text.
        DoDragDrop(da, DragDropEffects.Copy)


    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        RaiseEvent MainFolderSelected(Me.ComboBox1.Text, Me.ComboBox1.SelectedIndex)
    End Sub
End Class
