<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SearchBox
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button With {.Name = "Button1", .Text = "First name", .Location = New Point(12, 12), .Size = New Size(100, 23), .TabIndex = 0}
        Me.Button2 = New System.Windows.Forms.Button With {.Name = "Button2", .Text = "Last name", .Location = New Point(118, 12), .Size = New Size(100, 23), .TabIndex = 1}
        Me.CheckBox1 = New System.Windows.Forms.CheckBox With {.Name = "CheckBox1", .Text = "Anywhere in the name", .AutoSize = True, .Location = New Point(12, 45), .TabIndex = 2}
        Me.Button3 = New System.Windows.Forms.Button With {.Name = "Button3", .Text = "Cancel", .Location = New Point(143, 70), .Size = New Size(75, 23), .TabIndex = 3, .DialogResult = System.Windows.Forms.DialogResult.Cancel}
        Me.SuspendLayout()
        Me.CancelButton = Me.Button3
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(230, 100)
        Me.Controls.AddRange(New Control() {Me.Button1, Me.Button2, Me.CheckBox1, Me.Button3})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SearchBox"
        Me.Text = "Search"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
End Class
