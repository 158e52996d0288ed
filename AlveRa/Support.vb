''' <summary>
''' Puts the problem the user describes, with this program's version, the user, the PC and the data
''' service's answer, on the clipboard to be sent to Support.
''' </summary>
Public Class Support

    Friend Shared Function Details(description As String, dataService As String) As String
        Return String.Join(Environment.NewLine, {description.Trim, "",
            "Version: " & System.Windows.Forms.Application.ProductVersion,
            "User: " & RRdata.sLogInName,
            "PC: " & Environment.MachineName,
            "System: " & Environment.OSVersion.ToString,
            "Data service: " & dataService})
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim answer As String
        Try
            answer = RRdata.DataProperties.Ping
        Catch ex As Exception
            answer = "not available"
        End Try
        Clipboard.SetText(Details(TextBox1.Text, answer))
        MessageBox.Show("The details are on the clipboard - paste them into your message to Support")
    End Sub
End Class
