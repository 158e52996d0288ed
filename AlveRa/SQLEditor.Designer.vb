<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SQLEditor
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label With {.Name = "Label1", .Text = "Script", .AutoSize = True, .Location = New Point(12, 15)}
        Me.ComboBox1 = New System.Windows.Forms.ComboBox With {.Name = "ComboBox1", .Location = New Point(60, 12), .Size = New Size(300, 21), .TabIndex = 0}
        Me.Button3 = New System.Windows.Forms.Button With {.Name = "Button3", .Text = "Save Script", .Location = New Point(366, 11), .Size = New Size(90, 23), .TabIndex = 1}
        Me.TextBox1 = New System.Windows.Forms.TextBox With {.Name = "TextBox1", .Location = New Point(12, 42), .Size = New Size(536, 20), .TabIndex = 2, .Multiline = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Height = 276, .Font = New Font("Consolas", 9.75!), .AcceptsReturn = True, .AcceptsTab = True}
        Me.Button1 = New System.Windows.Forms.Button With {.Name = "Button1", .Text = "Run", .Location = New Point(392, 326), .Size = New Size(75, 23), .TabIndex = 3, .DialogResult = System.Windows.Forms.DialogResult.OK}
        Me.Button2 = New System.Windows.Forms.Button With {.Name = "Button2", .Text = "Cancel", .Location = New Point(473, 326), .Size = New Size(75, 23), .TabIndex = 4, .DialogResult = System.Windows.Forms.DialogResult.Cancel}
        Me.SuspendLayout()
        Me.CancelButton = Me.Button2
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 360)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.ComboBox1, Me.Button3, Me.TextBox1, Me.Button1, Me.Button2})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "SQLEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SQL Editor"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
