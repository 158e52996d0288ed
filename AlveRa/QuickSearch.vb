''' <summary>
''' Candidate quick search by job title and location (each matched from its start) and the most
''' salary wanted. The Contacts explorer's model runs it, so the results show in that list.
''' </summary>
Public Class QuickSearch
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim salary As Decimal
        If TextBox1.Text.Trim = "" AndAlso TextBox2.Text.Trim = "" AndAlso TextBox3.Text.Trim = "" Then
            MessageBox.Show("Please enter a job title, a location or a salary")
            Exit Sub
        End If
        If TextBox3.Text.Trim <> "" AndAlso Not Decimal.TryParse(TextBox3.Text.Trim, salary) Then
            MessageBox.Show("The salary must be a number")
            Exit Sub
        End If
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim view As ContactsView = CType(RSObjectModel.Application.Explorers("Contacts").Tag, ContactsView)
            view.Presenter.Model.SearchCandidates(TextBox1.Text.Trim, TextBox2.Text.Trim, TextBox3.Text.Trim)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        DialogResult = DialogResult.OK
    End Sub
End Class
