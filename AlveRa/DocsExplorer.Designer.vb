<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DocsExplorer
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
        Me.TitleBar1 = New Crownwood.DotNetMagic.Controls.TitleBar()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RefreshListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetAsCallScriptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancelCallScriptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout
        Me.SuspendLayout
        '
        'TitleBar1
        '
        Me.TitleBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TitleBar1.GradientColoring = Crownwood.DotNetMagic.Controls.GradientColoring.UseGradientBrush
        Me.TitleBar1.Image = My.Resources.Resources.documents_16
        Me.TitleBar1.Location = New System.Drawing.Point(0, 0)
        Me.TitleBar1.MouseOverColor = System.Drawing.Color.Empty
        Me.TitleBar1.Name = "TitleBar1"
        Me.TitleBar1.Size = New System.Drawing.Size(292, 23)
        Me.TitleBar1.Style = Crownwood.DotNetMagic.Common.VisualStyle.IDE
        Me.TitleBar1.TabIndex = 20
        Me.TitleBar1.Text = "Documents"
        '
        'DataGridView1
        '
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ColumnHeadersVisible = false
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 23)
        Me.DataGridView1.MultiSelect = false
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = false
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(292, 243)
        Me.DataGridView1.TabIndex = 21
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RefreshListToolStripMenuItem, Me.SetAsCallScriptToolStripMenuItem, Me.CancelCallScriptToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(167, 70)
        '
        'RefreshListToolStripMenuItem
        '
        Me.RefreshListToolStripMenuItem.Image = My.Resources.Resources.RefreshDocViewHS
        Me.RefreshListToolStripMenuItem.Name = "RefreshListToolStripMenuItem"
        Me.RefreshListToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.RefreshListToolStripMenuItem.Text = "Refresh List"
        '
        'SetAsCallScriptToolStripMenuItem
        '
        Me.SetAsCallScriptToolStripMenuItem.Image = My.Resources.Resources.DialHS
        Me.SetAsCallScriptToolStripMenuItem.Name = "SetAsCallScriptToolStripMenuItem"
        Me.SetAsCallScriptToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.SetAsCallScriptToolStripMenuItem.Text = "Set as Call Script"
        '
        'CancelCallScriptToolStripMenuItem
        '
        Me.CancelCallScriptToolStripMenuItem.Image = My.Resources.Resources.delete_16
        Me.CancelCallScriptToolStripMenuItem.Name = "CancelCallScriptToolStripMenuItem"
        Me.CancelCallScriptToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.CancelCallScriptToolStripMenuItem.Text = "Cancel Call Script"
        '
        'DocsExplorer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.TitleBar1)
        Me.Name = "DocsExplorer"
        Me.Text = "DocsExplorer"
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents TitleBar1 As Crownwood.DotNetMagic.Controls.TitleBar
    Friend WithEvents BindingSource1 As BindingSource
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents RefreshListToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SetAsCallScriptToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CancelCallScriptToolStripMenuItem As ToolStripMenuItem
End Class
