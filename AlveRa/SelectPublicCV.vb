' A dialog lists each shortlisted candidate in a tree with their CV attachment files, lets the
' user untick files, and then appends the ticked file references to the caller's list. The caller
' passes the shortlist ids, the shortlist table and an output list. Load builds the tree, OK
' copies the PublicCVRef tag of each ticked file node into that list, and Cancel leaves the list
' untouched.
Imports System.IO
Imports RRdata

Public Class SelectPublicCV
    ''' <summary>
    ''' This is the caller's own list object, so items added in Button1_Click are visible to the
    ''' caller after the dialog closes.
    ''' </summary>
    Dim attachments As List(Of PublicCVRef)
    Dim shortlist As List(Of String)
    Dim dtShortList As DataTable
    Dim topNode As TreeNode
    Public Sub New(ByRef shortListIds As List(Of String), ByRef shortListTable As DataTable, ByRef cvFiles As List(Of PublicCVRef))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        shortlist = shortListIds
        dtShortList = shortListTable
        attachments = cvFiles
    End Sub

    Private Sub SelectPublicCV_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        topNode = New TreeNode("Candidates")
        ' The top and candidate nodes get an empty Tag, and only file nodes carry a PublicCVRef.
        topNode.Tag = ""
        TreeView1.Nodes.Add(topNode)
        For Each id In shortlist
            Dim cand As DataRow = FindRecord("ShortListId", id)
            ' A shortlist id with no live row in the table produces no node.
            If cand Is Nothing Then Continue For
            Dim candNode As New TreeNode(cand("FirstName").ToString & " " & cand("LastName").ToString)
            candNode.Tag = ""
            topNode.Nodes.Add(candNode)
            ' Doubling single quotes keeps the ContactId inside one string literal in the filter.
            Dim cvs As DataTable = DataServer.SelectFromTable("Attachments", $"(AttachmentType = 21 OR AttachmentType = 40) AND Id = '{cand("ContactId").ToString.Replace("'", "''")}'")
            If cvs Is Nothing OrElse cvs.Rows.Count = 0 Then Continue For
            For Each row As DataRow In cvs.Rows
                ' Files that are not present are left out, so a candidate node can end up with no
                ' children and stay unticked.
                If DataFiles.FileExists(row("Ref").ToString) = False Then
                    Continue For
                End If
                Dim ref As New PublicCVRef
                ref.ContactId = cand("ContactId").ToString
                ref.FileRef = row("ref").ToString
                ref.ShortListId = id
                ref.Name = cand("DisplayName").ToString
                Dim nod As New TreeNode(Path.GetFileName(row("Ref").ToString))
                nod.ForeColor = Color.Blue
                ' Each file node starts ticked, and a candidate node is ticked only once it has
                ' at least one file node.
                candNode.Checked = True
                nod.Checked = True
                nod.Tag = ref
                candNode.Nodes.Add(nod)
            Next
        Next
        TreeView1.ExpandAll()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If topNode.Nodes.Count > 0 Then
            Dim candNode As TreeNode
            candNode = topNode.Nodes(0)
            ' NextNode moves to the next sibling candidate and returns Nothing after the last one,
            ' which ends the loop.
            Do Until candNode Is Nothing
                For Each cvNode As TreeNode In candNode.Nodes
                    ' Only the file nodes' ticks decide what is added; a candidate node's own tick
                    ' is ignored.
                    If cvNode.Checked Then attachments.Add(cvNode.Tag)
                    ' Every file node's Tag is cleared, ticked or not, before the tree is
                    ' disposed.
                    cvNode.Tag = Nothing
                Next
                candNode = candNode.NextNode()
            Loop
        End If
        TreeView1.Dispose()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        TreeView1.Dispose()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Function FindRecord(colName As String, value As String) As DataRow
        Try
            For Each row As DataRow In dtShortList.Rows
                ' Reading fields of a deleted row throws, so deleted rows are skipped.
                If row.RowState = DataRowState.Deleted Then Continue For
                ' Values are compared as strings, and the first matching row wins.
                If row(colName).ToString = value Then Return row
            Next
        Catch ex As Exception
            ' After an error, the method returns Nothing, which Load treats as a missing
            ' candidate.
            MessageBox.Show(ex.ToString)
        End Try
        Return Nothing
    End Function
End Class
