''' <summary>
''' Picks one discipline from the Disciplines tree: lists (DiscType 1) hold the disciplines whose
''' ParentId is theirs, and disciplines of no list stand at the top level. Only a discipline can
''' be chosen, not a list.
''' </summary>
Public Class SelectDisciplines
    Private selectedDiscipline1 As String = ""

    Public ReadOnly Property SelectedDiscipline As String
        Get
            Return selectedDiscipline1
        End Get
    End Property

    Private Sub SelectDisciplines_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim disciplines As DataTable = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Disciplines")
        Dim lists As New Dictionary(Of String, TreeNode)
        For Each row As DataRow In disciplines.Select("DiscType = 1", "Discipline ASC")
            lists(row(0).ToString) = TreeView1.Nodes.Add(row("Discipline").ToString)
        Next
        For Each row As DataRow In disciplines.Select("DiscType IS NULL OR DiscType <> 1", "Discipline ASC")
            Dim list As TreeNode = Nothing
            Dim nodes As TreeNodeCollection = If(lists.TryGetValue(row("ParentId").ToString, list), list.Nodes, TreeView1.Nodes)
            nodes.Add(row("Discipline").ToString).Tag = row(0).ToString
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click, TreeView1.DoubleClick
        If TreeView1.SelectedNode Is Nothing OrElse TreeView1.SelectedNode.Tag Is Nothing Then Exit Sub
        selectedDiscipline1 = TreeView1.SelectedNode.Text
        DialogResult = DialogResult.OK
    End Sub
End Class
