''' <summary>
''' Keeps a lookup table's rows in a grid that is not bound to them, as Mono's grid does not keep a
''' row typed into the new row of a bound grid: each grid row holds its table row (its Tag), a last,
''' empty row takes a new one, and each cell changed is written to its grid column's DataPropertyName.
''' </summary>
Public Class TypedRows
    Private ReadOnly grid As DataGridView
    Private ReadOnly rows As BindingSource

    Public Sub New(ByVal grid As DataGridView, ByVal rows As BindingSource)
        Me.grid = grid
        Me.rows = rows
        For Each row As DataRowView In rows
            grid.Rows(grid.Rows.Add(grid.Columns.Cast(Of DataGridViewColumn).Select(Function(c) Swapped(c, row(c.DataPropertyName), False)).ToArray)).Tag = row.Row
        Next
        grid.AllowUserToAddRows = False
        grid.Rows.Add()
        AddHandler grid.CellValueChanged, AddressOf CellChanged
    End Sub

    Private Sub CellChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Dim row As DataRow = grid.Rows(e.RowIndex).Tag
        If row Is Nothing Then
            Dim table As DataTable = rows.DataSource
            row = table.NewRow
            table.Rows.Add(row)
            grid.Rows(e.RowIndex).Tag = row
            grid.Rows.Add()
        End If
        row(grid.Columns(e.ColumnIndex).DataPropertyName) = If(Swapped(grid.Columns(e.ColumnIndex), grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, True), DBNull.Value)
    End Sub

    ''' <summary>
    ''' Mono's combo cell holds the text it shows (a pick gives the item's name), so a combo column's
    ''' cells take the name for the table's value and the table takes the value for the name.
    ''' </summary>
    Private Shared Function Swapped(ByVal column As DataGridViewColumn, ByVal value As Object, ByVal toValue As Boolean) As Object
        Dim combo = TryCast(column, DataGridViewComboBoxColumn)
        If combo Is Nothing Then Return value
        For Each item As DataRowView In combo.DataSource
            If Equals(item(If(toValue, combo.DisplayMember, combo.ValueMember)), value) Then Return item(If(toValue, combo.ValueMember, combo.DisplayMember))
        Next
        Return value
    End Function

    ''' <summary>
    ''' Deletes the rows no longer shown: Mono's grid removes a row on Delete without telling.
    ''' </summary>
    Public Sub DeleteRemoved()
        Dim shown As List(Of Object) = grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Tag).ToList
        For Each row As DataRowView In rows.Cast(Of DataRowView).ToList
            If Not shown.Contains(row.Row) Then row.Delete()
        Next
    End Sub
End Class
