<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CustomerList
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EmailSeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LectedClientToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetCallBackToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowClientsFormToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RefreshListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveClientFromListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowClientFinancialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EmailSeToolStripMenuItem, Me.LectedClientToolStripMenuItem, Me.SetCallBackToolStripMenuItem, Me.ToolStripSeparator1, Me.ShowClientsFormToolStripMenuItem, Me.RefreshListToolStripMenuItem, Me.RemoveClientFromListToolStripMenuItem, Me.ShowClientFinancialToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(199, 164)
        '
        'EmailSeToolStripMenuItem
        '
        Me.EmailSeToolStripMenuItem.Image = My.Resources.Resources.mail_243
        Me.EmailSeToolStripMenuItem.Name = "EmailSeToolStripMenuItem"
        Me.EmailSeToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.EmailSeToolStripMenuItem.Text = "Email Selected Client"
        '
        'LectedClientToolStripMenuItem
        '
        Me.LectedClientToolStripMenuItem.Image = My.Resources.Resources.SMS1
        Me.LectedClientToolStripMenuItem.Name = "LectedClientToolStripMenuItem"
        Me.LectedClientToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.LectedClientToolStripMenuItem.Text = "Text Selected Client"
        '
        'SetCallBackToolStripMenuItem
        '
        Me.SetCallBackToolStripMenuItem.Enabled = False
        Me.SetCallBackToolStripMenuItem.Image = My.Resources.Resources.DialHS
        Me.SetCallBackToolStripMenuItem.Name = "SetCallBackToolStripMenuItem"
        Me.SetCallBackToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.SetCallBackToolStripMenuItem.Text = "Set Call Back"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(195, 6)
        '
        'ShowClientsFormToolStripMenuItem
        '
        Me.ShowClientsFormToolStripMenuItem.Image = My.Resources.Resources.client
        Me.ShowClientsFormToolStripMenuItem.Name = "ShowClientsFormToolStripMenuItem"
        Me.ShowClientsFormToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.ShowClientsFormToolStripMenuItem.Text = "Show Client's Form"
        '
        'RefreshListToolStripMenuItem
        '
        Me.RefreshListToolStripMenuItem.Name = "RefreshListToolStripMenuItem"
        Me.RefreshListToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.RefreshListToolStripMenuItem.Text = "Refresh List"
        '
        'RemoveClientFromListToolStripMenuItem
        '
        Me.RemoveClientFromListToolStripMenuItem.Image = My.Resources.Resources.delete_16
        Me.RemoveClientFromListToolStripMenuItem.Name = "RemoveClientFromListToolStripMenuItem"
        Me.RemoveClientFromListToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.RemoveClientFromListToolStripMenuItem.Text = "Remove Client from list"
        '
        'ShowClientFinancialToolStripMenuItem
        '
        Me.ShowClientFinancialToolStripMenuItem.Name = "ShowClientFinancialToolStripMenuItem"
        Me.ShowClientFinancialToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.ShowClientFinancialToolStripMenuItem.Text = "Show Client Financial"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripTextBox1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(292, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(85, 22)
        Me.ToolStripLabel1.Text = "Find Company"
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(100, 25)
        Me.ToolStripTextBox1.TextBox.MinimumSize = New System.Drawing.Size(100, 0) ' Mono sizes the box to its text and never widens it again
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 25)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(292, 241)
        Me.DataGridView1.TabIndex = 3
        '
        'CustomerList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "CustomerList"
        Me.Text = "CustomerList"
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EmailSeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LectedClientToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetCallBackToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowClientsFormToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RefreshListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveClientFromListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowClientFinancialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
End Class
