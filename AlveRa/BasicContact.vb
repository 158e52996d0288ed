''' <summary>
''' The Basic Contacts explorer: contacts of descriptor 0 whose name matches the text typed
''' (Enter searches); a double-click shows the contact in BasicContactForm3.
''' </summary>
Public Class BasicContact

    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode <> Keys.Enter OrElse String.IsNullOrWhiteSpace(TextBox1.Text) Then Exit Sub
        Try
            Cursor.Current = Cursors.WaitCursor
            DataGridView1.DataSource = RRdata.WinSearch.ContactsByName(TextBox1.Text.Trim, 0)
            For Each column As DataGridViewColumn In DataGridView1.Columns
                column.Visible = column.Name = "DisplayName" OrElse column.Name = "Company"
            Next
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        Dim card As New BasicContactForm3(DataGridView1.Rows(e.RowIndex).Cells("ContactId").Value.ToString)
        card.ShowDialog()
        card.Dispose()
    End Sub
End Class
