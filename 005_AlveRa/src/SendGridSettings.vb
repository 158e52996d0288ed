''' <summary>
''' Asks for the details of a SendGrid mailing: the subject, the sender's address (the user's own
''' by default) and the SendGrid template's id and name.
''' </summary>
Public Class SendGridSettings
    Public Property Subject As String = ""
    Public Property FromAddress As String = ""
    Public Property TemplateId As String = ""
    Public Property TemplateName As String = ""

    Private Sub SendGridSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim user As DataRow = CType(RSObjectModel.Application.Factory.GetUserRecord, DataRow)
        If user IsNot Nothing Then TextBox2.Text = user("Email").ToString
    End Sub

    Public Shared Function IsComplete(ByVal subjectText As String, ByVal fromText As String, ByVal templateIdText As String) As Boolean
        Return Not String.IsNullOrWhiteSpace(subjectText) AndAlso Not String.IsNullOrWhiteSpace(templateIdText) AndAlso fromText.Contains("@")
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Not IsComplete(TextBox1.Text, TextBox2.Text, TextBox3.Text) Then
            MessageBox.Show("Please enter the subject, the sender's e-mail address and the template id")
            Exit Sub
        End If
        Subject = TextBox1.Text.Trim
        FromAddress = TextBox2.Text.Trim
        TemplateId = TextBox3.Text.Trim
        TemplateName = TextBox4.Text.Trim
        DialogResult = DialogResult.OK
    End Sub
End Class
