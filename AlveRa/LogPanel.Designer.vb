<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LogPanel
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.LogDateColumn = New System.Windows.Forms.DataGridViewTextBoxColumn With {.DataPropertyName = "LogDate", .FillWeight = 25.0!, .HeaderText = "Date", .Name = "LogDateColumn", .ReadOnly = True, .DefaultCellStyle = New System.Windows.Forms.DataGridViewCellStyle With {.Format = "dd MMM yyyy HH:mm"}}
        Me.UserColumn = New System.Windows.Forms.DataGridViewTextBoxColumn With {.DataPropertyName = "ShortUser", .FillWeight = 15.0!, .HeaderText = "User", .Name = "UserColumn", .ReadOnly = True}
        Me.SubjectColumn = New System.Windows.Forms.DataGridViewTextBoxColumn With {.DataPropertyName = "Subject", .FillWeight = 60.0!, .HeaderText = "Subject", .Name = "SubjectColumn", .ReadOnly = True}
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = System.Drawing.Color.WhiteSmoke
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LogDateColumn, Me.UserColumn, Me.SubjectColumn})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.GridColor = System.Drawing.Color.Gainsboro
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.TabIndex = 0
        '
        'LogPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Controls.Add(Me.DataGridView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "LogPanel"
        Me.Text = "Log"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents LogDateColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UserColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SubjectColumn As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
