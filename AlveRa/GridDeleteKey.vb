Imports System.Reflection

''' <summary>
''' The Delete key in a grid, as .NET's DataGridView takes it: UserDeletingRow for each selected
''' row, a row whose Cancel is set stays, the others are removed and UserDeletedRow follows. Mono's
''' grid removes the rows without either event, so the program sets this filter going at its start;
''' a grid in edit mode, or one that does not allow deleting rows, keeps its own behaviour.
''' </summary>
Public Class GridDeleteKey
    Implements IMessageFilter

    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        Const WM_KEYDOWN As Integer = &H100
        If m.Msg <> WM_KEYDOWN OrElse CInt(m.WParam) <> Keys.Delete Then Return False
        Dim grid As DataGridView = TryCast(Control.FromHandle(m.HWnd), DataGridView)
        If grid Is Nothing OrElse Not grid.AllowUserToDeleteRows OrElse grid.IsCurrentCellInEditMode OrElse grid.SelectedRows.Count = 0 Then Return False

        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        Dim onDeleting As MethodInfo = GetType(DataGridView).GetMethod("OnUserDeletingRow", flags)
        Dim onDeleted As MethodInfo = GetType(DataGridView).GetMethod("OnUserDeletedRow", flags)
        For Each row As DataGridViewRow In grid.SelectedRows.Cast(Of DataGridViewRow).ToList
            ' A row that an earlier handler removed keeps its index under Mono but leaves the grid.
            If row.DataGridView Is Nothing OrElse row.IsNewRow Then Continue For
            Dim index As Integer = row.Index
            Dim e As New DataGridViewRowCancelEventArgs(row)
            onDeleting.Invoke(grid, {e})
            ' A handler that resets the list (AcceptChanges on the bound table) leaves the row a stale
            ' index under Mono, so the index from before is removed.
            If e.Cancel Then Continue For
            If grid.DataSource Is Nothing Then
                grid.Rows.Remove(row)
            Else
                ' Mono's grid unselects the row only once its item has left the list, when a SelectionChanged
                ' handler reading the current row's item fails and the row stays: unselect it first.
                grid.Rows(index).Selected = False
                CType(grid.BindingContext(grid.DataSource, grid.DataMember), CurrencyManager).RemoveAt(index)
            End If
            onDeleted.Invoke(grid, {New DataGridViewRowEventArgs(row)})
        Next
        Return True
    End Function
End Class
