<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ImportSalesQL
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip With {.Name = "ToolStrip1", .GripStyle = ToolStripGripStyle.Hidden}
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton With {.Name = "ToolStripButton1", .Text = "Open Export File", .DisplayStyle = ToolStripItemDisplayStyle.Text}
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton With {.Name = "ToolStripButton2", .Text = "Import Ticked", .DisplayStyle = ToolStripItemDisplayStyle.Text}
        Me.DataGridView1 = New System.Windows.Forms.DataGridView With {.Name = "DataGridView1", .Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .BackgroundColor = Color.White, .BorderStyle = BorderStyle.None, .GridColor = Color.Gainsboro, .TabIndex = 0}
        Me.SuspendLayout()
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2})
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.AddRange(New Control() {Me.DataGridView1, Me.ToolStrip1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "ImportSalesQL"
        Me.Text = "Sales QL"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
End Class
