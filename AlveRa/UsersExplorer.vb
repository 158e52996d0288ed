''' <summary>
''' Picks one of the active (not suspended) users. SelectedUser is the user name and
''' SelectedUserId its key; both stay empty after Cancel.
''' </summary>
Public Class UsersExplorer
    Private selectedUser1 As String = ""
    Private selectedUserId1 As String = ""

    Public Sub New(Optional caption As String = "Users")
        InitializeComponent()
        Text = caption
    End Sub

    Public ReadOnly Property SelectedUser As String
        Get
            Return selectedUser1
        End Get
    End Property

    Public ReadOnly Property SelectedUserId As String
        Get
            Return selectedUserId1
        End Get
    End Property

    Private Sub UsersExplorer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ListBox1.DisplayMember = "UserName"
        ListBox1.DataSource = RRdata.menuSource.Users
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click, ListBox1.DoubleClick
        If ListBox1.SelectedItem Is Nothing Then Exit Sub
        Dim user As DataRowView = CType(ListBox1.SelectedItem, DataRowView)
        selectedUser1 = user("UserName").ToString
        selectedUserId1 = user("UserId").ToString
        DialogResult = DialogResult.OK
    End Sub
End Class
