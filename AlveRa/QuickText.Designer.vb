<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class QuickText
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label With {.Name = "Label1", .Text = "To", .AutoSize = True, .Location = New Point(12, 15)}
        Me.TextBox1 = New System.Windows.Forms.TextBox With {.Name = "TextBox1", .Location = New Point(90, 12), .Size = New Size(318, 20), .TabIndex = 0, .Multiline = True, .ScrollBars = ScrollBars.Vertical, .Height = 46}
        Me.Label2 = New System.Windows.Forms.Label With {.Name = "Label2", .Text = "Standard text", .AutoSize = True, .Location = New Point(12, 69)}
        Me.ComboBox1 = New System.Windows.Forms.ComboBox With {.Name = "ComboBox1", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(90, 66), .Size = New Size(318, 21), .TabIndex = 1}
        Me.TextBox2 = New System.Windows.Forms.TextBox With {.Name = "TextBox2", .Location = New Point(12, 96), .Size = New Size(396, 20), .TabIndex = 2, .Multiline = True, .ScrollBars = ScrollBars.Vertical, .Height = 110}
        Me.Label3 = New System.Windows.Forms.Label With {.Name = "Label3", .Text = "", .AutoSize = True, .Location = New Point(12, 212)}
        Me.Label4 = New System.Windows.Forms.Label With {.Name = "Label4", .Text = "Sender ID", .AutoSize = True, .Location = New Point(12, 245)}
        Me.TextBox3 = New System.Windows.Forms.TextBox With {.Name = "TextBox3", .Location = New Point(90, 242), .Size = New Size(120, 20), .TabIndex = 3}
        Me.Button1 = New System.Windows.Forms.Button With {.Name = "Button1", .Text = "Send", .Location = New Point(252, 241), .Size = New Size(75, 23), .TabIndex = 4}
        Me.Button2 = New System.Windows.Forms.Button With {.Name = "Button2", .Text = "Cancel", .Location = New Point(333, 241), .Size = New Size(75, 23), .TabIndex = 5, .DialogResult = System.Windows.Forms.DialogResult.Cancel}
        Me.SuspendLayout()
        Me.CancelButton = Me.Button2
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 280)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.TextBox1, Me.Label2, Me.ComboBox1, Me.TextBox2, Me.Label3, Me.Label4, Me.TextBox3, Me.Button1, Me.Button2})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "QuickText"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Send Text Message"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
