<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SMSTexts
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ListBox1 = New System.Windows.Forms.ListBox With {.Name = "ListBox1", .Location = New Point(12, 12), .Size = New Size(150, 236), .Sorted = True, .TabIndex = 0}
        Me.Label1 = New System.Windows.Forms.Label With {.Name = "Label1", .Text = "Name", .AutoSize = True, .Location = New Point(172, 15)}
        Me.TextBox1 = New System.Windows.Forms.TextBox With {.Name = "TextBox1", .Location = New Point(220, 12), .Size = New Size(228, 20), .TabIndex = 1}
        Me.TextBox2 = New System.Windows.Forms.TextBox With {.Name = "TextBox2", .Location = New Point(172, 40), .Size = New Size(276, 20), .TabIndex = 2, .Multiline = True, .ScrollBars = ScrollBars.Vertical, .Height = 150}
        Me.Label2 = New System.Windows.Forms.Label With {.Name = "Label2", .Text = "", .AutoSize = True, .Location = New Point(172, 196)}
        Me.Button1 = New System.Windows.Forms.Button With {.Name = "Button1", .Text = "Save", .Location = New Point(211, 225), .Size = New Size(75, 23), .TabIndex = 3}
        Me.Button2 = New System.Windows.Forms.Button With {.Name = "Button2", .Text = "Delete", .Location = New Point(292, 225), .Size = New Size(75, 23), .TabIndex = 4}
        Me.Button3 = New System.Windows.Forms.Button With {.Name = "Button3", .Text = "Close", .Location = New Point(373, 225), .Size = New Size(75, 23), .TabIndex = 5, .DialogResult = System.Windows.Forms.DialogResult.Cancel}
        Me.SuspendLayout()
        Me.CancelButton = Me.Button3
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(460, 260)
        Me.Controls.AddRange(New Control() {Me.ListBox1, Me.Label1, Me.TextBox1, Me.TextBox2, Me.Label2, Me.Button1, Me.Button2, Me.Button3})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SMSTexts"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Standard SMS Texts"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
End Class
