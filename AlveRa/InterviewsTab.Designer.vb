<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InterviewsTab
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
        Me.CandidateColumn = New System.Windows.Forms.DataGridViewTextBoxColumn With {.DataPropertyName = "CandidateName", .FillWeight = 20.0!, .HeaderText = "Candidate", .Name = "CandidateColumn", .ReadOnly = True}
        Me.ClientColumn = New System.Windows.Forms.DataGridViewTextBoxColumn With {.DataPropertyName = "ClientName", .FillWeight = 18.0!, .HeaderText = "Client", .Name = "ClientColumn", .ReadOnly = True}
        Me.CompanyColumn = New System.Windows.Forms.DataGridViewTextBoxColumn With {.DataPropertyName = "Company", .FillWeight = 18.0!, .HeaderText = "Company", .Name = "CompanyColumn", .ReadOnly = True}
        Me.PositionColumn = New System.Windows.Forms.DataGridViewTextBoxColumn With {.DataPropertyName = "Job", .FillWeight = 18.0!, .HeaderText = "Position", .Name = "PositionColumn", .ReadOnly = True}
        Me.DateColumn = New System.Windows.Forms.DataGridViewTextBoxColumn With {.DataPropertyName = "InterviewDate", .FillWeight = 16.0!, .HeaderText = "Date", .Name = "DateColumn", .ReadOnly = True, .DefaultCellStyle = New System.Windows.Forms.DataGridViewCellStyle With {.Format = "dd MMM yyyy HH:mm"}}
        Me.NumberColumn = New System.Windows.Forms.DataGridViewTextBoxColumn With {.DataPropertyName = "InterviewNo", .FillWeight = 5.0!, .HeaderText = "No", .Name = "NumberColumn", .ReadOnly = True}
        Me.StatusColumn = New System.Windows.Forms.DataGridViewTextBoxColumn With {.DataPropertyName = "Status", .FillWeight = 10.0!, .HeaderText = "Status", .Name = "StatusColumn", .ReadOnly = True}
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
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CandidateColumn, Me.ClientColumn, Me.CompanyColumn, Me.PositionColumn, Me.DateColumn, Me.NumberColumn, Me.StatusColumn})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.GridColor = System.Drawing.Color.Gainsboro
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.TabIndex = 0
        '
        'InterviewsTab
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 300)
        Me.Controls.Add(Me.DataGridView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "InterviewsTab"
        Me.Text = "Interviews"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents CandidateColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ClientColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CompanyColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PositionColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DateColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumberColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StatusColumn As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
