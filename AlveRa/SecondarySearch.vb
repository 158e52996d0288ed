Imports System.Globalization
''' <summary>
''' Builds a filter over the contacts of the search results. Conditions on a contact field are
''' added to the filter text with AND; the text may also be edited by hand. FilterString is empty
''' after Cancel.
''' </summary>
Public Class SecondarySearch
    Private contacts As DataTable
    Public Property FilterString As String = ""

    Private Sub SecondarySearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        contacts = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent).ContactsTable
        For Each column As DataColumn In contacts.Columns
            ComboBox1.Items.Add(column.ColumnName)
        Next
        ComboBox2.Items.AddRange({"=", "<>", "Like", ">", "<"})
        ComboBox2.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' One filter condition, e.g. ("Location", "Like", "Lon", String) gives "[Location] LIKE
    ''' '%Lon%'". Text is quoted, dates are written as #MM/dd/yyyy#, numbers and booleans as given.
    ''' </summary>
    Public Shared Function Condition(ByVal field As String, ByVal op As String, ByVal value As String, ByVal columnType As Type) As String
        Dim literal As String
        If op = "Like" Then
            literal = "'%" & value.Replace("'", "''") & "%'"
            op = "LIKE"
        ElseIf columnType Is GetType(String) Then
            literal = "'" & value.Replace("'", "''") & "'"
        ElseIf columnType Is GetType(Date) Then
            literal = "#" & Date.Parse(value).ToString("MM/dd/yyyy", CultureInfo.InvariantCulture) & "#"
        Else
            literal = value
        End If
        Return String.Format("[{0}] {1} {2}", field, op, literal)
    End Function

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If ComboBox1.SelectedIndex < 0 Then Exit Sub
        Try
            Dim c As String = Condition(ComboBox1.Text, ComboBox2.Text, TextBox1.Text.Trim, contacts.Columns(ComboBox1.Text).DataType)
            TextBox2.Text = If(TextBox2.Text.Trim = "", c, TextBox2.Text.Trim & " AND " & c)
        Catch ex As FormatException
            MessageBox.Show("Please enter a date")
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        FilterString = TextBox2.Text.Trim
        DialogResult = DialogResult.OK
    End Sub
End Class
