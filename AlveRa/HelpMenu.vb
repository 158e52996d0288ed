' Shows a tree of help pages taken from the Attachments table (rows with Type 4 and AttachmentType
' 28), one child node per row under the top node. Each node keeps the row's Ref in its Tag.
' Picking a node raises HelpPageClicked with that Ref, then moves the selection back to the top
' node. The title bar style follows the application's UI style at load and whenever that style
' changes.
Imports RSObjectModel
Public Class HelpMenu

    Dim dtAttachments As DataTable
    Event HelpPageClicked(ByVal str As String)

    Private Sub HelpMenu_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then
            Style(RSObjectModel.Application.UIStyle)
        End If
        ' Keeps the title bar in step with style changes made after the control has loaded.
        AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected

        dtAttachments = DataServer.SelectFromTable("Attachments", "Type = 4 AND AttachmentType = 28")
        ' A nonzero row count converts to True, so the tree is only filled when at least one help
        ' page exists.
        If dtAttachments.Rows.Count Then
            ' The empty tag on the top node stops a click on it from raising HelpPageClicked.
            TreeView1.TopNode.Tag = ""

            Dim row As DataRow
            For Each row In dtAttachments.Rows
                Dim myNode As New TreeNode
                myNode.Text = row.Item("Text").ToString
                myNode.Tag = row.Item("Ref").ToString
                TreeView1.TopNode.Nodes.Add(myNode)
            Next

            TreeView1.ExpandAll()
        End If

    End Sub
    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)
        Style(e.Data)
    End Sub

    ''' <summary>
    ''' The name is matched by its first two letters, ignoring case; a name matching none of the
    ''' prefixes leaves the current title bar style unchanged.
    ''' </summary>
    Private Sub Style(ByVal Style As String)
        If Style.ToLower.StartsWith("of") Then
            TitleBar1.Style = CType(3, Crownwood.DotNetMagic.Common.VisualStyle)
        ElseIf Style.ToLower.StartsWith("id") Then
            TitleBar1.Style = CType(2, Crownwood.DotNetMagic.Common.VisualStyle)
        ElseIf Style.ToLower.StartsWith("si") Then
            TitleBar1.Style = CType(4, Crownwood.DotNetMagic.Common.VisualStyle)
        End If

    End Sub

    Private Sub TreeView1_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        If Not e.Node.Tag = "" Then
            RaiseEvent HelpPageClicked(e.Node.Tag)
            ' Resetting the selection fires AfterSelect again for the top node, which its empty
            ' tag ignores, and lets the same page be picked again later.
            TreeView1.SelectedNode = TreeView1.TopNode
        End If
    End Sub
End Class
