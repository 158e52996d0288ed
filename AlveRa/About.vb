''' <summary>
''' Shows the program version and what the data service answers: its status (Ping) and the licence
''' held in its first Services row of type 0, as the data service status menu item does.
''' </summary>
Public Class About
    Private Sub About_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label1.Text = System.Windows.Forms.Application.ProductName & "  Version " & System.Windows.Forms.Application.ProductVersion
        Dim info As New System.Text.StringBuilder
        Try
            Cursor.Current = Cursors.WaitCursor
            info.AppendLine(RRdata.DataProperties.Ping)
            Dim licence As DataTable = RRdata.DataServer.SQLQuery("Services", "SELECT * FROM Services WHERE ServiceType = 0")
            If licence.Rows.Count = 0 Then
                info.AppendLine("No licence details held")
            Else
                Dim row As DataRow = licence.Rows(0)
                info.AppendLine("Site Code " & row("SiteCode").ToString)
                info.AppendLine(row("UsersLicenced").ToString & " Clients Licenced")
                If Not row.IsNull("ExpiryDate") Then info.AppendLine("Expires " & CDate(row("ExpiryDate")).ToString("dd MMM yyyy"))
            End If
        Catch ex As Exception
            info.AppendLine("Data Service not available")
        Finally
            Cursor.Current = Cursors.Default
        End Try
        TextBox1.Text = info.ToString
    End Sub
End Class
