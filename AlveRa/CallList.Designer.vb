<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CallList
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip With {.Name = "ToolStrip1", .GripStyle = ToolStripGripStyle.Hidden}
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel With {.Name = "ToolStripLabel1", .Text = "User"}
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox With {.Name = "ToolStripComboBox1", .DropDownStyle = ComboBoxStyle.DropDownList, .Size = New Size(140, 25)}
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip With {.Name = "ToolStrip2", .GripStyle = ToolStripGripStyle.Hidden}
        Me.ToolStripComboBox2 = New System.Windows.Forms.ToolStripComboBox With {.Name = "ToolStripComboBox2", .Size = New Size(100, 25)}
        Me.ToolStripComboBox3 = New System.Windows.Forms.ToolStripComboBox With {.Name = "ToolStripComboBox3", .Size = New Size(100, 25)}
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox With {.Name = "ToolStripTextBox1"}
        Me.ToolStripTextBox1.TextBox.MinimumSize = New Size(100, 0) ' Mono sizes an empty tool-strip text box to its text
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton("Starts With") With {.Name = "ToolStripButton1", .CheckOnClick = True}
        Me.TabControl1 = New System.Windows.Forms.TabControl With {.Name = "TabControl1", .Dock = DockStyle.Fill, .TabIndex = 0}
        Me.SuspendLayout()
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripComboBox1})
        Me.ToolStrip2.Items.AddRange(New ToolStripItem() {New ToolStripLabel("Sector"), Me.ToolStripComboBox2, New ToolStripLabel("Segment"), Me.ToolStripComboBox3,
                                                          New ToolStripLabel("Job Title"), Me.ToolStripTextBox1, Me.ToolStripButton1})
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.Controls.AddRange(New Control() {Me.TabControl1, Me.ToolStrip2, Me.ToolStrip1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "CallList"
        Me.Text = "Sales Calls"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripComboBox2 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripComboBox3 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
End Class
