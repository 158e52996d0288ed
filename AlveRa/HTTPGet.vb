''' <summary>
''' One HTTP GET. ResponseText holds the reply, or text starting "No server" when there is none.
''' </summary>
Public Class HTTPGet

    Public Property ResponseText As String = ""

    Public Sub HTTPRequest(ByVal url As String)
        Try
            Using client As New WebClient()
                client.Encoding = System.Text.Encoding.UTF8
                ResponseText = client.DownloadString(url)
            End Using
        Catch ex As WebException
            ResponseText = "No server response: " & ex.Message
        End Try
    End Sub

End Class
