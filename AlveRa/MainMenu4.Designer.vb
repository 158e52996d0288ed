<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainMenu4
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
        Me.TreeControl1 = New Crownwood.DotNetMagic.Controls.TreeControl()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FindClientsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FindCandidatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FindCompaniesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FindVacanciesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LookupCVsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CandidateQuickSearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Node1 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node2 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node3 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node4 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node5 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node21 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node22 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node23 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node24 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node29 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node6 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node28 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node7 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node8 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node9 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node10 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node11 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node34 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node12 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node13 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node14 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node15 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node16 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node33 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node17 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node18 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node19 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node20 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node25 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node26 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node27 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node30 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node31 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node32 = New Crownwood.DotNetMagic.Controls.Node()
        Me.Node35 = New Crownwood.DotNetMagic.Controls.Node()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TreeControl1
        '
        Me.TreeControl1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TreeControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeControl1.FocusNode = Nothing
        Me.TreeControl1.HotBackColor = System.Drawing.Color.Empty
        Me.TreeControl1.HotForeColor = System.Drawing.Color.Empty
        Me.TreeControl1.LineVisibility = Crownwood.DotNetMagic.Controls.LineBoxVisibility.InGroupBox
        Me.TreeControl1.Location = New System.Drawing.Point(0, 0)
        Me.TreeControl1.Name = "TreeControl1"
        Me.TreeControl1.Nodes.AddRange(New Crownwood.DotNetMagic.Controls.Node() {Me.Node1, Me.Node21, Me.Node6, Me.Node12, Me.Node17})
        Me.TreeControl1.SelectedNode = Nothing
        Me.TreeControl1.SelectedNoFocusBackColor = System.Drawing.SystemColors.Control
        Me.TreeControl1.Size = New System.Drawing.Size(292, 604)
        Me.TreeControl1.TabIndex = 0
        Me.TreeControl1.Text = "TreeControl1"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FindClientsToolStripMenuItem, Me.FindCandidatesToolStripMenuItem, Me.FindCompaniesToolStripMenuItem, Me.FindVacanciesToolStripMenuItem, Me.LookupCVsToolStripMenuItem, Me.ToolStripSeparator1, Me.CandidateQuickSearchToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(200, 142)
        '
        'FindClientsToolStripMenuItem
        '
        Me.FindClientsToolStripMenuItem.Image = My.Resources.Resources.client
        Me.FindClientsToolStripMenuItem.Name = "FindClientsToolStripMenuItem"
        Me.FindClientsToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.FindClientsToolStripMenuItem.Text = "Find Clients"
        '
        'FindCandidatesToolStripMenuItem
        '
        Me.FindCandidatesToolStripMenuItem.Image = My.Resources.Resources.candidate
        Me.FindCandidatesToolStripMenuItem.Name = "FindCandidatesToolStripMenuItem"
        Me.FindCandidatesToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.FindCandidatesToolStripMenuItem.Text = "Find Candidates"
        '
        'FindCompaniesToolStripMenuItem
        '
        Me.FindCompaniesToolStripMenuItem.Image = My.Resources.Resources.company2
        Me.FindCompaniesToolStripMenuItem.Name = "FindCompaniesToolStripMenuItem"
        Me.FindCompaniesToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.FindCompaniesToolStripMenuItem.Text = "Find Companies"
        '
        'FindVacanciesToolStripMenuItem
        '
        Me.FindVacanciesToolStripMenuItem.Image = My.Resources.Resources.vacancy
        Me.FindVacanciesToolStripMenuItem.Name = "FindVacanciesToolStripMenuItem"
        Me.FindVacanciesToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.FindVacanciesToolStripMenuItem.Text = "Find Vacancies"
        '
        'LookupCVsToolStripMenuItem
        '
        Me.LookupCVsToolStripMenuItem.Image = My.Resources.Resources.cv
        Me.LookupCVsToolStripMenuItem.Name = "LookupCVsToolStripMenuItem"
        Me.LookupCVsToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.LookupCVsToolStripMenuItem.Text = "Find CVs"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(196, 6)
        '
        'CandidateQuickSearchToolStripMenuItem
        '
        Me.CandidateQuickSearchToolStripMenuItem.Image = My.Resources.Resources.candidate
        Me.CandidateQuickSearchToolStripMenuItem.Name = "CandidateQuickSearchToolStripMenuItem"
        Me.CandidateQuickSearchToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.CandidateQuickSearchToolStripMenuItem.Text = "Candidate Quick Search"
        '
        'Node1
        '
        Me.Node1.Checked = False
        Me.Node1.Expanded = True
        Me.Node1.Image = My.Resources.Resources.query_refresh_32x32
        Me.Node1.ImageIndex = 0
        Me.Node1.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node1.Nodes.AddRange(New Crownwood.DotNetMagic.Controls.Node() {Me.Node2, Me.Node3, Me.Node4, Me.Node5, Me.Node35})
        Me.Node1.Selectable = False
        Me.Node1.Text = "Listings. (Right Click to Find.)"
        '
        'Node2
        '
        Me.Node2.Checked = False
        Me.Node2.Expanded = True
        Me.Node2.ForeColor = System.Drawing.Color.DimGray
        Me.Node2.ImageIndex = 1
        Me.Node2.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node2.Text = "My Clients"
        '
        'Node3
        '
        Me.Node3.Checked = False
        Me.Node3.ForeColor = System.Drawing.Color.DimGray
        Me.Node3.ImageIndex = 2
        Me.Node3.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node3.Text = "My Candidates"
        '
        'Node4
        '
        Me.Node4.Checked = False
        Me.Node4.ForeColor = System.Drawing.Color.DimGray
        Me.Node4.ImageIndex = 3
        Me.Node4.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node4.Text = "My Vacancies"
        '
        'Node5
        '
        Me.Node5.Checked = False
        Me.Node5.ForeColor = System.Drawing.Color.DimGray
        Me.Node5.ImageIndex = 4
        Me.Node5.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node5.Text = "All Companies"
        '
        'Node21
        '
        Me.Node21.Checked = False
        Me.Node21.Expanded = True
        Me.Node21.Image = My.Resources.Resources.FavoriteStar_FrontFacing_32x32_72
        Me.Node21.ImageIndex = 0
        Me.Node21.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node21.Nodes.AddRange(New Crownwood.DotNetMagic.Controls.Node() {Me.Node22, Me.Node23, Me.Node24, Me.Node29})
        Me.Node21.Selectable = False
        Me.Node21.Text = "Create New Items"
        '
        'Node22
        '
        Me.Node22.Checked = False
        Me.Node22.ForeColor = System.Drawing.Color.DimGray
        Me.Node22.ImageIndex = 5
        Me.Node22.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node22.Text = "New Client"
        '
        'Node23
        '
        Me.Node23.Checked = False
        Me.Node23.ForeColor = System.Drawing.Color.DimGray
        Me.Node23.ImageIndex = 6
        Me.Node23.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node23.Text = "New Candidate"
        '
        'Node24
        '
        Me.Node24.Checked = False
        Me.Node24.ForeColor = System.Drawing.Color.DimGray
        Me.Node24.ImageIndex = 7
        Me.Node24.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node24.Text = "New Company"
        '
        'Node29
        '
        Me.Node29.Checked = False
        Me.Node29.Text = ""
        '
        'Node6
        '
        Me.Node6.Checked = False
        Me.Node6.Expanded = True
        Me.Node6.Image = My.Resources.Resources.lookup_column_32x32
        Me.Node6.ImageIndex = 0
        Me.Node6.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node6.Nodes.AddRange(New Crownwood.DotNetMagic.Controls.Node() {Me.Node28, Me.Node7, Me.Node8, Me.Node9, Me.Node10, Me.Node11, Me.Node34})
        Me.Node6.Selectable = False
        Me.Node6.Text = "Report Listings"
        '
        'Node28
        '
        Me.Node28.Checked = False
        Me.Node28.ForeColor = System.Drawing.Color.DimGray
        Me.Node28.ImageIndex = 22
        Me.Node28.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node28.Text = "Search"
        '
        'Node7
        '
        Me.Node7.Checked = False
        Me.Node7.ForeColor = System.Drawing.Color.DimGray
        Me.Node7.ImageIndex = 8
        Me.Node7.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node7.Text = "Search & Mailings (Advanced)"
        '
        'Node8
        '
        Me.Node8.Checked = False
        Me.Node8.ForeColor = System.Drawing.Color.DimGray
        Me.Node8.ImageIndex = 9
        Me.Node8.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node8.Text = "Sales Calls"
        '
        'Node9
        '
        Me.Node9.Checked = False
        Me.Node9.ForeColor = System.Drawing.Color.DimGray
        Me.Node9.ImageIndex = 10
        Me.Node9.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node9.Text = "CVs Pending"
        '
        'Node10
        '
        Me.Node10.Checked = False
        Me.Node10.ForeColor = System.Drawing.Color.DimGray
        Me.Node10.ImageIndex = 11
        Me.Node10.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node10.Text = "Placements"
        '
        'Node11
        '
        Me.Node11.Checked = False
        Me.Node11.ForeColor = System.Drawing.Color.DimGray
        Me.Node11.ImageIndex = 12
        Me.Node11.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node11.Text = "Interviews"
        '
        'Node34
        '
        Me.Node34.Checked = False
        Me.Node34.Text = ""
        '
        'Node12
        '
        Me.Node12.Checked = False
        Me.Node12.Expanded = True
        Me.Node12.Image = My.Resources.Resources.cv30_transp
        Me.Node12.ImageIndex = 0
        Me.Node12.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node12.Nodes.AddRange(New Crownwood.DotNetMagic.Controls.Node() {Me.Node13, Me.Node14, Me.Node15, Me.Node16, Me.Node33})
        Me.Node12.Selectable = False
        Me.Node12.Text = "CV Database"
        '
        'Node13
        '
        Me.Node13.Checked = False
        Me.Node13.ForeColor = System.Drawing.Color.DimGray
        Me.Node13.ImageIndex = 13
        Me.Node13.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node13.Text = "CV Search"
        '
        'Node14
        '
        Me.Node14.Checked = False
        Me.Node14.ForeColor = System.Drawing.Color.DimGray
        Me.Node14.ImageIndex = 14
        Me.Node14.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node14.Text = "CV Lookup"
        '
        'Node15
        '
        Me.Node15.Checked = False
        Me.Node15.Expanded = True
        Me.Node15.ForeColor = System.Drawing.Color.DimGray
        Me.Node15.ImageIndex = 15
        Me.Node15.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node15.Text = "Import from Outlook"
        '
        'Node16
        '
        Me.Node16.Checked = False
        Me.Node16.ForeColor = System.Drawing.Color.DimGray
        Me.Node16.ImageIndex = 16
        Me.Node16.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node16.Text = "Add CVs to Database"
        '
        'Node33
        '
        Me.Node33.Checked = False
        Me.Node33.Text = ""
        '
        'Node17
        '
        Me.Node17.Checked = False
        Me.Node17.Expanded = True
        Me.Node17.Image = My.Resources.Resources.appointment_2_32x32
        Me.Node17.ImageIndex = 0
        Me.Node17.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node17.Nodes.AddRange(New Crownwood.DotNetMagic.Controls.Node() {Me.Node18, Me.Node19, Me.Node20, Me.Node25, Me.Node26, Me.Node27})
        Me.Node17.Selectable = False
        Me.Node17.Text = "Diary"
        '
        'Node18
        '
        Me.Node18.Checked = False
        Me.Node18.ForeColor = System.Drawing.Color.DimGray
        Me.Node18.ImageIndex = 17
        Me.Node18.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node18.Text = "Day View"
        '
        'Node19
        '
        Me.Node19.Checked = False
        Me.Node19.ForeColor = System.Drawing.Color.DimGray
        Me.Node19.ImageIndex = 18
        Me.Node19.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node19.Text = "Week View"
        '
        'Node20
        '
        Me.Node20.Checked = False
        Me.Node20.ForeColor = System.Drawing.Color.DimGray
        Me.Node20.ImageIndex = 19
        Me.Node20.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node20.Text = "Call Backs"
        '
        'Node25
        '
        Me.Node25.Checked = False
        Me.Node25.ForeColor = System.Drawing.Color.DimGray
        Me.Node25.ImageIndex = 20
        Me.Node25.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node25.Text = "Tasks"
        '
        'Node26
        '
        Me.Node26.Checked = False
        Me.Node26.ForeColor = System.Drawing.Color.DimGray
        Me.Node26.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node26.Selectable = False
        Me.Node26.Text = "End"
        Me.Node26.Visible = False
        '
        'Node27
        '
        Me.Node27.Checked = False
        Me.Node27.ForeColor = System.Drawing.Color.DimGray
        Me.Node27.ImageIndex = 21
        Me.Node27.NodeFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Node27.Text = "Whiteboard"
        '
        'Node30
        '
        Me.Node30.Checked = False
        Me.Node30.Text = ""
        '
        'Node31
        '
        Me.Node31.Checked = False
        Me.Node31.Text = ""
        '
        'Node32
        '
        Me.Node32.Checked = False
        Me.Node32.Text = ""
        '
        'Node35
        '
        Me.Node35.Checked = False
        Me.Node35.Text = ""
        '
        'MainMenu4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 604)
        Me.Controls.Add(Me.TreeControl1)
        Me.Name = "MainMenu4"
        Me.Text = "MainMenu4"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TreeControl1 As Crownwood.DotNetMagic.Controls.TreeControl
    Friend WithEvents Node1 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node2 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node3 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node4 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node5 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node6 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node7 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node8 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node9 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node10 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node11 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node12 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node13 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node14 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node15 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node16 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node17 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node18 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node19 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node20 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node21 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node22 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node23 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node24 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node25 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node26 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FindClientsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FindCandidatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FindCompaniesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FindVacanciesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LookupCVsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CandidateQuickSearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Node27 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node28 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node29 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node30 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node31 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node32 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node33 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node34 As Crownwood.DotNetMagic.Controls.Node
    Friend WithEvents Node35 As Crownwood.DotNetMagic.Controls.Node
End Class
