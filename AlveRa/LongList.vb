''' <summary>
''' The open vacancy's long list ("LongList") or target list ("Target"): the contacts linked to it in
''' Collections (ItemType 3 or 4) with the stage each has reached. GetData reloads the list; a
''' double-click opens the contact, Kanban the long list's board.
''' </summary>
Public Class LongList
    Private Datasource As BusinessComponent
    Private itemType As Integer = 3

    Public Sub New(listType As String)
        InitializeComponent()
        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        If listType.ToLower = "target" Then itemType = 4
        Button1.Visible = itemType = 3
        DataGridView1.AutoGenerateColumns = False
    End Sub

    Public Sub GetData()
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim vacancyId As String = If(Datasource.ActiveVacancy, "").Replace("'", "''")
            Dim dt As DataTable = RRdata.DataServer.SQLQuery(String.Format("SELECT Collections.ListItemId, Contacts.ContactId, Contacts.DisplayName, Contacts.JobTitle, Contacts.Company, Contacts.Descriptor, " &
                "Collections.ListName AS Status, Collections.RegDate, Collections.Username FROM Collections INNER JOIN Contacts ON Collections.ObjectId = Contacts.ContactId " &
                "WHERE Collections.ItemType = {0} AND Collections.ListId = '{1}' ORDER BY Contacts.LastName", itemType, vacancyId))
            Dim previous As DataTable = TryCast(DataGridView1.DataSource, DataTable)
            DataGridView1.DataSource = dt
            If previous IsNot Nothing Then previous.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Kanban opens the long list's board (LonglistKanban) on this vacancy.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim vacancy As DataRow = Datasource.VacanciesTable.Rows.Find(Datasource.ActiveVacancy)
        CType(RRdata.DisplayForms.ShowForm(GetType(LonglistKanban), "Longlist"), LonglistKanban).Kanban2.FromLonglistForm(Datasource.ActiveVacancy, vacancy("Company").ToString, vacancy("JobTitle").ToString)
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        Dim row As DataRowView = CType(DataGridView1.Rows(e.RowIndex).DataBoundItem, DataRowView)
        RRdata.DisplayForms.ShowForm(GetType(Contact2), row("DisplayName").ToString, row("ContactId").ToString, CInt(Val(row("Descriptor").ToString)))
    End Sub
End Class
