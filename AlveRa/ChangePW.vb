
''' <summary>
''' Changes the logged-in user's password. The current password must be given, and the new one
''' twice. It is stored trimmed and in lower case in Users.Password and in the user's dtUsers row,
''' so LoginForm1 accepts it at the next log-in.
''' </summary>
Public Class ChangePW

    ''' <summary>
    ''' Returns "" when the change is allowed, else the reason. Passwords compare as LoginForm1
    ''' compares them: trimmed and ignoring case. A blank password is the one LoginForm1 replaces.
    ''' </summary>
    Friend Shared Function CheckNewPassword(current As String, typedCurrent As String, newPassword As String, confirm As String) As String
        Dim pw As String = If(newPassword, "").Trim
        If Not String.Equals(If(current, "").Trim, If(typedCurrent, "").Trim, StringComparison.OrdinalIgnoreCase) Then Return "Current password not recognised"
        If pw = "" Then Return "Please enter the new password"
        If Not String.Equals(pw, If(confirm, "").Trim, StringComparison.OrdinalIgnoreCase) Then Return "The new passwords do not match"
        Return ""
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim user As DataRow = RRdata.dtUsers.Rows.Find(RRdata.userId)
        If user Is Nothing Then Exit Sub
        Dim reason As String = CheckNewPassword(user("Password").ToString, TextBox1.Text, TextBox2.Text, TextBox3.Text)
        If reason <> "" Then
            MessageBox.Show(reason)
            Exit Sub
        End If
        Dim pw As String = TextBox2.Text.Trim.ToLower
        Try
            Cursor.Current = Cursors.WaitCursor
            If Not RRdata.DataSave.SQLNonQuery(String.Format("Update Users Set Password=N'{0}' Where UserId='{1}'", pw.Replace("'", "''"), RRdata.userId.Replace("'", "''"))) Then
                MessageBox.Show("The password could not be saved")
                Exit Sub
            End If
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
            Exit Sub
        Finally
            Cursor.Current = Cursors.Default
        End Try
        user("Password") = pw
        ' The must-change flag set at log-in is cleared; a guest (4) stays a guest.
        If user.Table.Columns.Contains("UserStatus") AndAlso Not user.IsNull("UserStatus") AndAlso CInt(user("UserStatus")) = UserStatusCodes.MustChangePassword Then user("UserStatus") = 0
        user.EndEdit()
        MessageBox.Show("Your password has been changed")
        DialogResult = DialogResult.OK
    End Sub
End Class
