<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CompaniesExplorer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CompaniesExplorer))
        Me.TitleBar1 = New Crownwood.DotNetMagic.Controls.TitleBar()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContainsCompanyNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllHotListsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.EMailAddressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewTodayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Last7DaysToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdatedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdatedTodayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Last7DaysToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CandidateQuickSearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleBar1
        '
        Me.TitleBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TitleBar1.GradientColoring = Crownwood.DotNetMagic.Controls.GradientColoring.Dark
        Me.TitleBar1.Image = My.Resources.Resources.Company16
        Me.TitleBar1.Location = New System.Drawing.Point(0, 0)
        Me.TitleBar1.MouseOverColor = System.Drawing.Color.Empty
        Me.TitleBar1.Name = "TitleBar1"
        Me.TitleBar1.Size = New System.Drawing.Size(242, 23)
        Me.TitleBar1.Style = Crownwood.DotNetMagic.Common.VisualStyle.IDE2005
        Me.TitleBar1.TabIndex = 19
        Me.TitleBar1.Text = "Companies"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 23)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(242, 34)
        Me.ToolStrip1.TabIndex = 20
        Me.ToolStrip1.Text = "Company"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem4, Me.ContainsCompanyNameToolStripMenuItem, Me.ToolStripSeparator2, Me.ToolStripMenuItem1, Me.AllHotListsToolStripMenuItem, Me.ToolStripSeparator4, Me.EMailAddressToolStripMenuItem, Me.ToolStripMenuItem2, Me.PosToolStripMenuItem, Me.ToolStripSeparator3, Me.NewToolStripMenuItem, Me.UpdatedToolStripMenuItem})
        Me.ToolStripDropDownButton1.ForeColor = System.Drawing.Color.Red
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(77, 29)
        Me.ToolStripDropDownButton1.Text = "Name"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Image = My.Resources.Resources.Company16
        Me.ToolStripMenuItem4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(327, 34)
        Me.ToolStripMenuItem4.Text = "Company Name"
        '
        'ContainsCompanyNameToolStripMenuItem
        '
        Me.ContainsCompanyNameToolStripMenuItem.Image = My.Resources.Resources.Company16
        Me.ContainsCompanyNameToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ContainsCompanyNameToolStripMenuItem.Name = "ContainsCompanyNameToolStripMenuItem"
        Me.ContainsCompanyNameToolStripMenuItem.Size = New System.Drawing.Size(327, 34)
        Me.ContainsCompanyNameToolStripMenuItem.Text = "Company Name (Contains)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(324, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = My.Resources.Resources.LegendHS
        Me.ToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(327, 34)
        Me.ToolStripMenuItem1.Text = "HotList"
        '
        'AllHotListsToolStripMenuItem
        '
        Me.AllHotListsToolStripMenuItem.Image = My.Resources.Resources.LegendHS
        Me.AllHotListsToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AllHotListsToolStripMenuItem.Name = "AllHotListsToolStripMenuItem"
        Me.AllHotListsToolStripMenuItem.Size = New System.Drawing.Size(327, 34)
        Me.AllHotListsToolStripMenuItem.Text = "All HotLists"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(324, 6)
        '
        'EMailAddressToolStripMenuItem
        '
        Me.EMailAddressToolStripMenuItem.Image = My.Resources.Resources.mail_243
        Me.EMailAddressToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.EMailAddressToolStripMenuItem.Name = "EMailAddressToolStripMenuItem"
        Me.EMailAddressToolStripMenuItem.Size = New System.Drawing.Size(327, 34)
        Me.EMailAddressToolStripMenuItem.Text = "EMail Address"
        '
        'PosToolStripMenuItem
        '
        Me.PosToolStripMenuItem.Image = My.Resources.Resources.EnvelopeHS
        Me.PosToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PosToolStripMenuItem.Name = "PosToolStripMenuItem"
        Me.PosToolStripMenuItem.Size = New System.Drawing.Size(327, 34)
        Me.PosToolStripMenuItem.Text = "Postcode"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(324, 6)
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewTodayToolStripMenuItem, Me.Last7DaysToolStripMenuItem})
        Me.NewToolStripMenuItem.Image = My.Resources.Resources.newitem
        Me.NewToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(327, 34)
        Me.NewToolStripMenuItem.Text = "New "
        '
        'NewTodayToolStripMenuItem
        '
        Me.NewTodayToolStripMenuItem.Image = My.Resources.Resources.Calendar_scheduleHS
        Me.NewTodayToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.NewTodayToolStripMenuItem.Name = "NewTodayToolStripMenuItem"
        Me.NewTodayToolStripMenuItem.Size = New System.Drawing.Size(204, 34)
        Me.NewTodayToolStripMenuItem.Text = "New Today"
        '
        'Last7DaysToolStripMenuItem
        '
        Me.Last7DaysToolStripMenuItem.Image = My.Resources.Resources.calendar_week_16x16
        Me.Last7DaysToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Last7DaysToolStripMenuItem.Name = "Last7DaysToolStripMenuItem"
        Me.Last7DaysToolStripMenuItem.Size = New System.Drawing.Size(204, 34)
        Me.Last7DaysToolStripMenuItem.Text = "Last 7 Days"
        '
        'UpdatedToolStripMenuItem
        '
        Me.UpdatedToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UpdatedTodayToolStripMenuItem, Me.Last7DaysToolStripMenuItem1})
        Me.UpdatedToolStripMenuItem.Image = My.Resources.Resources.table_edit_16x16
        Me.UpdatedToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.UpdatedToolStripMenuItem.Name = "UpdatedToolStripMenuItem"
        Me.UpdatedToolStripMenuItem.Size = New System.Drawing.Size(327, 34)
        Me.UpdatedToolStripMenuItem.Text = "Updated"
        '
        'UpdatedTodayToolStripMenuItem
        '
        Me.UpdatedTodayToolStripMenuItem.Image = My.Resources.Resources.Calendar_scheduleHS
        Me.UpdatedTodayToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.UpdatedTodayToolStripMenuItem.Name = "UpdatedTodayToolStripMenuItem"
        Me.UpdatedTodayToolStripMenuItem.Size = New System.Drawing.Size(235, 34)
        Me.UpdatedTodayToolStripMenuItem.Text = "Updated Today"
        '
        'Last7DaysToolStripMenuItem1
        '
        Me.Last7DaysToolStripMenuItem1.Image = My.Resources.Resources.calendar_week_16x16
        Me.Last7DaysToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Last7DaysToolStripMenuItem1.Name = "Last7DaysToolStripMenuItem1"
        Me.Last7DaysToolStripMenuItem1.Size = New System.Drawing.Size(235, 34)
        Me.Last7DaysToolStripMenuItem1.Text = "Last 7 Days"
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
        Me.DataGridView1.GridColor = System.Drawing.SystemColors.MenuBar
        Me.DataGridView1.Location = New System.Drawing.Point(0, 57)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 62
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(242, 278)
        Me.DataGridView1.TabIndex = 21
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ToolStripSeparator1, Me.CandidateQuickSearchToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(271, 170)
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Image = My.Resources.Resources.Client16
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(270, 32)
        Me.ToolStripMenuItem5.Text = "Find Clients"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Image = My.Resources.Resources.Candidate16
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(270, 32)
        Me.ToolStripMenuItem6.Text = "Find Candidates"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Image = My.Resources.Resources.vacancy16
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(270, 32)
        Me.ToolStripMenuItem7.Text = "Find Vacancies"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Image = My.Resources.Resources.cv
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(270, 32)
        Me.ToolStripMenuItem8.Text = "Find CVs"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(267, 6)
        '
        'CandidateQuickSearchToolStripMenuItem
        '
        Me.CandidateQuickSearchToolStripMenuItem.Image = My.Resources.Resources.Candidate16
        Me.CandidateQuickSearchToolStripMenuItem.Name = "CandidateQuickSearchToolStripMenuItem"
        Me.CandidateQuickSearchToolStripMenuItem.Size = New System.Drawing.Size(270, 32)
        Me.CandidateQuickSearchToolStripMenuItem.Text = "Candidate Quick Search"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(68, 25)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(130, 26)
        Me.TextBox1.TabIndex = 23
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(327, 34)
        Me.ToolStripMenuItem2.Text = "TelNo"
        '
        'CompaniesExplorer
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(242, 335)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.TitleBar1)
        Me.Name = "CompaniesExplorer"
        Me.Text = "CompaniesExplorer"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TitleBar1 As Crownwood.DotNetMagic.Controls.TitleBar
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripDropDownButton1 As ToolStripDropDownButton
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ToolStripMenuItem5 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents CandidateQuickSearchToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EMailAddressToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents NewToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NewTodayToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Last7DaysToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents UpdatedToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UpdatedTodayToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Last7DaysToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents AllHotListsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ContainsCompanyNameToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripMenuItem
End Class
