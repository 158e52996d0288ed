' Closes this window when Button1 is clicked, doing nothing else.
Option Explicit On

Public Class CreditWarning
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
