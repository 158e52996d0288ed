<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class TwitterAccount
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
        Me.Label1 = New Label With {.Name = "Label1", .Text = "Account", .AutoSize = True, .Location = New Point(12, 15)}
        Me.TextBox1 = New TextBox With {.Name = "TextBox1", .Location = New Point(90, 12), .Size = New Size(260, 20)}
        Me.Label2 = New Label With {.Name = "Label2", .Text = "Description", .AutoSize = True, .Location = New Point(12, 41)}
        Me.TextBox2 = New TextBox With {.Name = "TextBox2", .Location = New Point(90, 38), .Size = New Size(260, 20)}
        Me.Label3 = New Label With {.Name = "Label3", .Text = "Access token", .AutoSize = True, .Location = New Point(12, 67)}
        Me.TextBox3 = New TextBox With {.Name = "TextBox3", .Multiline = True, .Location = New Point(90, 64), .Size = New Size(260, 60)}
        Me.Button1 = New Button With {.Name = "Button1", .Text = "OK", .Location = New Point(194, 142), .Size = New Size(75, 23)}
        Me.Button2 = New Button With {.Name = "Button2", .Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(275, 142), .Size = New Size(75, 23)}
        Me.AcceptButton = Me.Button1
        Me.CancelButton = Me.Button2
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(362, 177)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.TextBox1, Me.Label2, Me.TextBox2, Me.Label3, Me.TextBox3, Me.Button1, Me.Button2})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TwitterAccount"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Twitter Account"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
End Class
