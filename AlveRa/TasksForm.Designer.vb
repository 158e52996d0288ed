<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class TasksForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label With {.Name = "Label1", .Dock = DockStyle.Top, .Height = 22, .TextAlign = ContentAlignment.MiddleLeft, .Font = New Font("Segoe UI", 9.0!, FontStyle.Bold)}
        Me.TextBox1 = New System.Windows.Forms.TextBox With {.Name = "TextBox1", .Dock = DockStyle.Top, .TabIndex = 1}
        Me.DataGridView1 = New System.Windows.Forms.DataGridView With {.Name = "DataGridView1", .Dock = DockStyle.Fill, .AutoGenerateColumns = False, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .BackgroundColor = Color.White, .BorderStyle = BorderStyle.None, .TabIndex = 0}
        Me.Column1 = New System.Windows.Forms.DataGridViewCheckBoxColumn With {.Name = "Column1", .HeaderText = "Done", .DataPropertyName = "TaskCompleted", .ReadOnly = True, .FillWeight = 15}
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn With {.Name = "Column2", .HeaderText = "Date", .DataPropertyName = "ItemDate", .ReadOnly = True, .FillWeight = 25}
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn With {.Name = "Column3", .HeaderText = "Task", .DataPropertyName = "Subject", .ReadOnly = True}
        Me.SuspendLayout()
        Me.Column2.DefaultCellStyle.Format = "dd MMM"
        Me.DataGridView1.Columns.AddRange(New DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Controls.AddRange(New Control() {Me.DataGridView1, Me.TextBox1, Me.Label1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "TasksForm"
        Me.Text = "Tasks"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
