''' <summary>
''' Shows notes read-only.
''' </summary>
Public Class ShowNotes
    Public Sub New(notes As String)
        InitializeComponent()
        TextBox1.Text = notes
    End Sub
End Class
