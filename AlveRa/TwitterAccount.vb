''' <summary>
''' Adds a Twitter account: a Services row of type 17 holding the account name, a description and
''' the account's serialised access token. OK saves it and adds it to the lookup tables.
''' </summary>
Public Class TwitterAccount
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If String.IsNullOrWhiteSpace(TextBox1.Text) Then
            MessageBox.Show("Please enter the account name")
            Exit Sub
        End If
        ' A token that cannot be deserialised gives Nothing and is refused before anything is
        ' sent.
        If SilverTweet.TwitterConnection.AccessToken.DeSerialiseAccessToken(TextBox3.Text.Trim) Is Nothing Then
            MessageBox.Show("Please paste the account's access token")
            Exit Sub
        End If
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Fetching the Services table gives the new row its schema and a DataSet that SaveData
            ' can send back.
            Dim data As DataSet = RRdata.DataProperties.GetSubDataSet(New ArrayList From {"Services"})
            Dim account As DataRow = data.Tables("Services").NewRow
            account("ServiceId") = RSObjectModel.Application.Factory.GetStringKey
            account("ServiceName") = TextBox1.Text.Trim
            account("ServiceType") = 17
            account("Description") = TextBox2.Text.Trim
            account("ConnectionString") = TextBox3.Text.Trim
            data.Tables("Services").Rows.Add(account)
            Dim result As String = RRdata.DataSave.SaveData(data)
            ' The text "ok", in any case, means saved; any other answer is shown as the reason and
            ' the form stays open.
            If Not String.Equals(result, "ok", StringComparison.OrdinalIgnoreCase) Then
                MessageBox.Show("The account was not saved: " & result)
                Exit Sub
            End If
            Dim services As DataTable = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Services")
            ' The saved row is copied into the application's Services lookup table; ImportRow
            ' appends it last, and AcceptChanges marks that copy unchanged so it is not held as a
            ' pending addition.
            services.ImportRow(account)
            services.Rows(services.Rows.Count - 1).AcceptChanges()
            RRdata.DataSave.MenusUpdated()
            DialogResult = DialogResult.OK
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Finally
            ' Restores the cursor on every exit, the early one after a failed save included.
            Cursor.Current = Cursors.Default
        End Try
    End Sub
End Class
