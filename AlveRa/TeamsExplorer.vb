''' <summary>
''' Picks whose records to show: all users, a team (its users) or one user. The tree lists the
''' teams with their active users; users of no team stand at the top level.
''' </summary>
Public Class TeamsExplorer
    Private Const AllUsersText As String = "All Users"

    Public allUsers As Boolean
    Public selectedUsers As New List(Of String)
    Public selectedItem As String = ""

    ''' <summary>
    ''' Sets the results from a node: All Users (no Tag), a team (Tag "Team") or a user.
    ''' </summary>
    Friend Sub SetSelection(node As TreeNode)
        allUsers = node.Tag Is Nothing
        selectedItem = node.Text
        selectedUsers = New List(Of String)
        If allUsers Then Return
        If Object.Equals(node.Tag, "Team") Then
            selectedUsers.AddRange(From user As TreeNode In node.Nodes Select user.Text)
        Else
            selectedUsers.Add(node.Text)
        End If
    End Sub

    Private Sub TeamsExplorer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim tables As DataSet = CType(RSObjectModel.Application.CustomTables, DataSet)
        Dim teams As New Dictionary(Of String, TreeNode)
        TreeView1.Nodes.Add(AllUsersText)
        If tables.Tables.Contains("Teams") Then
            For Each team As DataRow In tables.Tables("Teams").Select("", "TeamName ASC")
                Dim node As TreeNode = TreeView1.Nodes.Add(team("TeamName").ToString)
                node.Tag = "Team"
                teams(team("TeamId").ToString) = node
            Next
        End If
        For Each user As DataRowView In RRdata.menuSource.Users
            Dim team As TreeNode = Nothing
            Dim nodes As TreeNodeCollection = If(teams.TryGetValue(user("TeamId").ToString, team), team.Nodes, TreeView1.Nodes)
            nodes.Add(user("UserName").ToString).Tag = "User"
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click, TreeView1.DoubleClick
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        SetSelection(TreeView1.SelectedNode)
        DialogResult = DialogResult.OK
    End Sub
End Class
