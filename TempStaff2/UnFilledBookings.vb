''' <summary>
''' The positions still unfilled in the week, from UnFilledControl, which follows the controller's
''' week commands while this tab is active.
''' </summary>
Public Class UnFilledBookings
    Private WithEvents Model As UnFilledControl

    Public Sub New()
        InitializeComponent()
        Model = New UnFilledControl
    End Sub

    Private Sub UnFilledBookings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Model.GetData()
    End Sub

    Private Sub Model_DataInput() Handles Model.DataInput
        BindingSource1.DataSource = Model.DataTable
        DataGridView1.DataSource = BindingSource1
        WeekLabel.Text = "Week ending " & Model.WeekEnd.ToString("dd MMM yyyy")
    End Sub

    Private Sub RefreshButton_Click(sender As Object, e As EventArgs) Handles RefreshButton.Click
        Model.GetData()
    End Sub

    Public Sub CloseForm()
        CloseRequested()
    End Sub

    Public Function CloseRequested() As Boolean
        If Model IsNot Nothing Then
            Model.Close()
            Model = Nothing
        End If
        Return True
    End Function

End Class
