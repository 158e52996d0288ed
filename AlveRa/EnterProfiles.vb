' Lets the user list, add, edit, reorder and delete the Profiles rows of one entity, editing the
' shared Application.CustomTables data set in place through BindingSource1, which filters to that
' entity and sorts by ItemIndex. Load must run first: it binds the grid and sets hasReportHeaders,
' which decides whether the optional ReportHeaderText column is shown, written and read. Adding
' and editing go through a ProfileForm dialog. The move buttons swap the ItemIndex values of
' neighbouring rows, and delete renumbers the remaining rows from zero.
Imports RSObjectModel
Public Class EnterProfiles
    Private dsData As DataSet
    Private entity As Integer
    ''' <summary>
    ''' Set once in Load. It stays False when the Profiles table has no ReportHeaderText column, and
    ''' every use of that column checks it first.
    ''' </summary>
    Private hasReportHeaders As Boolean = False

    Sub New(ByVal ent As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        entity = ent
    End Sub
    Private Sub EnterProfiles_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Application.CustomTables.Tables("Profiles").Columns.Contains("ReportHeaderText") Then
            hasReportHeaders = True
        End If

        dsData = Application.CustomTables
        BindingSource1.DataSource = dsData
        BindingSource1.DataMember = "Profiles"
        BindingSource1.Sort = "ItemIndex ASC"
        ' The entity is quoted into the filter, so entity 7 gives "Entity = '7'". With the sort, a
        ' grid row index equals the row's position in ItemIndex order.
        BindingSource1.Filter = String.Format("Entity = '{0}'", entity)

        DataGridView1.DataSource = BindingSource1
        Call SetGrid()

    End Sub
    Private Sub SetGrid()

        With DataGridView1
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoResizeColumns()
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.White
            .GridColor = Color.Gainsboro
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .Columns("ProfileId").Visible = False
            .Columns("ItemIndex").Visible = False
            .Columns("IsPublic").Visible = False
            .Columns("Entity").Visible = False

            ' Only when the column exists is it shown first, with Description second.
            If hasReportHeaders Then
                .Columns("ReportHeaderText").HeaderText = "Report Header"
                .Columns("ReportHeaderText").Width = 100
                .Columns("ReportHeaderText").DisplayIndex = 0

                .Columns("Description").DisplayIndex = 1
            End If

        End With

    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Dim form As New ProfileForm
        Dim ShortForm As String

        If form.ShowDialog = DialogResult.Cancel Then
            form.Dispose()
            Exit Sub
        End If

        Dim str As String = form.Item
        ShortForm = form.ShortForm
        form.Dispose()

        ' The count is read before AddNew raises it, so the new row lands at the end. With three
        ' rows holding ItemIndex 0 to 2, the new row gets 3.
        Dim idx As Integer = BindingSource1.Count
        Dim row As DataRowView = BindingSource1.AddNew
        ' Column 0 gets a fresh key from the factory. The move buttons later find rows by this
        ' value with Rows.Find, so it must be the table's primary key.
        row(0) = CType(Application.Factory, Factory).GetStringKey
        row(1) = str
        row(2) = idx
        row("IsPublic") = False
        row("Entity") = entity
        If hasReportHeaders Then
            row("ReportHeaderText") = ShortForm
        Else
            ShortForm = ""
        End If
        ' Commits the pending new row into the table.
        row.EndEdit()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim idx As Integer
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        idx = DataGridView1.SelectedRows(0).Index
        Try
            ' The top row cannot move up.
            If idx = 0 Then Exit Sub
            Cursor.Current = Cursors.WaitCursor
            Dim dt As DataTable = Application.CustomTables.Tables("Profiles")
            ' Rows are found in the table by key, then their ItemIndex values are swapped. For
            ' selected index 2, the row becomes 1 and the one above becomes 2, and the sort
            ' redraws the order. This relies on ItemIndex matching positions 0 to n-1, which add
            ' and delete maintain.
            Dim dr As DataRow = dt.Rows.Find(BindingSource1.Item(idx).Item(0))
            Dim dr1 As DataRow = dt.Rows.Find(BindingSource1.Item(idx - 1).Item(0))
            dr("ItemIndex") = idx - 1
            dr1("ItemIndex") = idx
            dr.EndEdit()
            dr1.EndEdit()
            BindingSource1.EndEdit()

        Catch ex As Exception

        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim idx As Integer
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        idx = DataGridView1.SelectedRows(0).Index
        Try
            ' The last row cannot move down.
            If idx = (DataGridView1.Rows.Count - 1) Then Exit Sub
            Cursor.Current = Cursors.WaitCursor
            Dim dt As DataTable = Application.CustomTables.Tables("Profiles")
            Dim dr As DataRow = dt.Rows.Find(BindingSource1.Item(idx).Item(0))
            Dim dr1 As DataRow = dt.Rows.Find(BindingSource1.Item(idx + 1).Item(0))
            dr("ItemIndex") = idx + 1
            dr1("ItemIndex") = idx
            dr.EndEdit()
            dr1.EndEdit()
            BindingSource1.EndEdit()

        Catch ex As Exception

        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim idx As Integer
        Dim i As Integer
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        idx = DataGridView1.SelectedRows(0).Index
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Delete marks the row deleted, so the filtered view drops it from the list.
            CType(BindingSource1.Item(idx), DataRowView).Delete()
            BindingSource1.EndEdit()
            i = 0
            ' Renumbers the rows in sort order so ItemIndex stays consecutive for the move
            ' buttons. Deleting the middle of 0, 1, 2 leaves 0, 2, which becomes 0, 1.
            For Each drv As DataRowView In BindingSource1
                drv("ItemIndex") = i
                i += 1
            Next
            BindingSource1.EndEdit()
        Catch ex As Exception
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Commits any pending edit before the form closes.
        BindingSource1.EndEdit()
        Me.Close()
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        Dim form As ProfileForm
        Dim ShortForm As String = ""
        Dim str As String
        Dim desc As String

        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        Dim idx As Integer = DataGridView1.SelectedRows(0).Index
        Try
            ' Current values prefill the dialog. ShortForm stays empty when the column is absent.
            desc = BindingSource1.Item(idx).Item("Description").ToString
            If hasReportHeaders Then
                ShortForm = BindingSource1.Item(idx).Item("ReportHeaderText").ToString
            End If
            form = New ProfileForm
            form.Item = desc
            form.ShortForm = ShortForm

            If form.ShowDialog = DialogResult.Cancel Then
                form.Dispose()
                Exit Sub
            End If

            str = form.Item
            ShortForm = form.ShortForm
            form.Dispose()
            BindingSource1.Item(idx).Item("Description") = str
            If hasReportHeaders Then
                BindingSource1.Item(idx).Item("ReportHeaderText") = ShortForm
            End If
            ' Redraws the grid so the changed values show.
            DataGridView1.Refresh()
        Catch ex As Exception
            ' Unlike the other handlers, this one reports errors in a message box.
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

End Class
