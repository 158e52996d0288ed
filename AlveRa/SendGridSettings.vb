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

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Subject = TextBox1.Text.Trim
        FromAddress = TextBox2.Text.Trim
        TemplateId = TextBox3.Text.Trim
        TemplateName = TextBox4.Text.Trim
        DialogResult = DialogResult.OK
    End Sub
End Class
