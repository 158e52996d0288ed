<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VacanciesGrid2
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VacanciesGrid2))
        Me.TitleBar1 = New Crownwood.DotNetMagic.Controls.TitleBar()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Node1 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node2 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node3 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node4 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node5 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node6 = New Crownwood.DotNetMagic.Controls.Node()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowShortListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AllCurrentVacanciesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MyCurrentVacanciesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.AllClosedVacanciesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MyClosedVacanciesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TodaysVacanciesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VacanciesInLast5DaysToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectByToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompanyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SectorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JobTitleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JobNumberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleBar1
        '
        Me.TitleBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TitleBar1.GradientColoring = CType(1, Crownwood.DotNetMagic.Controls.GradientColoring)
        Me.TitleBar1.ImageList = Me.ImageList1
        Me.TitleBar1.Location = New System.Drawing.Point(0, 0)
        Me.TitleBar1.MouseOverColor = System.Drawing.Color.Empty
        Me.TitleBar1.Name = "TitleBar1"
        Me.TitleBar1.Size = New System.Drawing.Size(272, 23)
        Me.TitleBar1.Style = Crownwood.DotNetMagic.Common.VisualStyle.Office2007Blue
        Me.TitleBar1.TabIndex = 18
        Me.TitleBar1.Text = "Vacancies"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "vacancy16.png")
        '
        'Node1
        '
        Me.Node1.Checked = False
        Me.Node1.Expanded = True
        Me.Node1.Text = "ABC Ltd"
        '
        'Node2
        '
        Me.Node2.Checked = False
        Me.Node2.Expanded = True
        Me.Node2.Text = "XYZ Corp"
        '
        'Node3
        '
        Me.Node3.Checked = False
        Me.Node3.Expanded = True
        Me.Node3.Text = "Sample Legal LLP"
        '
        'Node4
        '
        Me.Node4.Checked = False
        Me.Node4.Text = "Sample Electronics"
        '
        'Node5
        '
        Me.Node5.Checked = False
        Me.Node5.Expanded = True
        Me.Node5.Text = "Regional Public Service"
        '
        'Node6
        '
        Me.Node6.Checked = False
        Me.Node6.Expanded = True
        Me.Node6.Text = "Sample Analytics"
        '
        'TreeView1
        '
        Me.TreeView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TreeView1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TreeView1.HideSelection = False
        Me.TreeView1.Location = New System.Drawing.Point(0, 48)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(272, 221)
        Me.TreeView1.TabIndex = 20
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripSeparator4, Me.ToolStripMenuItem6, Me.ShowShortListToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(210, 190)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Image = My.Resources.Client16
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(209, 30)
        Me.ToolStripMenuItem2.Text = "Find Clients"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Image = My.Resources.Candidate16
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(209, 30)
        Me.ToolStripMenuItem3.Text = "Find Candidates"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Image = My.Resources.Company16
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(209, 30)
        Me.ToolStripMenuItem4.Text = "Find Companies"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Image = My.Resources.cv
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(209, 30)
        Me.ToolStripMenuItem5.Text = "Find CVs"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(206, 6)
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Image = My.Resources.Candidate16
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(209, 30)
        Me.ToolStripMenuItem6.Text = "Candidates Quick Search"
        '
        'ShowShortListToolStripMenuItem
        '
        Me.ShowShortListToolStripMenuItem.Image = My.Resources.Candidate16
        Me.ShowShortListToolStripMenuItem.Name = "ShowShortListToolStripMenuItem"
        Me.ShowShortListToolStripMenuItem.Size = New System.Drawing.Size(209, 30)
        Me.ShowShortListToolStripMenuItem.Text = "Show Short List"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 23)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(272, 25)
        Me.ToolStrip1.TabIndex = 21
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllCurrentVacanciesToolStripMenuItem, Me.MyCurrentVacanciesToolStripMenuItem, Me.ToolStripSeparator1, Me.AllClosedVacanciesToolStripMenuItem, Me.MyClosedVacanciesToolStripMenuItem, Me.ToolStripSeparator2, Me.TodaysVacanciesToolStripMenuItem, Me.VacanciesInLast5DaysToolStripMenuItem, Me.ToolStripMenuItem8, Me.ToolStripMenuItem7, Me.ToolStripSeparator3, Me.SelectByToolStripMenuItem})
        Me.ToolStripDropDownButton1.ForeColor = System.Drawing.Color.Red
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(80, 22)
        Me.ToolStripDropDownButton1.Text = "My Current"
        '
        'AllCurrentVacanciesToolStripMenuItem
        '
        Me.AllCurrentVacanciesToolStripMenuItem.Image = My.Resources.vacancy16
        Me.AllCurrentVacanciesToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AllCurrentVacanciesToolStripMenuItem.Name = "AllCurrentVacanciesToolStripMenuItem"
        Me.AllCurrentVacanciesToolStripMenuItem.Size = New System.Drawing.Size(197, 26)
        Me.AllCurrentVacanciesToolStripMenuItem.Text = "All Current Vacancies"
        '
        'MyCurrentVacanciesToolStripMenuItem
        '
        Me.MyCurrentVacanciesToolStripMenuItem.Image = My.Resources.vacancy16
        Me.MyCurrentVacanciesToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MyCurrentVacanciesToolStripMenuItem.Name = "MyCurrentVacanciesToolStripMenuItem"
        Me.MyCurrentVacanciesToolStripMenuItem.Size = New System.Drawing.Size(197, 26)
        Me.MyCurrentVacanciesToolStripMenuItem.Text = "My Current Vacancies"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(194, 6)
        '
        'AllClosedVacanciesToolStripMenuItem
        '
        Me.AllClosedVacanciesToolStripMenuItem.Image = My.Resources.filled
        Me.AllClosedVacanciesToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AllClosedVacanciesToolStripMenuItem.Name = "AllClosedVacanciesToolStripMenuItem"
        Me.AllClosedVacanciesToolStripMenuItem.Size = New System.Drawing.Size(197, 26)
        Me.AllClosedVacanciesToolStripMenuItem.Text = "All Closed Vacancies"
        '
        'MyClosedVacanciesToolStripMenuItem
        '
        Me.MyClosedVacanciesToolStripMenuItem.Image = My.Resources.filled
        Me.MyClosedVacanciesToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MyClosedVacanciesToolStripMenuItem.Name = "MyClosedVacanciesToolStripMenuItem"
        Me.MyClosedVacanciesToolStripMenuItem.Size = New System.Drawing.Size(197, 26)
        Me.MyClosedVacanciesToolStripMenuItem.Text = "My Closed Vacancies"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(194, 6)
        '
        'TodaysVacanciesToolStripMenuItem
        '
        Me.TodaysVacanciesToolStripMenuItem.Image = My.Resources.Diary
        Me.TodaysVacanciesToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TodaysVacanciesToolStripMenuItem.Name = "TodaysVacanciesToolStripMenuItem"
        Me.TodaysVacanciesToolStripMenuItem.Size = New System.Drawing.Size(197, 26)
        Me.TodaysVacanciesToolStripMenuItem.Text = "Today's Vacancies"
        '
        'VacanciesInLast5DaysToolStripMenuItem
        '
        Me.VacanciesInLast5DaysToolStripMenuItem.Image = My.Resources.Calendar_scheduleHS
        Me.VacanciesInLast5DaysToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.VacanciesInLast5DaysToolStripMenuItem.Name = "VacanciesInLast5DaysToolStripMenuItem"
        Me.VacanciesInLast5DaysToolStripMenuItem.Size = New System.Drawing.Size(197, 26)
        Me.VacanciesInLast5DaysToolStripMenuItem.Text = "New in Last 5  Days"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Image = My.Resources.Calendar_scheduleHS
        Me.ToolStripMenuItem8.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(197, 26)
        Me.ToolStripMenuItem8.Text = "New in Last 30 Days"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Image = My.Resources.Calendar_scheduleHS
        Me.ToolStripMenuItem7.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(197, 26)
        Me.ToolStripMenuItem7.Text = "Updated in Last 7 Days"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(194, 6)
        '
        'SelectByToolStripMenuItem
        '
        Me.SelectByToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CompanyToolStripMenuItem, Me.SectorToolStripMenuItem, Me.JobTitleToolStripMenuItem, Me.JobNumberToolStripMenuItem, Me.ToolStripMenuItem1})
        Me.SelectByToolStripMenuItem.Image = My.Resources.ZoomHS
        Me.SelectByToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SelectByToolStripMenuItem.Name = "SelectByToolStripMenuItem"
        Me.SelectByToolStripMenuItem.Size = New System.Drawing.Size(197, 26)
        Me.SelectByToolStripMenuItem.Text = "Select by .."
        '
        'CompanyToolStripMenuItem
        '
        Me.CompanyToolStripMenuItem.Image = My.Resources.company2
        Me.CompanyToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CompanyToolStripMenuItem.Name = "CompanyToolStripMenuItem"
        Me.CompanyToolStripMenuItem.Size = New System.Drawing.Size(143, 26)
        Me.CompanyToolStripMenuItem.Text = "Company"
        '
        'SectorToolStripMenuItem
        '
        Me.SectorToolStripMenuItem.Image = My.Resources.RelationshipsHS
        Me.SectorToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SectorToolStripMenuItem.Name = "SectorToolStripMenuItem"
        Me.SectorToolStripMenuItem.Size = New System.Drawing.Size(143, 26)
        Me.SectorToolStripMenuItem.Text = "Sector"
        '
        'JobTitleToolStripMenuItem
        '
        Me.JobTitleToolStripMenuItem.Image = My.Resources.PropertiesHS
        Me.JobTitleToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.JobTitleToolStripMenuItem.Name = "JobTitleToolStripMenuItem"
        Me.JobTitleToolStripMenuItem.Size = New System.Drawing.Size(143, 26)
        Me.JobTitleToolStripMenuItem.Text = "JobTitle"
        '
        'JobNumberToolStripMenuItem
        '
        Me.JobNumberToolStripMenuItem.Image = My.Resources.refnumber
        Me.JobNumberToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.JobNumberToolStripMenuItem.Name = "JobNumberToolStripMenuItem"
        Me.JobNumberToolStripMenuItem.Size = New System.Drawing.Size(143, 26)
        Me.JobNumberToolStripMenuItem.Text = "Job Number"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = My.Resources.FormulaEvaluatorHS
        Me.ToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(143, 26)
        Me.ToolStripMenuItem1.Text = "Vacancy Ref"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(87, 25)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(130, 20)
        Me.TextBox1.TabIndex = 23
        '
        'VacanciesGrid2
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(272, 272)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.TitleBar1)
        Me.Name = "VacanciesGrid2"
        Me.Text = "VacanciesGrid2"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TitleBar1 As Crownwood.DotNetMagic.Controls.TitleBar
    Friend WithEvents Node1 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node2 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node3 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node4 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node5 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node6 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents AllCurrentVacanciesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MyCurrentVacanciesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllClosedVacanciesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MyClosedVacanciesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TodaysVacanciesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VacanciesInLast5DaysToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectByToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompanyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SectorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JobTitleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JobNumberToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowShortListToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
End Class
