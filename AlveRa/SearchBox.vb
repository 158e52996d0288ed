''' <summary>
''' Drops down under the main window's name box: the typed text is looked up in the All Contacts
''' explorer as a first name or as a last name, from its start or anywhere in it.
''' </summary>
Public Class SearchBox
    Private ReadOnly searchText As String

    Public Sub New(text As String, words As String())
        InitializeComponent()
        searchText = If(words.Length = 0, text, String.Join(" ", words.Where(Function(w) w <> "")))
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        RRdata.allContactsList.ShowList(searchText, "", CheckBox1.Checked)
        DialogResult = DialogResult.OK
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        RRdata.allContactsList.ShowList("", searchText, CheckBox1.Checked)
        DialogResult = DialogResult.OK
    End Sub
End Class
