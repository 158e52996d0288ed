<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SQLCommand
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label2 = New System.Windows.Forms.Label With {.Name = "Label2", .Text = "Database update to run", .AutoSize = True, .Location = New Point(12, 12)}
        Me.TextBox1 = New System.Windows.Forms.TextBox With {.Name = "TextBox1", .Location = New Point(12, 32), .Size = New Size(536, 20), .TabIndex = 0, .Multiline = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Height = 256, .Font = New Font("Consolas", 9.75!), .AcceptsReturn = True, .AcceptsTab = True}
        Me.Label1 = New System.Windows.Forms.Label With {.Name = "Label1", .Text = "", .AutoSize = True, .Location = New Point(12, 301)}
        Me.Button1 = New System.Windows.Forms.Button With {.Name = "Button1", .Text = "Execute", .Location = New Point(392, 296), .Size = New Size(75, 23), .TabIndex = 1}
        Me.Button2 = New System.Windows.Forms.Button With {.Name = "Button2", .Text = "Close", .Location = New Point(473, 296), .Size = New Size(75, 23), .TabIndex = 2, .DialogResult = System.Windows.Forms.DialogResult.Cancel}
        Me.SuspendLayout()
        Me.CancelButton = Me.Button2
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 330)
        Me.Controls.AddRange(New Control() {Me.Label2, Me.TextBox1, Me.Label1, Me.Button1, Me.Button2})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SQLCommand"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SQL Command"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
