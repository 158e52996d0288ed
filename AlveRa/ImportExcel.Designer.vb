<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ImportExcel
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip With {.Name = "ToolStrip1", .GripStyle = ToolStripGripStyle.Hidden}
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton With {.Name = "ToolStripButton1", .Text = "Open File", .DisplayStyle = ToolStripItemDisplayStyle.Text}
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel With {.Name = "ToolStripLabel1", .Text = "Import as"}
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox With {.Name = "ToolStripComboBox1", .DropDownStyle = ComboBoxStyle.DropDownList, .Size = New Size(100, 25)}
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton With {.Name = "ToolStripButton2", .Text = "Import", .DisplayStyle = ToolStripItemDisplayStyle.Text}
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer With {.Name = "SplitContainer1", .Dock = DockStyle.Fill, .FixedPanel = FixedPanel.Panel2}
        Me.DataGridView1 = New System.Windows.Forms.DataGridView With {.Name = "DataGridView1", .Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .BackgroundColor = Color.White, .BorderStyle = BorderStyle.None, .GridColor = Color.Gainsboro, .TabIndex = 0, .ReadOnly = True}
        Me.DataGridView2 = New System.Windows.Forms.DataGridView With {.Name = "DataGridView2", .Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .BackgroundColor = Color.White, .BorderStyle = BorderStyle.None, .TabIndex = 1}
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn With {.Name = "Column1", .HeaderText = "Field", .ReadOnly = True}
        Me.Column2 = New System.Windows.Forms.DataGridViewComboBoxColumn With {.Name = "Column2", .HeaderText = "Sheet column"}
        Me.SuspendLayout()
        Me.ToolStripComboBox1.Items.AddRange(New Object() {"Candidates", "Clients"})
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripButton1, Me.ToolStripLabel1, Me.ToolStripComboBox1, Me.ToolStripButton2})
        Me.DataGridView2.Columns.AddRange(New DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.SplitContainer1.Panel1.Controls.Add(Me.DataGridView1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.DataGridView2)
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.AddRange(New Control() {Me.SplitContainer1, Me.ToolStrip1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "ImportExcel"
        Me.Text = "Import Data"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewComboBoxColumn
End Class
