''' <summary>
''' Shows notesString for editing and returns the typed notes in it on OK.
''' </summary>
Public Class GetNotes
    Public notesString As String = ""

    Private Sub GetNotes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBox1.Text = notesString
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        notesString = TextBox1.Text.Trim
        DialogResult = DialogResult.OK
    End Sub
End Class
