<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ListsForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip With {.Name = "ToolStrip1", .GripStyle = ToolStripGripStyle.Hidden}
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton With {.Name = "ToolStripButton1", .Text = "Open List", .DisplayStyle = ToolStripItemDisplayStyle.Text}
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox With {.Name = "ToolStripComboBox1", .DropDownStyle = ComboBoxStyle.DropDownList, .Size = New Size(80, 25)}
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton With {.Name = "ToolStripButton2", .Text = "New List", .DisplayStyle = ToolStripItemDisplayStyle.Text}
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton With {.Name = "ToolStripButton3", .Text = "Add from Excel", .DisplayStyle = ToolStripItemDisplayStyle.Text}
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton With {.Name = "ToolStripButton4", .Text = "Remove Selected", .DisplayStyle = ToolStripItemDisplayStyle.Text}
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton With {.Name = "ToolStripButton5", .Text = "Delete List", .DisplayStyle = ToolStripItemDisplayStyle.Text}
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel With {.Name = "ToolStripLabel1", .Text = "No List", .Alignment = ToolStripItemAlignment.Right, .Font = New Font("Segoe UI", 9.0!, FontStyle.Bold)}
        Me.DataGridView1 = New System.Windows.Forms.DataGridView With {.Name = "DataGridView1", .Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells, .BackgroundColor = Color.White, .BorderStyle = BorderStyle.None, .GridColor = Color.Gainsboro, .TabIndex = 0, .ReadOnly = True, .ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable}
        Me.SuspendLayout()
        Me.ToolStripComboBox1.Items.AddRange(New Object() {"Private", "Team", "Public"})
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripButton1, Me.ToolStripComboBox1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripButton5, Me.ToolStripLabel1})
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.AddRange(New Control() {Me.DataGridView1, Me.ToolStrip1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "ListsForm"
        Me.Text = "Lists"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
End Class
