''' <summary>
''' Runs a database update typed by the administrator through the data service (SQLNonQuery), once
''' the user's own password has been given again (CheckPassword).
''' </summary>
Public Class SQLCommand

    ''' <summary>
    ''' The log-in rule (LoginForm1): trimmed and ignoring case.
    ''' </summary>
    Friend Shared Function PasswordMatches(typed As String, stored As String) As Boolean
        ' Nothing counts as an empty string on either side; for example, " Secret " matches
        ' "secret".
        Return String.Equals(If(typed, "").Trim, If(stored, "").Trim, StringComparison.OrdinalIgnoreCase)
    End Function

    Public Function CheckPassword() As Boolean
        ' Using disposes the prompt, because a form shown with ShowDialog is not disposed when it
        ' closes.
        Using prompt As New Form With {.Text = "SQL Command", .FormBorderStyle = FormBorderStyle.FixedDialog, .MaximizeBox = False, .MinimizeBox = False,
                                       .StartPosition = FormStartPosition.CenterParent, .ClientSize = New Size(260, 90)}
            Dim box As New TextBox With {.UseSystemPasswordChar = True, .Location = New Point(12, 30), .Width = 236}
            ' This button's DialogResult closes the prompt with OK; closing it any other way
            ' returns False without the failure message.
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(173, 58)}
            prompt.Controls.AddRange(New Control() {New Label With {.Text = "Enter your password", .Location = New Point(12, 10), .AutoSize = True}, box, ok})
            prompt.AcceptButton = ok
            If prompt.ShowDialog() <> DialogResult.OK Then Return False
            ' Rows.Find needs a primary key on dtUsers, and an unknown user falls through to the
            ' failure message.
            Dim user As DataRow = RRdata.dtUsers.Rows.Find(RRdata.userId)
            If user IsNot Nothing AndAlso PasswordMatches(box.Text, user("Password").ToString) Then Return True
        End Using
        MessageBox.Show("Password not recognised")
        Return False
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TextBox1.Text.Trim = "" Then Exit Sub
        If MessageBox.Show("Run this command on the database ?", "SQL Command", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then Exit Sub
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The Boolean result picks the label, and any exception, whatever its cause, is
            ' reported as the service being unavailable.
            Label1.Text = If(RRdata.DataSave.SQLNonQuery(TextBox1.Text), "Command completed", "Command failed")
        Catch ex As Exception
            Label1.Text = "Data Service not available"
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
End Class
