''' <summary>
''' Asks for a log entry: its subject and, unless the data panel is disabled, the longer log text.
''' </summary>
Public Class LogItemBasic
    Private subject1 As String = ""
    Private logData1 As String = ""

    Public ReadOnly Property Subject As String
        Get
            Return subject1
        End Get
    End Property

    Public ReadOnly Property LogData As String
        Get
            Return logData1
        End Get
    End Property

    Public Sub DisableDataPanel()
        TextBox2.Enabled = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If String.IsNullOrWhiteSpace(TextBox1.Text) Then
            MessageBox.Show("Please enter the subject of the log")
            Exit Sub
        End If
        subject1 = TextBox1.Text.Trim
        logData1 = If(TextBox2.Enabled, TextBox2.Text, "")
        DialogResult = DialogResult.OK
    End Sub
End Class
