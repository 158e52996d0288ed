''' <summary>
''' Shows a diary note whose reminder has come due; the caller has already cleared the reminder.
''' </summary>
Public Class Reminder
    Public Sub New(row As DataRow)
        InitializeComponent()
        Label1.Text = CDate(row("ItemDate")).ToString("dd MMM yyyy") & "  " & row("Time").ToString
        Label2.Text = row("Subject").ToString
        TextBox1.Text = row("Text").ToString
    End Sub
End Class
