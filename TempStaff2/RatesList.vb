''' <summary>
''' The public or the private rates, edited in the grid. The New Rate and Delete Rate commands act
''' on this tab while it is the active one.
''' </summary>
Public Class RatesList
    ''' <summary>
    ''' The controller is shared by every open screen, so its AddNewRate and DeleteRate events reach
    ''' each open rates tab, not only this one.
    ''' </summary>
    Private Controller1 As Controller
    Private Model As RatesListModel

    Public Sub New(publicRates As Boolean)
        InitializeComponent()
        Controller1 = ControllerObj
        Model = New RatesListModel(publicRates)
        Text = If(publicRates, "Public Rates", "My Rates")
        ' These handlers stay attached until CloseRequested removes them. IsActive makes each
        ' handler act only for the tab that is selected.
        AddHandler Controller1.AddNewRate, AddressOf OnAddNewRate
        AddHandler Controller1.DeleteRate, AddressOf OnDeleteRate
    End Sub

    Private Sub RatesList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BindingSource1.DataSource = Model.Rates
        DataGridView1.DataSource = BindingSource1
        ' The Contains check skips any of these names that the table lacks, so a missing column
        ' does not throw. All other columns stay visible.
        For Each name As String In {"RateId", "CompanyId", "UserId", "PublicRate"}
            If DataGridView1.Columns.Contains(name) Then DataGridView1.Columns(name).Visible = False
        Next
    End Sub

    Private Function IsActive() As Boolean
        ' The main screen sets ActiveTab on every page change. When no page is selected, or
        ' another page is, neither command acts here.
        Return Controller1.ActiveTab IsNot Nothing AndAlso Controller1.ActiveTab.ItemInstance Is Me
    End Function

    Private Sub OnAddNewRate()
        If Not IsActive() Then Return
        Using rate As New NewRate(Model, "", "", Model.PublicRates)
            rate.ShowDialog()
        End Using
    End Sub

    Private Sub OnDeleteRate()
        If Not IsActive() OrElse BindingSource1.Current Is Nothing Then Return
        Dim row As DataRowView = CType(BindingSource1.Current, DataRowView)
        If MessageBox.Show("Delete the rate " & row("RateName").ToString & "?", "Delete Rate", MessageBoxButtons.YesNo) = DialogResult.No Then Return
        ' Delete only marks the row. Model.Save then writes the deletion straight away, so the
        ' user does not need to press Save.
        row.Row.Delete()
        Model.Save()
    End Sub

    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        ' EndEdit commits a cell still being edited into its row. Without it, that edit would be
        ' left out of the save.
        BindingSource1.EndEdit()
        Model.Save()
    End Sub

    Private Sub RefreshButton_Click(sender As Object, e As EventArgs) Handles RefreshButton.Click
        Model.Refresh()
    End Sub

    Public Sub CloseForm()
        CloseRequested()
    End Sub

    Public Function CloseRequested() As Boolean
        ' Removing both handlers stops a closed tab answering the controller's commands. Returning
        ' True lets the page go.
        RemoveHandler Controller1.AddNewRate, AddressOf OnAddNewRate
        RemoveHandler Controller1.DeleteRate, AddressOf OnDeleteRate
        Return True
    End Function

End Class
