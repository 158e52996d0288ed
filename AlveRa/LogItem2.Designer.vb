<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LogItem2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.Label1 = New Label With {.Name = "Label1", .Text = "Subject", .AutoSize = True, .Location = New Point(12, 15)}
        Me.TextBox1 = New TextBox With {.Name = "TextBox1", .Location = New Point(70, 12), .Size = New Size(310, 20)}
        Me.TextBox2 = New TextBox With {.Name = "TextBox2", .Multiline = True, .ScrollBars = ScrollBars.Vertical, .Location = New Point(12, 38), .Size = New Size(368, 144)}
        Me.Button1 = New Button With {.Name = "Button1", .Text = "OK", .Location = New Point(224, 197), .Size = New Size(75, 23)}
        Me.Button2 = New Button With {.Name = "Button2", .Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(305, 197), .Size = New Size(75, 23)}
        Me.AcceptButton = Me.Button1
        Me.CancelButton = Me.Button2
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(392, 232)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.TextBox1, Me.TextBox2, Me.Button1, Me.Button2})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LogItem2"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Log"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
End Class
