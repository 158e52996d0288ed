<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ReSkill2
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label With {.Name = "Label1", .Text = "Sector", .AutoSize = True, .Location = New Point(12, 15)}
        Me.ComboBox1 = New System.Windows.Forms.ComboBox With {.Name = "ComboBox1", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(70, 12), .Size = New Size(238, 21), .TabIndex = 0}
        Me.Label2 = New System.Windows.Forms.Label With {.Name = "Label2", .Text = "", .AutoSize = True, .Location = New Point(12, 50)}
        Me.Button1 = New System.Windows.Forms.Button With {.Name = "Button1", .Text = "Re-skill", .Location = New Point(152, 86), .Size = New Size(75, 23), .TabIndex = 1}
        Me.Button2 = New System.Windows.Forms.Button With {.Name = "Button2", .Text = "Close", .Location = New Point(233, 86), .Size = New Size(75, 23), .TabIndex = 2, .DialogResult = System.Windows.Forms.DialogResult.Cancel}
        Me.SuspendLayout()
        Me.CancelButton = Me.Button2
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 120)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.ComboBox1, Me.Label2, Me.Button1, Me.Button2})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ReSkill2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Re-skill Candidates"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
