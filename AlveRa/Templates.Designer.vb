<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Templates
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label With {.Name = "Label1", .Text = "Folder", .AutoSize = True, .Location = New Point(12, 15)}
        Me.ComboBox1 = New System.Windows.Forms.ComboBox With {.Name = "ComboBox1", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(60, 12), .Size = New Size(200, 21), .TabIndex = 0}
        Me.ListBox1 = New System.Windows.Forms.ListBox With {.Name = "ListBox1", .Location = New Point(12, 42), .Size = New Size(320, 238), .TabIndex = 1}
        Me.Button1 = New System.Windows.Forms.Button With {.Name = "Button1", .Text = "Get Copy", .Location = New Point(346, 42), .Size = New Size(82, 23), .TabIndex = 2}
        Me.Button2 = New System.Windows.Forms.Button With {.Name = "Button2", .Text = "Save New", .Location = New Point(346, 71), .Size = New Size(82, 23), .TabIndex = 3}
        Me.Button3 = New System.Windows.Forms.Button With {.Name = "Button3", .Text = "Delete", .Location = New Point(346, 100), .Size = New Size(82, 23), .TabIndex = 4}
        Me.Button4 = New System.Windows.Forms.Button With {.Name = "Button4", .Text = "Close", .Location = New Point(346, 257), .Size = New Size(82, 23), .TabIndex = 5, .DialogResult = System.Windows.Forms.DialogResult.Cancel}
        Me.SuspendLayout()
        Me.CancelButton = Me.Button4
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(440, 300)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.ComboBox1, Me.ListBox1, Me.Button1, Me.Button2, Me.Button3, Me.Button4})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Templates"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Templates"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
End Class
