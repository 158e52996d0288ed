''' <summary>
''' Names a contact of the active document's data object: title, first, last and display name; the
''' display name follows the first and last names as they are typed. OK writes them to the contact
''' and raises NameChanged.
''' </summary>
Public Class ContactName
    Public Delegate Sub NameChangedEventHandler()
    Public Event NameChanged As NameChangedEventHandler
    Private ReadOnly drContact As DataRow

    Public Sub New(ByVal Id As String)
        InitializeComponent()
        For Each title As DataRow In RRdata.dtTitles.Rows
            ComboBox1.Items.Add(title("Title").ToString)
        Next
        drContact = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent).ContactsTable.Rows.Find(Id)
        If drContact Is Nothing Then Exit Sub
        ComboBox1.Text = drContact("Title").ToString
        TextBox1.Text = drContact("FirstName").ToString
        TextBox2.Text = drContact("LastName").ToString
        TextBox3.Text = drContact("DisplayName").ToString
    End Sub

    Private Sub Names_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox1.TextChanged, TextBox2.TextChanged
        TextBox3.Text = (TextBox1.Text.Trim & " " & TextBox2.Text.Trim).Trim
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If drContact Is Nothing Then
            DialogResult = DialogResult.Cancel
            Exit Sub
        End If
        If String.IsNullOrWhiteSpace(TextBox3.Text) Then
            MessageBox.Show("Please enter the contact's name")
            Exit Sub
        End If
        drContact("Title") = ComboBox1.Text.Trim
        drContact("FirstName") = TextBox1.Text.Trim
        drContact("LastName") = TextBox2.Text.Trim
        drContact("DisplayName") = TextBox3.Text.Trim
        drContact.EndEdit()
        RaiseEvent NameChanged()
        DialogResult = DialogResult.OK
    End Sub
End Class
