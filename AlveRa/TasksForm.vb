''' <summary>
''' The diary's task list (DiaryTable rows of Type 2) for the diary shown: the tasks of the day and
''' the earlier ones not yet done. A task typed into the box at the top is added on Enter, and
''' ticking Done marks a task completed (or not); the diary data saves each at once. A double-click
''' opens the task.
''' </summary>
Public Class TasksForm
    Private ReadOnly tasks As New DataView(RRdata.DiaryData.DiaryTable)
    Private diaryUser As String = RRdata.sLogInName
    Private shownDate As Date = Date.Today

    Public WriteOnly Property SetDiary As String
        Set(value As String)
            diaryUser = value
        End Set
    End Property

    ''' <summary>
    ''' The diary window holding this list; the list needs nothing from it.
    ''' </summary>
    Public WriteOnly Property SetParent As Object
        Set(value As Object)
        End Set
    End Property

    Friend Shared Function TaskFilter(user As String, day As Date) As String
        Return String.Format("Type = 2 AND Username = '{0}' AND ItemDate < '{2}T00:00:00' AND (ItemDate >= '{1}T00:00:00' OR TaskCompleted IS NULL OR TaskCompleted = false)",
                             If(user, "").Replace("'", "''"), day.ToString("yyyy-MM-dd"), day.AddDays(1).ToString("yyyy-MM-dd"))
    End Function

    Public Sub ShowTasks(day As Date)
        shownDate = day
        tasks.RowFilter = TaskFilter(diaryUser, day)
        tasks.Sort = "ItemDate ASC"
        If DataGridView1.DataSource Is Nothing Then DataGridView1.DataSource = tasks
        Label1.Text = "Tasks to " & day.ToString("dd MMM yyyy") & If(String.Equals(diaryUser, RRdata.sLogInName), "", " (" & diaryUser & ")")
    End Sub

    Public Sub ShowOnlyForm()
        ShowTasks(shownDate)
    End Sub

    ' Done is read-only in the grid and toggled here, so the row's edit ends at once and the save
    ' carries it (a grid edit would stay open until the cell is left).
    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        If e.RowIndex < 0 OrElse e.ColumnIndex <> Column1.Index Then Exit Sub
        Dim task As DataRowView = CType(DataGridView1.Rows(e.RowIndex).DataBoundItem, DataRowView)
        task("TaskCompleted") = Not (TypeOf task("TaskCompleted") Is Boolean AndAlso CBool(task("TaskCompleted")))
        task.EndEdit()
        RRdata.DiaryData.Save()
    End Sub

    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode <> Keys.Enter OrElse TextBox1.Text.Trim = "" Then Exit Sub
        Dim task As DataRow = RRdata.DiaryData.GetNewEntry
        task("Type") = 2
        task("Username") = diaryUser
        task("ItemDate") = shownDate
        task("Time") = "00:00"
        task("Subject") = TextBox1.Text.Trim
        task("TaskCompleted") = False
        RRdata.DiaryData.DiaryTable.Rows.Add(task)
        RRdata.DiaryData.Save()
        TextBox1.Clear()
        e.SuppressKeyPress = True
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        Using entry As New DiaryEntry(tasks(e.RowIndex)(0).ToString, False)
            entry.ShowDialog()
        End Using
    End Sub
End Class
