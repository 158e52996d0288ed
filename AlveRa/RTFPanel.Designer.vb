<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RTFPanel
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox With {.Name = "RichTextBox1", .Dock = DockStyle.Fill, .ReadOnly = True, .BackColor = SystemColors.Window, .TabIndex = 0}
        Me.Button1 = New System.Windows.Forms.Button With {.Name = "Button1", .Text = "Close", .Location = New Point(0, 0), .Size = New Size(75, 23), .TabIndex = 1, .DialogResult = System.Windows.Forms.DialogResult.Cancel}
        Me.SuspendLayout()
        Me.Button1.Dock = DockStyle.Bottom
        Me.CancelButton = Me.Button1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 480)
        Me.Controls.AddRange(New Control() {Me.RichTextBox1, Me.Button1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "RTFPanel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "What's New"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
