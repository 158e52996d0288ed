<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UsersEdit
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label With {.Name = "Label1", .Text = "New user name", .AutoSize = True, .Location = New Point(12, 15)}
        Me.TextBox1 = New System.Windows.Forms.TextBox With {.Name = "TextBox1", .Location = New Point(100, 12), .Size = New Size(160, 20), .TabIndex = 0}
        Me.Label2 = New System.Windows.Forms.Label With {.Name = "Label2", .Text = "Initial password", .AutoSize = True, .Location = New Point(272, 15)}
        Me.TextBox2 = New System.Windows.Forms.TextBox With {.Name = "TextBox2", .Location = New Point(365, 12), .Size = New Size(130, 20), .TabIndex = 1}
        Me.Button1 = New System.Windows.Forms.Button With {.Name = "Button1", .Text = "Add User", .Location = New Point(505, 11), .Size = New Size(75, 23), .TabIndex = 2}
        Me.DataGridView1 = New System.Windows.Forms.DataGridView With {.Name = "DataGridView1", .Location = New Point(12, 42), .Size = New Size(676, 336), .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .MultiSelect = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .RowHeadersVisible = False, .TabIndex = 3}
        Me.Button2 = New System.Windows.Forms.Button With {.Name = "Button2", .Text = "Remove", .Location = New Point(12, 387), .Size = New Size(75, 23), .TabIndex = 4}
        Me.Button3 = New System.Windows.Forms.Button With {.Name = "Button3", .Text = "Save", .Location = New Point(532, 387), .Size = New Size(75, 23), .TabIndex = 5}
        Me.Button4 = New System.Windows.Forms.Button With {.Name = "Button4", .Text = "Cancel", .Location = New Point(613, 387), .Size = New Size(75, 23), .TabIndex = 6, .DialogResult = System.Windows.Forms.DialogResult.Cancel}
        Me.SuspendLayout()
        For Each b As Control In New Control() {Me.Button2, Me.Button3, Me.Button4}
            b.Anchor = AnchorStyles.Bottom Or If(b Is Me.Button2, AnchorStyles.Left, AnchorStyles.Right)
        Next
        Me.CancelButton = Me.Button4
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 420)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.TextBox1, Me.Label2, Me.TextBox2, Me.Button1, Me.DataGridView1, Me.Button2, Me.Button3, Me.Button4})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "UsersEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add / Remove Users"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
End Class
