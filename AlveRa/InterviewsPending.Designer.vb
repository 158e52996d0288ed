<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InterviewsPending
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ShowClientFormToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowCandidateFormToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowCandidateStatusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowInterviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(292, 266)
        Me.DataGridView1.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowClientFormToolStripMenuItem, Me.ToolStripMenuItem1, Me.ShowCandidateFormToolStripMenuItem, Me.ToolStripSeparator1, Me.ShowCandidateStatusToolStripMenuItem, Me.ToolStripSeparator2, Me.ShowInterviewToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(196, 148)
        '
        'ShowClientFormToolStripMenuItem
        '
        Me.ShowClientFormToolStripMenuItem.Image = Global.AlveRa.My.Resources.Resources.client
        Me.ShowClientFormToolStripMenuItem.Name = "ShowClientFormToolStripMenuItem"
        Me.ShowClientFormToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.ShowClientFormToolStripMenuItem.Text = "Show Client Form"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = Global.AlveRa.My.Resources.Resources.company2
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(195, 22)
        Me.ToolStripMenuItem1.Text = "Show Company"
        '
        'ShowCandidateFormToolStripMenuItem
        '
        Me.ShowCandidateFormToolStripMenuItem.Image = Global.AlveRa.My.Resources.Resources.candidate
        Me.ShowCandidateFormToolStripMenuItem.Name = "ShowCandidateFormToolStripMenuItem"
        Me.ShowCandidateFormToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.ShowCandidateFormToolStripMenuItem.Text = "Show Candidate Form"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(192, 6)
        '
        'ShowCandidateStatusToolStripMenuItem
        '
        Me.ShowCandidateStatusToolStripMenuItem.Image = Global.AlveRa.My.Resources.Resources.filled1
        Me.ShowCandidateStatusToolStripMenuItem.Name = "ShowCandidateStatusToolStripMenuItem"
        Me.ShowCandidateStatusToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.ShowCandidateStatusToolStripMenuItem.Text = "Show Candidate Status"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(192, 6)
        '
        'ShowInterviewToolStripMenuItem
        '
        Me.ShowInterviewToolStripMenuItem.Image = Global.AlveRa.My.Resources.Resources.interviews
        Me.ShowInterviewToolStripMenuItem.Name = "ShowInterviewToolStripMenuItem"
        Me.ShowInterviewToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.ShowInterviewToolStripMenuItem.Text = "Show Interview"
        '
        'InterviewsPending
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "InterviewsPending"
        Me.Text = "InterviewsPending"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShowClientFormToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCandidateFormToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowCandidateStatusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowInterviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
