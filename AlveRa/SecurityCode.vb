''' <summary>
''' Takes the authorisation code given by Support into RRdata.sSecurityCode; the caller passes it to
''' the data service, which decides whether it is accepted.
''' </summary>
Public Class SecurityCode
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TextBox1.Text.Trim = "" Then Exit Sub
        RRdata.sSecurityCode = TextBox1.Text.Trim
        DialogResult = DialogResult.OK
    End Sub
End Class
