''' <summary>
''' Edits one vacancy of the web site list: the row of the list shown in the web manager, whose
''' changes are sent to the site from there.
''' </summary>
Public Class WebEntry
    Private ReadOnly entry As DataRowView

    Public Sub New(ByVal manager As WebManager, ByVal row As DataRowView)
        InitializeComponent()
        entry = row
        TextBox1.Text = row("JobTitle").ToString
        TextBox2.Text = row("Location").ToString
        TextBox3.Text = row("Salary").ToString
        DateTimePicker1.Value = If(row.Row.IsNull("ExpiryDate"), Date.Today, CDate(row("ExpiryDate")))
        CheckBox1.Checked = Not row.Row.IsNull("ShowVacancy") AndAlso CBool(row("ShowVacancy"))
        TextBox4.Text = row("VacancyText").ToString
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If String.IsNullOrWhiteSpace(TextBox1.Text) Then
            MessageBox.Show("Please enter the job title")
            Exit Sub
        End If
        entry("JobTitle") = TextBox1.Text.Trim
        entry("Location") = TextBox2.Text.Trim
        entry("Salary") = TextBox3.Text.Trim
        entry("ExpiryDate") = DateTimePicker1.Value.Date
        entry("ShowVacancy") = CheckBox1.Checked
        entry("VacancyText") = TextBox4.Text
        entry.EndEdit()
        DialogResult = DialogResult.OK
    End Sub
End Class
