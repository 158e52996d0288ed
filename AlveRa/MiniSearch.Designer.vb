<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MiniSearch
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label With {.Name = "Label1", .Text = "Search for", .AutoSize = True, .Location = New Point(12, 15)}
        Me.ComboBox1 = New System.Windows.Forms.ComboBox With {.Name = "ComboBox1", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(90, 12), .Size = New Size(150, 21), .TabIndex = 0}
        Me.ComboBox2 = New System.Windows.Forms.ComboBox With {.Name = "ComboBox2", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(12, 45), .Size = New Size(120, 21), .TabIndex = 1}
        Me.ComboBox3 = New System.Windows.Forms.ComboBox With {.Name = "ComboBox3", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(138, 45), .Size = New Size(90, 21), .TabIndex = 2}
        Me.TextBox1 = New System.Windows.Forms.TextBox With {.Name = "TextBox1", .Location = New Point(234, 45), .Size = New Size(184, 20), .TabIndex = 3}
        Me.ComboBox4 = New System.Windows.Forms.ComboBox With {.Name = "ComboBox4", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(12, 75), .Size = New Size(120, 21), .TabIndex = 4}
        Me.ComboBox5 = New System.Windows.Forms.ComboBox With {.Name = "ComboBox5", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(138, 75), .Size = New Size(90, 21), .TabIndex = 5}
        Me.TextBox2 = New System.Windows.Forms.TextBox With {.Name = "TextBox2", .Location = New Point(234, 75), .Size = New Size(184, 20), .TabIndex = 6}
        Me.Label2 = New System.Windows.Forms.Label With {.Name = "Label2", .Text = "Skill", .AutoSize = True, .Location = New Point(12, 108)}
        Me.TextBox3 = New System.Windows.Forms.TextBox With {.Name = "TextBox3", .Location = New Point(138, 105), .Size = New Size(280, 20), .TabIndex = 7}
        Me.Label3 = New System.Windows.Forms.Label With {.Name = "Label3", .Text = "CV text", .AutoSize = True, .Location = New Point(12, 138)}
        Me.TextBox4 = New System.Windows.Forms.TextBox With {.Name = "TextBox4", .Location = New Point(138, 135), .Size = New Size(280, 20), .TabIndex = 8}
        Me.RadioButton1 = New System.Windows.Forms.RadioButton With {.Name = "RadioButton1", .Text = "All of these", .Checked = True, .AutoSize = True, .Location = New Point(12, 168), .TabIndex = 9}
        Me.RadioButton2 = New System.Windows.Forms.RadioButton With {.Name = "RadioButton2", .Text = "Any of these", .AutoSize = True, .Location = New Point(120, 168), .TabIndex = 10}
        Me.Button1 = New System.Windows.Forms.Button With {.Name = "Button1", .Text = "Search", .Location = New Point(262, 196), .Size = New Size(75, 23), .TabIndex = 11}
        Me.Button2 = New System.Windows.Forms.Button With {.Name = "Button2", .Text = "Cancel", .Location = New Point(343, 196), .Size = New Size(75, 23), .TabIndex = 12, .DialogResult = System.Windows.Forms.DialogResult.Cancel}
        Me.SuspendLayout()
        Me.AcceptButton = Me.Button1
        Me.CancelButton = Me.Button2
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(430, 230)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.ComboBox1, Me.ComboBox2, Me.ComboBox3, Me.TextBox1, Me.ComboBox4, Me.ComboBox5, Me.TextBox2, Me.Label2, Me.TextBox3, Me.Label3, Me.TextBox4, Me.RadioButton1, Me.RadioButton2, Me.Button1, Me.Button2})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MiniSearch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Search"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
