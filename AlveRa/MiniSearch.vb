''' <summary>
''' A quick search: up to two field conditions, a skill and CV text, joined by AND or OR, on
''' contacts, clients, candidates, companies or vacancies. MiniController builds it and runs it in
''' a new Search tab.
''' </summary>
Public Class MiniSearch
    ' In MiniController.SetSearch order: contacts, clients, candidates, companies, vacancies.
    Private Shared ReadOnly Targets As String() = {"Contacts", "Clients", "Candidates", "Companies", "Vacancies"}
    Private Shared ReadOnly ContactFields As String() = {"LastName", "FirstName", "JobTitle", "Company", "Location", "Postcode", "Email", "Sector"}
    Private Shared ReadOnly CompanyFields As String() = {"CompanyName", "Location", "Postcode", "Sector", "CompanyStatus"}
    Private Shared ReadOnly VacancyFields As String() = {"JobTitle", "Company", "Location", "Sector", "Salary"}
    Private Shared ReadOnly Operators As String() = {"StartsWith", "Equals", "Contains"}

    ''' <summary>
    ''' Indexes follow Targets: 3 (Companies) gives company fields, 4 (Vacancies) vacancy fields,
    ''' and any other index, including -1, contact fields.
    ''' </summary>
    Friend Shared Function FieldsFor(target As Integer) As String()
        Return If(target = 3, CompanyFields, If(target = 4, VacancyFields, ContactFields))
    End Function

    Private Sub MiniSearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboBox1.Items.AddRange(Targets)
        ' Both operator lists get the same entries and start at StartsWith.
        For Each op As ComboBox In {ComboBox3, ComboBox5}
            op.Items.AddRange(Operators)
            op.SelectedIndex = 0
        Next
        ' Setting the index fires SelectedIndexChanged, which fills both field lists and enables
        ' the CV box for Candidates.
        ComboBox1.SelectedIndex = 2
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        For Each field As ComboBox In {ComboBox2, ComboBox4}
            ' The list is cleared first so fields of the previous target do not remain.
            field.Items.Clear()
            field.Items.AddRange(FieldsFor(ComboBox1.SelectedIndex))
            field.SelectedIndex = 0
        Next
        ' Only candidates have CVs to search.
        TextBox4.Enabled = ComboBox1.SelectedIndex = 2
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Each condition holds field, operator, value and a fourth string, passed in that order to
        ' SearchItem.
        Dim conditions As New List(Of String())
        ' Only the emptiness test trims; the value itself goes on as typed.
        If TextBox1.Text.Trim <> "" Then conditions.Add({ComboBox2.Text, ComboBox3.Text, TextBox1.Text, "Properties"})
        If TextBox2.Text.Trim <> "" Then conditions.Add({ComboBox4.Text, ComboBox5.Text, TextBox2.Text, "Properties"})
        If TextBox3.Text.Trim <> "" Then conditions.Add({"Skill", "Equals", TextBox3.Text, "KeySkills"})
        ' CV text left in the box is ignored once a target other than candidates is chosen, since
        ' the box is then disabled.
        If TextBox4.Enabled AndAlso TextBox4.Text.Trim <> "" Then conditions.Add({"CVText", "Equals", TextBox4.Text, "CVText"})
        If conditions.Count = 0 Then
            MessageBox.Show("Please enter something to search for")
            Exit Sub
        End If
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim search As New MiniController
            ' The target index and the radio button's state are set before any condition is added.
            search.SetSearch(ComboBox1.SelectedIndex, RadioButton1.Checked)
            For Each c As String() In conditions
                search.SearchItem(c(0), c(1), c(2), c(3))
            Next
            search.DoSearch(False)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        ' Also reached after an error message, so the dialog closes once any condition was
        ' entered.
        DialogResult = DialogResult.OK
    End Sub
End Class
