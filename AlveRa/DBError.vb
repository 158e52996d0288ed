Public Class DBError

    ''' <summary>
    ''' Shows only the first row's Description; an empty table throws.
    ''' </summary>
    Sub New(dt As DataTable)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        TextBox1.Text = dt.Rows(0).Item("Description").ToString
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Close()
    End Sub
End Class
