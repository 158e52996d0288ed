''' <summary>
''' The accounts export of the controller's week: the CYVEVIA spreadsheet is made from the time
''' worked and its lines are listed here.
''' </summary>
Public Class Accounts

    Private Sub Accounts_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        WeekLabel.Text = "Week ending " & ControllerObj.GetWeekEnding(ControllerObj.WeekEnding).ToString("dd MMM yyyy")
    End Sub

    Private Sub ExportButton_Click(sender As Object, e As EventArgs) Handles ExportButton.Click
        Dim export As New CYVEVIAAccounts
        BindingSource1.DataSource = export.RecordsList
        DataGridView1.DataSource = BindingSource1
        WeekLabel.Text = "Week ending " & export.WeekEnd.ToString("dd MMM yyyy")
    End Sub

    Public Sub CloseForm()
        CloseRequested()
    End Sub

    Public Function CloseRequested() As Boolean
        Return True
    End Function

End Class
