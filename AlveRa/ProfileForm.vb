''' <summary>
''' Asks for a profile item, new or given: its text (Item) and the short form used as its report
''' header.
''' </summary>
Public Class ProfileForm
    Public Property Item As String = ""
    Public Property ShortForm As String = ""

    Private Sub ProfileForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBox1.Text = Item
        TextBox2.Text = ShortForm
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If String.IsNullOrWhiteSpace(TextBox1.Text) Then
            MessageBox.Show("Please enter the profile item")
            Exit Sub
        End If
        Item = TextBox1.Text.Trim
        ShortForm = TextBox2.Text.Trim
        DialogResult = DialogResult.OK
    End Sub
End Class
