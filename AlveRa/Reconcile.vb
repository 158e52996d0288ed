''' <summary>
''' Shows the rows to be reconciled for the user to check before going on; OK accepts them.
''' </summary>
Public Class Reconcile
    Public Sub New(ByVal tbl As DataTable)
        InitializeComponent()
        DataGridView1.DataSource = tbl
        Label1.Text = tbl.Rows.Count.ToString & " items to reconcile"
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        DialogResult = DialogResult.OK
    End Sub
End Class
