<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ExtractEmailAddresses
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label With {.Name = "Label1", .Text = "", .AutoSize = True, .Location = New Point(12, 12)}
        Me.TextBox1 = New System.Windows.Forms.TextBox With {.Name = "TextBox1", .Location = New Point(12, 32), .Size = New Size(376, 20), .TabIndex = 0, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Height = 254}
        Me.Button1 = New System.Windows.Forms.Button With {.Name = "Button1", .Text = "Add Files", .Location = New Point(12, 296), .Size = New Size(75, 23), .TabIndex = 1}
        Me.Button2 = New System.Windows.Forms.Button With {.Name = "Button2", .Text = "Copy", .Location = New Point(232, 296), .Size = New Size(75, 23), .TabIndex = 2}
        Me.Button3 = New System.Windows.Forms.Button With {.Name = "Button3", .Text = "Close", .Location = New Point(313, 296), .Size = New Size(75, 23), .TabIndex = 3, .DialogResult = System.Windows.Forms.DialogResult.Cancel}
        Me.SuspendLayout()
        Me.CancelButton = Me.Button3
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 330)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.TextBox1, Me.Button1, Me.Button2, Me.Button3})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExtractEmailAddresses"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Extract E-Mail Addresses"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
End Class
