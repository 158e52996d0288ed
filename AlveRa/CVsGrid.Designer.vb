<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CVsGrid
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CVsGrid))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TitleBar1 = New Crownwood.DotNetMagic.Controls.TitleBar()
        Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ByFileNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FindCVFileNameContaingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteSelectedCVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyCVToNewCVsFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetEMailAddressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.CandidatesQuickSearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SendCVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStrip1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleBar1
        '
        Me.TitleBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TitleBar1.GradientColoring = Crownwood.DotNetMagic.Controls.GradientColoring.LightBackToDarkBack
        Me.TitleBar1.Image = CType(resources.GetObject("TitleBar1.Image"), System.Drawing.Image)
        Me.TitleBar1.Location = New System.Drawing.Point(0, 0)
        Me.TitleBar1.MouseOverColor = System.Drawing.Color.Empty
        Me.TitleBar1.Name = "TitleBar1"
        Me.TitleBar1.Size = New System.Drawing.Size(198, 23)
        Me.TitleBar1.Style = Crownwood.DotNetMagic.Common.VisualStyle.Office2003
        Me.TitleBar1.TabIndex = 19
        Me.TitleBar1.Text = "CVs"
        '
        'MonthCalendar1
        '
        Me.MonthCalendar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.MonthCalendar1.Location = New System.Drawing.Point(0, 364)
        Me.MonthCalendar1.MaxSelectionCount = 31
        Me.MonthCalendar1.MinDate = New Date(2002, 1, 1, 0, 0, 0, 0)
        Me.MonthCalendar1.Name = "MonthCalendar1"
        Me.MonthCalendar1.Font = New System.Drawing.Font("Arial", 8.25!) ' Mono draws no day numbers in its default font, DejaVu Sans
        Me.MonthCalendar1.TabIndex = 20
        Me.MonthCalendar1.TitleBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.MonthCalendar1.TitleForeColor = System.Drawing.SystemColors.HighlightText
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 23)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(198, 25)
        Me.ToolStrip1.TabIndex = 21
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ByFileNameToolStripMenuItem, Me.FindCVFileNameContaingToolStripMenuItem, Me.ToolStripSeparator1, Me.DeleteSelectedCVToolStripMenuItem, Me.ToolStripSeparator2, Me.CopyCVToNewCVsFolderToolStripMenuItem, Me.ToolStripSeparator3, Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripSeparator4, Me.ToolStripMenuItem3, Me.ToolStripSeparator5, Me.ToolStripMenuItem4, Me.GetEMailAddressToolStripMenuItem})
        Me.ToolStripDropDownButton1.ForeColor = System.Drawing.Color.Red
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(52, 22)
        Me.ToolStripDropDownButton1.Text = "Name"
        '
        'ByFileNameToolStripMenuItem
        '
        Me.ByFileNameToolStripMenuItem.Image = My.Resources.SortHS
        Me.ByFileNameToolStripMenuItem.Name = "ByFileNameToolStripMenuItem"
        Me.ByFileNameToolStripMenuItem.Size = New System.Drawing.Size(250, 30)
        Me.ByFileNameToolStripMenuItem.Text = "By File Name .."
        '
        'FindCVFileNameContaingToolStripMenuItem
        '
        Me.FindCVFileNameContaingToolStripMenuItem.Image = My.Resources.PrintPreviewHS
        Me.FindCVFileNameContaingToolStripMenuItem.Name = "FindCVFileNameContaingToolStripMenuItem"
        Me.FindCVFileNameContaingToolStripMenuItem.Size = New System.Drawing.Size(250, 30)
        Me.FindCVFileNameContaingToolStripMenuItem.Text = "Find CV File Name Containing .."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(247, 6)
        '
        'DeleteSelectedCVToolStripMenuItem
        '
        Me.DeleteSelectedCVToolStripMenuItem.Image = My.Resources.Delete
        Me.DeleteSelectedCVToolStripMenuItem.Name = "DeleteSelectedCVToolStripMenuItem"
        Me.DeleteSelectedCVToolStripMenuItem.Size = New System.Drawing.Size(250, 30)
        Me.DeleteSelectedCVToolStripMenuItem.Text = "Delete Selected CV"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(247, 6)
        '
        'CopyCVToNewCVsFolderToolStripMenuItem
        '
        Me.CopyCVToNewCVsFolderToolStripMenuItem.Image = My.Resources.CopyHS
        Me.CopyCVToNewCVsFolderToolStripMenuItem.Name = "CopyCVToNewCVsFolderToolStripMenuItem"
        Me.CopyCVToNewCVsFolderToolStripMenuItem.Size = New System.Drawing.Size(250, 30)
        Me.CopyCVToNewCVsFolderToolStripMenuItem.Text = "Copy CV to NewCVs Folder"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(247, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = My.Resources.cvsearch
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(250, 30)
        Me.ToolStripMenuItem1.Text = "Use CVDatabase"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Image = My.Resources.cvsearch
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(250, 30)
        Me.ToolStripMenuItem2.Text = "Use CandidatesCVs"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(247, 6)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Image = My.Resources.word
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(250, 30)
        Me.ToolStripMenuItem3.Text = "Show CV in Word"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(247, 6)
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Image = My.Resources.cv
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(250, 30)
        Me.ToolStripMenuItem4.Text = "Re-Name Selected CV"
        '
        'GetEMailAddressToolStripMenuItem
        '
        Me.GetEMailAddressToolStripMenuItem.Image = My.Resources.email_16x16
        Me.GetEMailAddressToolStripMenuItem.Name = "GetEMailAddressToolStripMenuItem"
        Me.GetEMailAddressToolStripMenuItem.Size = New System.Drawing.Size(250, 30)
        Me.GetEMailAddressToolStripMenuItem.Text = "Selected CVs E-Mail Addresses"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ColumnHeadersVisible = False
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DataGridView1.GridColor = System.Drawing.SystemColors.MenuBar
        Me.DataGridView1.Location = New System.Drawing.Point(0, 51)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 62
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(198, 318)
        Me.DataGridView1.TabIndex = 22
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ToolStripSeparator6, Me.CandidatesQuickSearchToolStripMenuItem, Me.SendCVToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(210, 190)
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Image = My.Resources.Client16
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(209, 30)
        Me.ToolStripMenuItem5.Text = "Find Clients"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Image = My.Resources.Candidate16
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(209, 30)
        Me.ToolStripMenuItem6.Text = "Find Candidates"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Image = My.Resources.Company16
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(209, 30)
        Me.ToolStripMenuItem7.Text = "Find Companies"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Image = My.Resources.vacancy16
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(209, 30)
        Me.ToolStripMenuItem8.Text = "Find Vacancies"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(206, 6)
        '
        'CandidatesQuickSearchToolStripMenuItem
        '
        Me.CandidatesQuickSearchToolStripMenuItem.Image = My.Resources.Candidate16
        Me.CandidatesQuickSearchToolStripMenuItem.Name = "CandidatesQuickSearchToolStripMenuItem"
        Me.CandidatesQuickSearchToolStripMenuItem.Size = New System.Drawing.Size(209, 30)
        Me.CandidatesQuickSearchToolStripMenuItem.Text = "Candidates Quick Search"
        '
        'SendCVToolStripMenuItem
        '
        Me.SendCVToolStripMenuItem.Name = "SendCVToolStripMenuItem"
        Me.SendCVToolStripMenuItem.Size = New System.Drawing.Size(209, 30)
        Me.SendCVToolStripMenuItem.Text = "Send CV"
        Me.SendCVToolStripMenuItem.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(62, 25)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(120, 20)
        Me.TextBox1.TabIndex = 23
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(61, 4)
        '
        'CVsGrid
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(198, 526)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MonthCalendar1)
        Me.Controls.Add(Me.TitleBar1)
        Me.Name = "CVsGrid"
        Me.Text = "CVsForm"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TitleBar1 As Crownwood.DotNetMagic.Controls.TitleBar
    Friend WithEvents MonthCalendar1 As System.Windows.Forms.MonthCalendar
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents DeleteSelectedCVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyCVToNewCVsFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FindCVFileNameContaingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ByFileNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CandidatesQuickSearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents SendCVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents GetEMailAddressToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
End Class
