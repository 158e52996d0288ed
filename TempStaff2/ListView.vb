''' <summary>
''' The "Lists" tab: the operatives on one named hot list (HotLists rows of Type 5 under the list's
''' name). Operatives dragged in join the list; the Lists menu commands act on it.
''' </summary>
Public Class ListView
    ''' <summary>
    ''' The handlers attached in New are removed in CloseRequested using the same delegates; without
    ''' that, the controller keeps this tab alive and keeps calling into it.
    ''' </summary>
    Private Controller1 As Controller
    Private Model As New ListViewModel
    ''' <summary>
    ''' Stays Nothing until a list is selected, and is cleared again on delete. While it is empty,
    ''' refresh, drop and delete do nothing.
    ''' </summary>
    Private currentList As String

    Public Sub New()
        InitializeComponent()
        Controller1 = ControllerObj
        DataGridView1.AllowDrop = True
        AddHandler Controller1.ListSelected, AddressOf OnListSelected
        AddHandler Controller1.RefreshListRecords, AddressOf OnRefresh
        AddHandler Controller1.RemoveSelectedListItem, AddressOf OnRemoveItem
        AddHandler Controller1.DeleteList, AddressOf OnDeleteList
    End Sub

    Private Sub OnListSelected(list As String)
        currentList = list
        ListLabel.Text = list
        OnRefresh()
    End Sub

    Private Sub OnRefresh()
        ' When GetData returns False the grid keeps whatever it was showing before.
        If String.IsNullOrEmpty(currentList) OrElse Not Model.GetData(currentList) Then Return
        BindingSource1.DataSource = Model.ListData
        DataGridView1.DataSource = BindingSource1
        ' The Contains check is needed because the columns come from the model's result; a missing
        ' column is simply skipped.
        For Each name As String In {"HotListId", "ObjectId", "HotListName"}
            If DataGridView1.Columns.Contains(name) Then DataGridView1.Columns(name).Visible = False
        Next
    End Sub

    Private Sub OnRemoveItem()
        If BindingSource1.Current Is Nothing Then Return
        ' This removes only the selected member's HotLists row, found by its own key, and then
        ' reloads the list.
        RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Delete From HotLists Where HotListId='{0}'", SqlText(CType(BindingSource1.Current, DataRowView)("HotListId").ToString)))
        OnRefresh()
    End Sub

    ''' <summary>
    ''' Removes the list's name (Type 6) and its members (Type 5).
    ''' </summary>
    Private Sub OnDeleteList()
        If String.IsNullOrEmpty(currentList) Then Return
        If MessageBox.Show("Delete the list " & currentList & "?", "Delete List", MessageBoxButtons.YesNo) = DialogResult.No Then Return
        ' The list's name row and all its member rows share HotListName, so one statement removes
        ' both kinds.
        RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Delete From HotLists Where (Type = 5 OR Type = 6) AND HotListName = N'{0}'", SqlText(currentList)))
        Controller1.Lists.Remove(currentList)
        currentList = Nothing
        ListLabel.Text = ""
        ' Unbinding leaves the grid empty until another list is selected.
        BindingSource1.DataSource = Nothing
    End Sub

    Private Sub DataGridView1_DragEnter(sender As Object, e As DragEventArgs) Handles DataGridView1.DragEnter
        ' Only comma-separated payloads get the Copy effect; any other drag keeps the None effect,
        ' so no drop follows.
        If e.Data.GetDataPresent(DataFormats.CommaSeparatedValue) Then e.Effect = DragDropEffects.Copy
    End Sub

    ''' <summary>
    ''' Takes "0,ContactId", the payload the operatives list drags out.
    ''' </summary>
    Private Sub DataGridView1_DragDrop(sender As Object, e As DragEventArgs) Handles DataGridView1.DragDrop
        Dim parts As String() = e.Data.GetData(DataFormats.CommaSeparatedValue).ToString.Split(","c)
        ' For example, "0,C123" splits into "0" and "C123" and is accepted. A different leading
        ' part, a single part or no selected list ends the drop.
        If String.IsNullOrEmpty(currentList) OrElse parts.Length < 2 OrElse parts(0) <> "0" Then Return
        ' The member row gets a new key and is stored under the login name.
        InsertRow("HotLists", New Dictionary(Of String, Object) From {{"HotListId", RSObjectModel.Application.Factory.GetStringKey},
            {"ObjectId", parts(1)}, {"Username", RSObjectModel.Application.LoginName}, {"Type", 5}, {"HotListName", currentList}})
        OnRefresh()
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Clicks on the header row arrive with RowIndex -1.
        If e.RowIndex < 0 Then Return
        Dim row As DataRowView = CType(BindingSource1(e.RowIndex), DataRowView)
        RSObjectModel.Application.Factory.ShowContact(row("ObjectId").ToString, row("DisplayName").ToString, 2)
    End Sub

    Public Sub CloseForm()
        CloseRequested()
    End Sub

    ''' <summary>
    ''' Always returns True, so closing is never refused.
    ''' </summary>
    Public Function CloseRequested() As Boolean
        RemoveHandler Controller1.ListSelected, AddressOf OnListSelected
        RemoveHandler Controller1.RefreshListRecords, AddressOf OnRefresh
        RemoveHandler Controller1.RemoveSelectedListItem, AddressOf OnRemoveItem
        RemoveHandler Controller1.DeleteList, AddressOf OnDeleteList
        Return True
    End Function

End Class
