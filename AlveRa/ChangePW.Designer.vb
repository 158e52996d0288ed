<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ChangePW
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label With {.Name = "Label1", .Text = "Current password", .AutoSize = True, .Location = New Point(12, 15)}
        Me.TextBox1 = New System.Windows.Forms.TextBox With {.Name = "TextBox1", .UseSystemPasswordChar = True, .Location = New Point(150, 12), .Size = New Size(160, 20), .TabIndex = 0}
        Me.Label2 = New System.Windows.Forms.Label With {.Name = "Label2", .Text = "New password", .AutoSize = True, .Location = New Point(12, 45)}
        Me.TextBox2 = New System.Windows.Forms.TextBox With {.Name = "TextBox2", .UseSystemPasswordChar = True, .Location = New Point(150, 42), .Size = New Size(160, 20), .TabIndex = 1}
        Me.Label3 = New System.Windows.Forms.Label With {.Name = "Label3", .Text = "Confirm new password", .AutoSize = True, .Location = New Point(12, 75)}
        Me.TextBox3 = New System.Windows.Forms.TextBox With {.Name = "TextBox3", .UseSystemPasswordChar = True, .Location = New Point(150, 72), .Size = New Size(160, 20), .TabIndex = 2}
        Me.Button1 = New System.Windows.Forms.Button With {.Name = "Button1", .Text = "OK", .Location = New Point(154, 108), .Size = New Size(75, 23), .TabIndex = 3}
        Me.Button2 = New System.Windows.Forms.Button With {.Name = "Button2", .Text = "Cancel", .DialogResult = System.Windows.Forms.DialogResult.Cancel, .Location = New Point(235, 108), .Size = New Size(75, 23), .TabIndex = 4}
        Me.SuspendLayout()
        Me.AcceptButton = Me.Button1
        Me.CancelButton = Me.Button2
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(324, 143)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.TextBox1, Me.Label2, Me.TextBox2, Me.Label3, Me.TextBox3, Me.Button1, Me.Button2})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ChangePW"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Change Password"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
