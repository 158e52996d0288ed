''' <summary>
''' The user's telephone extension and PIN, kept in this PC's user settings and in
''' RRdata.TelExtension and TelExtPin for the session.
''' </summary>
Public Class TelExtensionDetails
    Private Sub TelExtensionDetails_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBox1.Text = My.Settings.TelExtension
        TextBox2.Text = My.Settings.TelExtPin
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        My.Settings.TelExtension = TextBox1.Text.Trim
        My.Settings.TelExtPin = TextBox2.Text.Trim
        My.Settings.Save()
        RRdata.TelExtension = My.Settings.TelExtension
        RRdata.TelExtPin = My.Settings.TelExtPin
        DialogResult = DialogResult.OK
    End Sub
End Class
