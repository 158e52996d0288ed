''' <summary>
''' Sets the file name an e-mailed CV is saved under when the attachments are imported. OK marks
''' the attachment for transfer under that name, which must be a bare file name.
''' </summary>
Public Class CVAttachDetail
    Private ReadOnly entry As DataRowView

    Public Sub New(ByVal row As DataRowView)
        InitializeComponent()
        entry = row
        Label2.Text = row("SenderName").ToString & ": " & row("AttachmentName").ToString
        Dim saveAs As String = row("Saveas").ToString
        TextBox1.Text = If(saveAs.StartsWith("Don't") OrElse Not IsPlainFileName(saveAs), row("AttachmentName").ToString, saveAs)
    End Sub

    ' The import's own rule (OutLookInterface.IsPlainFileName), and not blank.
    Public Shared Function IsPlainFileName(ByVal fileName As String) As Boolean
        Return Not String.IsNullOrWhiteSpace(fileName) AndAlso OutLookInterface.IsPlainFileName(fileName)
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim name As String = TextBox1.Text.Trim
        If Not IsPlainFileName(name) Then
            MessageBox.Show("Please enter a file name without a folder")
            Exit Sub
        End If
        entry("Saveas") = name
        entry("Transfer") = True
        entry.EndEdit()
        DialogResult = DialogResult.OK
    End Sub
End Class
