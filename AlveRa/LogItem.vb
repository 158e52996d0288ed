''' <summary>
''' Asks for a log entry on an item: its subject and text, written into the log handler that asked
''' for it with the item's key and the time. The handler saves it.
''' </summary>
Public Class LogItem
    Private ReadOnly handler As LogHandler
    Private ReadOnly itemKey As String

    Public Sub New(ByVal sender As LogHandler, ByVal key As String)
        InitializeComponent()
        handler = sender
        itemKey = key
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If String.IsNullOrWhiteSpace(TextBox1.Text) Then
            MessageBox.Show("Please enter the subject of the log")
            Exit Sub
        End If
        handler.ItemId = itemKey
        handler.Subject = TextBox1.Text.Trim
        handler.LogItemText = TextBox2.Text
        handler.ItemDate = Date.Now
        DialogResult = DialogResult.OK
    End Sub
End Class
