' Dialog shown after a connection attempt fails, offering three choices. Each button only sets
' DialogResult, which closes the form when it was opened with ShowDialog and hands the choice
' back: Retry to try again, Abort to end, Cancel to reconfigure.
Imports System.Windows.Forms
Public Class FailedToConnect

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' try again
        Me.DialogResult = System.Windows.Forms.DialogResult.Retry
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' end - close
        Me.DialogResult = System.Windows.Forms.DialogResult.Abort
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' RE-Configure
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub FailedToConnect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Drawing.Color.FromArgb(216, 228, 248)
        ' Clears the text box's selection so its text is not shown highlighted, and puts focus on
        ' the Retry button instead.
        TextBox1.Select(0, 0)
        Me.ActiveControl = Button1
    End Sub
End Class
