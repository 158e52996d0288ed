<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OutLookInterface
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView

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
        Me.ImportSelectedAsClientsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportSelectedAsCandidatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DontImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowWizardPanelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SelectedToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DontImportSelectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(292, 266)
        Me.DataGridView1.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportSelectedAsClientsToolStripMenuItem, Me.ImportSelectedAsCandidatesToolStripMenuItem, Me.DontImportToolStripMenuItem, Me.ToolStripSeparator1, Me.ShowWizardPanelToolStripMenuItem, Me.ToolStripSeparator2, Me.SelectAllToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(233, 126)
        '
        'ImportSelectedAsClientsToolStripMenuItem
        '
        Me.ImportSelectedAsClientsToolStripMenuItem.Image = My.Resources.Resources.client
        Me.ImportSelectedAsClientsToolStripMenuItem.Name = "ImportSelectedAsClientsToolStripMenuItem"
        Me.ImportSelectedAsClientsToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.ImportSelectedAsClientsToolStripMenuItem.Text = "Import Selected as Clients"
        '
        'ImportSelectedAsCandidatesToolStripMenuItem
        '
        Me.ImportSelectedAsCandidatesToolStripMenuItem.Image = My.Resources.Resources.candidate
        Me.ImportSelectedAsCandidatesToolStripMenuItem.Name = "ImportSelectedAsCandidatesToolStripMenuItem"
        Me.ImportSelectedAsCandidatesToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.ImportSelectedAsCandidatesToolStripMenuItem.Text = "Import Selected as Candidates"
        '
        'DontImportToolStripMenuItem
        '
        Me.DontImportToolStripMenuItem.Image = My.Resources.Resources.delete_16
        Me.DontImportToolStripMenuItem.Name = "DontImportToolStripMenuItem"
        Me.DontImportToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.DontImportToolStripMenuItem.Text = "Don't Import Selected"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(229, 6)
        '
        'ShowWizardPanelToolStripMenuItem
        '
        Me.ShowWizardPanelToolStripMenuItem.Image = My.Resources.Resources.GotoShortcutsHS
        Me.ShowWizardPanelToolStripMenuItem.Name = "ShowWizardPanelToolStripMenuItem"
        Me.ShowWizardPanelToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.ShowWizardPanelToolStripMenuItem.Text = "Show Wizard Panel"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(229, 6)
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Image = My.Resources.Resources.HtmlBalanceBracesHS
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select All"
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectedToToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.DontImportSelectedToolStripMenuItem, Me.ToolStripSeparator3, Me.SelectAToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(266, 98)
        '
        'SelectedToToolStripMenuItem
        '
        Me.SelectedToToolStripMenuItem.Image = My.Resources.Resources.saveHS
        Me.SelectedToToolStripMenuItem.Name = "SelectedToToolStripMenuItem"
        Me.SelectedToToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.SelectedToToolStripMenuItem.Text = "Save Selected with Existing File Name"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Image = My.Resources.Resources.saveHS
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save As.."
        '
        'DontImportSelectedToolStripMenuItem
        '
        Me.DontImportSelectedToolStripMenuItem.Image = My.Resources.Resources.delete_16
        Me.DontImportSelectedToolStripMenuItem.Name = "DontImportSelectedToolStripMenuItem"
        Me.DontImportSelectedToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.DontImportSelectedToolStripMenuItem.Text = "Don't Import Selected"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(262, 6)
        '
        'SelectAToolStripMenuItem
        '
        Me.SelectAToolStripMenuItem.Image = My.Resources.Resources.HtmlBalanceBracesHS
        Me.SelectAToolStripMenuItem.Name = "SelectAToolStripMenuItem"
        Me.SelectAToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.SelectAToolStripMenuItem.Text = "Select All"
        '
        'OutLookInterface
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "OutLookInterface"
        Me.Text = "OutLookInterface"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ImportSelectedAsClientsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportSelectedAsCandidatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowWizardPanelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DontImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SelectedToToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DontImportSelectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents BindingSource1 As System.Windows.Forms.BindingSource
End Class
