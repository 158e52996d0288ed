<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShortClientList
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SetInterestedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotInterestedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OfferedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AcceptedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WithdrawnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RejectedOfferToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RejectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClearAllStatusesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(292, 266)
        Me.DataGridView1.TabIndex = 1
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetInterestedToolStripMenuItem, Me.NotInterestedToolStripMenuItem, Me.OfferedToolStripMenuItem, Me.AcceptedToolStripMenuItem, Me.WithdrawnToolStripMenuItem, Me.RejectedOfferToolStripMenuItem, Me.RejectedToolStripMenuItem, Me.ToolStripSeparator1, Me.ClearAllStatusesToolStripMenuItem, Me.ToolStripSeparator2, Me.ToolStripMenuItem1})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(246, 236)
        '
        'SetInterestedToolStripMenuItem
        '
        Me.SetInterestedToolStripMenuItem.Image = My.Resources.Resources.whatsnew
        Me.SetInterestedToolStripMenuItem.Name = "SetInterestedToolStripMenuItem"
        Me.SetInterestedToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.SetInterestedToolStripMenuItem.Text = "Interested"
        '
        'NotInterestedToolStripMenuItem
        '
        Me.NotInterestedToolStripMenuItem.Image = My.Resources.Resources.delete_16
        Me.NotInterestedToolStripMenuItem.Name = "NotInterestedToolStripMenuItem"
        Me.NotInterestedToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.NotInterestedToolStripMenuItem.Text = "Not Interested"
        '
        'OfferedToolStripMenuItem
        '
        Me.OfferedToolStripMenuItem.Image = My.Resources.Resources.vacancy16
        Me.OfferedToolStripMenuItem.Name = "OfferedToolStripMenuItem"
        Me.OfferedToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.OfferedToolStripMenuItem.Text = "Offered"
        '
        'AcceptedToolStripMenuItem
        '
        Me.AcceptedToolStripMenuItem.Image = My.Resources.Resources.TaskHS
        Me.AcceptedToolStripMenuItem.Name = "AcceptedToolStripMenuItem"
        Me.AcceptedToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.AcceptedToolStripMenuItem.Text = "Accepted"
        '
        'WithdrawnToolStripMenuItem
        '
        Me.WithdrawnToolStripMenuItem.Image = My.Resources.Resources.delete_16
        Me.WithdrawnToolStripMenuItem.Name = "WithdrawnToolStripMenuItem"
        Me.WithdrawnToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.WithdrawnToolStripMenuItem.Text = "Withdrawn"
        '
        'RejectedOfferToolStripMenuItem
        '
        Me.RejectedOfferToolStripMenuItem.Image = My.Resources.Resources.delete_16
        Me.RejectedOfferToolStripMenuItem.Name = "RejectedOfferToolStripMenuItem"
        Me.RejectedOfferToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.RejectedOfferToolStripMenuItem.Text = "Rejected Offer"
        '
        'RejectedToolStripMenuItem
        '
        Me.RejectedToolStripMenuItem.Image = My.Resources.Resources.delete_16
        Me.RejectedToolStripMenuItem.Name = "RejectedToolStripMenuItem"
        Me.RejectedToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.RejectedToolStripMenuItem.Text = "Rejected"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(242, 6)
        '
        'ClearAllStatusesToolStripMenuItem
        '
        Me.ClearAllStatusesToolStripMenuItem.Name = "ClearAllStatusesToolStripMenuItem"
        Me.ClearAllStatusesToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.ClearAllStatusesToolStripMenuItem.Text = "Clear All Statuses in Selected"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(242, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = My.Resources.Resources.Delete
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(245, 22)
        Me.ToolStripMenuItem1.Text = "Remove Selected from Short List"
        '
        'ShortClientList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "ShortClientList"
        Me.Text = "ShortClientList"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents BindingSource1 As BindingSource
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents SetInterestedToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NotInterestedToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OfferedToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AcceptedToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents WithdrawnToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RejectedOfferToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RejectedToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ClearAllStatusesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
End Class
