''' <summary>
''' The controller's Shifts table, edited in place: the New Shift and Delete Shift commands add and
''' remove rows, Save writes the changes and reloads the table.
''' </summary>
Public Class ShiftList
    Private Controller1 As Controller

    Public Sub New()
        InitializeComponent()
        Controller1 = ControllerObj
        AddHandler Controller1.AddNewShift, AddressOf OnAddNewShift
        AddHandler Controller1.DeleteSelectedShift, AddressOf OnDeleteShift
    End Sub

    Private Sub ShiftList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BindingSource1.DataSource = Controller1.Shifts
        DataGridView1.DataSource = BindingSource1
        DataGridView1.Columns(0).Visible = False
    End Sub

    ''' <summary>
    ''' A new shift starts as the seeded standard day, 09:00 to 17:30, for the user to edit.
    ''' </summary>
    Private Sub OnAddNewShift()
        Dim dr As DataRow = Controller1.Shifts.NewRow
        dr(0) = RSObjectModel.Application.Factory.GetStringKey
        dr(1) = "Daily"
        dr(2) = New DateTime(2009, 1, 1, 9, 0, 0)
        dr(3) = New DateTime(2009, 1, 1, 17, 30, 0)
        dr("Text") = "New Shift"
        Controller1.Shifts.Rows.Add(dr)
        BindingSource1.Position = BindingSource1.Find(Controller1.Shifts.Columns(0).ColumnName, dr(0))
    End Sub

    Private Sub OnDeleteShift()
        If BindingSource1.Current Is Nothing Then Return
        Dim row As DataRowView = CType(BindingSource1.Current, DataRowView)
        If MessageBox.Show("Delete the shift " & row("Text").ToString & "?", "Delete Shift", MessageBoxButtons.YesNo) = DialogResult.No Then Return
        row.Row.Delete()
        Save()
    End Sub

    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        Save()
    End Sub

    Private Sub Save()
        BindingSource1.EndEdit()
        If SaveTable(Controller1.Shifts) Then Controller1.ShiftsUpdated()
    End Sub

    Public Sub CloseForm()
        CloseRequested()
    End Sub

    Public Function CloseRequested() As Boolean
        RemoveHandler Controller1.AddNewShift, AddressOf OnAddNewShift
        RemoveHandler Controller1.DeleteSelectedShift, AddressOf OnDeleteShift
        Controller1.Shifts.RejectChanges()
        Return True
    End Function

End Class
