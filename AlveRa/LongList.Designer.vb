<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LongList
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
        Me.Button1 = New System.Windows.Forms.Button With {.Name = "Button1", .Dock = System.Windows.Forms.DockStyle.Top, .Text = "Kanban", .TabIndex = 1}
        Me.NameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn With {.DataPropertyName = "DisplayName", .FillWeight = 22.0!, .HeaderText = "Name", .Name = "NameColumn", .ReadOnly = True}
        Me.JobTitleColumn = New System.Windows.Forms.DataGridViewTextBoxColumn With {.DataPropertyName = "JobTitle", .FillWeight = 20.0!, .HeaderText = "Job Title", .Name = "JobTitleColumn", .ReadOnly = True}
        Me.CompanyColumn = New System.Windows.Forms.DataGridViewTextBoxColumn With {.DataPropertyName = "Company", .FillWeight = 20.0!, .HeaderText = "Company", .Name = "CompanyColumn", .ReadOnly = True}
        Me.StageColumn = New System.Windows.Forms.DataGridViewTextBoxColumn With {.DataPropertyName = "Status", .FillWeight = 18.0!, .HeaderText = "Stage", .Name = "StageColumn", .ReadOnly = True}
        Me.AddedColumn = New System.Windows.Forms.DataGridViewTextBoxColumn With {.DataPropertyName = "RegDate", .FillWeight = 10.0!, .HeaderText = "Added", .Name = "AddedColumn", .ReadOnly = True, .DefaultCellStyle = New System.Windows.Forms.DataGridViewCellStyle With {.Format = "dd MMM yyyy"}}
        Me.AddedByColumn = New System.Windows.Forms.DataGridViewTextBoxColumn With {.DataPropertyName = "Username", .FillWeight = 10.0!, .HeaderText = "Added By", .Name = "AddedByColumn", .ReadOnly = True}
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
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NameColumn, Me.JobTitleColumn, Me.CompanyColumn, Me.StageColumn, Me.AddedColumn, Me.AddedByColumn})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.GridColor = System.Drawing.Color.Gainsboro
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.TabIndex = 0
        '
        'LongList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 300)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "LongList"
        Me.Text = "Long List"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents NameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents JobTitleColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CompanyColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StageColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AddedColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AddedByColumn As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
