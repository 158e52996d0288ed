''' <summary>
''' The text messaging account: the Services row of type 2 that SendSMS.Connect reads (provider,
''' logon name, PIN in Password, sender ID in ItemValue1). Saving updates the row, or adds it.
''' </summary>
Public Class SMSSetup
    ''' <summary>
    ''' Stays empty until Load finds an existing type-2 row, and Button1 uses it to choose between
    ''' inserting a new row and updating that one.
    ''' </summary>
    Private serviceId As String = ""

    Private Shared Function SqlText(value As String) As String
        ' Trims each value and doubles its single quotes so it fits inside an N'...' literal; for
        ' example, " O'Neil " becomes O''Neil.
        Return value.Trim.Replace("'", "''")
    End Function

    Private Sub SMSSetup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Only the first type-2 row is read, and any further ones are ignored.
            Dim dt As DataTable = RRdata.DataServer.SelectFromTable("Services", "ServiceType = 2")
            If dt.Rows.Count = 0 Then Exit Sub
            Dim row As DataRow = dt.Rows(0)
            ' The first column is taken as the ServiceId that the Update statement later matches.
            serviceId = row(0).ToString
            TextBox1.Text = row("ServiceProvider").ToString
            TextBox2.Text = row("LogonName").ToString
            TextBox3.Text = row("Password").ToString
            TextBox4.Text = row("ItemValue1").ToString
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim sql As String
        If serviceId = "" Then
            ' The new key is kept in serviceId, so saving again on the same form updates this row
            ' instead of inserting another.
            serviceId = RSObjectModel.Application.Factory.GetStringKey
            sql = String.Format("Insert Into Services (ServiceId, ServiceName, ServiceType, ServiceProvider, LogonName, Password, ItemValue1) Values ('{0}', 'SMS', 2, N'{1}', N'{2}', N'{3}', N'{4}')",
                                SqlText(serviceId), SqlText(TextBox1.Text), SqlText(TextBox2.Text), SqlText(TextBox3.Text), SqlText(TextBox4.Text))
        Else
            sql = String.Format("Update Services Set ServiceProvider=N'{0}', LogonName=N'{1}', Password=N'{2}', ItemValue1=N'{3}' Where ServiceId='{4}'",
                                SqlText(TextBox1.Text), SqlText(TextBox2.Text), SqlText(TextBox3.Text), SqlText(TextBox4.Text), SqlText(serviceId))
        End If
        Try
            ' A False return and a socket failure both leave the form open with a message; any
            ' other exception propagates.
            If Not RRdata.DataSave.SQLNonQuery(sql) Then
                MessageBox.Show("The text messaging details could not be saved")
                Exit Sub
            End If
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
            Exit Sub
        End Try
        ' Only a successful save sets OK.
        DialogResult = DialogResult.OK
    End Sub
End Class
