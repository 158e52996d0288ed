''' <summary>
''' Saves the EMailSettings user setting as the opposite of CheckBox1's state when Button1 is
''' clicked, persists it, then closes the form.
''' </summary>
Public Class EMailerSettings

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If Me.CheckBox1.Checked Then
            My.Settings.EMailSettings = False
        Else
            My.Settings.EMailSettings = True
        End If
        My.Settings.Save()
        Me.Close()
    End Sub

    Private Sub EMailerSettings_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
