<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BranchExplorer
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
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ShowCompanyLocationsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowCandidatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.RemoveSelectedCompanyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowSelectedFormToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowAllTreeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HideVacancyEntriiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowDataTablesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.SortNamesByToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LastNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MergeCompanyIntoParentCompanyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetEmbargoDateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancelEmbargoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewsletterOffForClientsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewsletterOnForAllClientsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonButton3 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonButton2 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.KryptonButton1 = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.TreeControl2 = New Crownwood.DotNetMagic.Controls.TreeControl()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowCompanyLocationsToolStripMenuItem, Me.ToolStripMenuItem1, Me.ShowCandidatesToolStripMenuItem, Me.ToolStripSeparator2, Me.RemoveSelectedCompanyToolStripMenuItem, Me.ToolStripSeparator1, Me.ShowSelectedFormToolStripMenuItem, Me.ToolStripSeparator3, Me.ShowAllTreeToolStripMenuItem, Me.HideVacancyEntriiesToolStripMenuItem, Me.ToolStripSeparator4, Me.ShowDataTablesToolStripMenuItem, Me.ToolStripSeparator5, Me.SortNamesByToolStripMenuItem, Me.MergeCompanyIntoParentCompanyToolStripMenuItem, Me.SetEmbargoDateToolStripMenuItem, Me.CancelEmbargoToolStripMenuItem, Me.NewsletterOffForClientsToolStripMenuItem, Me.NewsletterOnForAllClientsToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(280, 342)
        '
        'ShowCompanyLocationsToolStripMenuItem
        '
        Me.ShowCompanyLocationsToolStripMenuItem.Image = My.Resources.Resources.PublishToWebHS
        Me.ShowCompanyLocationsToolStripMenuItem.Name = "ShowCompanyLocationsToolStripMenuItem"
        Me.ShowCompanyLocationsToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.ShowCompanyLocationsToolStripMenuItem.Text = "Show Location View"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = My.Resources.Resources.LegendHS
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(279, 22)
        Me.ToolStripMenuItem1.Text = "Non Location View"
        '
        'ShowCandidatesToolStripMenuItem
        '
        Me.ShowCandidatesToolStripMenuItem.Image = My.Resources.Resources.Candidate16
        Me.ShowCandidatesToolStripMenuItem.Name = "ShowCandidatesToolStripMenuItem"
        Me.ShowCandidatesToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.ShowCandidatesToolStripMenuItem.Text = "Show Candidates"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(276, 6)
        '
        'RemoveSelectedCompanyToolStripMenuItem
        '
        Me.RemoveSelectedCompanyToolStripMenuItem.Image = My.Resources.Resources.delete_16
        Me.RemoveSelectedCompanyToolStripMenuItem.Name = "RemoveSelectedCompanyToolStripMenuItem"
        Me.RemoveSelectedCompanyToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.RemoveSelectedCompanyToolStripMenuItem.Text = "Remove Selected Company"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(276, 6)
        '
        'ShowSelectedFormToolStripMenuItem
        '
        Me.ShowSelectedFormToolStripMenuItem.Image = My.Resources.Resources.PropertiesHS
        Me.ShowSelectedFormToolStripMenuItem.Name = "ShowSelectedFormToolStripMenuItem"
        Me.ShowSelectedFormToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.ShowSelectedFormToolStripMenuItem.Text = "Show Selected Item in Form"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(276, 6)
        '
        'ShowAllTreeToolStripMenuItem
        '
        Me.ShowAllTreeToolStripMenuItem.Image = My.Resources.Resources.LegendHS
        Me.ShowAllTreeToolStripMenuItem.Name = "ShowAllTreeToolStripMenuItem"
        Me.ShowAllTreeToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.ShowAllTreeToolStripMenuItem.Text = "Show All Tree"
        '
        'HideVacancyEntriiesToolStripMenuItem
        '
        Me.HideVacancyEntriiesToolStripMenuItem.Image = My.Resources.Resources.vacancy16
        Me.HideVacancyEntriiesToolStripMenuItem.Name = "HideVacancyEntriiesToolStripMenuItem"
        Me.HideVacancyEntriiesToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.HideVacancyEntriiesToolStripMenuItem.Text = "Hide Vacancy Entries"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(276, 6)
        '
        'ShowDataTablesToolStripMenuItem
        '
        Me.ShowDataTablesToolStripMenuItem.Image = My.Resources.Resources.RelationshipsHS1
        Me.ShowDataTablesToolStripMenuItem.Name = "ShowDataTablesToolStripMenuItem"
        Me.ShowDataTablesToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.ShowDataTablesToolStripMenuItem.Text = "Show Data Tables"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(276, 6)
        '
        'SortNamesByToolStripMenuItem
        '
        Me.SortNamesByToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FirstNameToolStripMenuItem, Me.LastNameToolStripMenuItem})
        Me.SortNamesByToolStripMenuItem.Image = My.Resources.Resources.AZ16
        Me.SortNamesByToolStripMenuItem.Name = "SortNamesByToolStripMenuItem"
        Me.SortNamesByToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.SortNamesByToolStripMenuItem.Text = "Sort Names By"
        '
        'FirstNameToolStripMenuItem
        '
        Me.FirstNameToolStripMenuItem.Name = "FirstNameToolStripMenuItem"
        Me.FirstNameToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.FirstNameToolStripMenuItem.Text = "First Name"
        '
        'LastNameToolStripMenuItem
        '
        Me.LastNameToolStripMenuItem.Name = "LastNameToolStripMenuItem"
        Me.LastNameToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.LastNameToolStripMenuItem.Text = "Last Name"
        '
        'MergeCompanyIntoParentCompanyToolStripMenuItem
        '
        Me.MergeCompanyIntoParentCompanyToolStripMenuItem.Image = My.Resources.Resources.MoveToFolderHS
        Me.MergeCompanyIntoParentCompanyToolStripMenuItem.Name = "MergeCompanyIntoParentCompanyToolStripMenuItem"
        Me.MergeCompanyIntoParentCompanyToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.MergeCompanyIntoParentCompanyToolStripMenuItem.Text = "Merge Company into Parent Company"
        '
        'SetEmbargoDateToolStripMenuItem
        '
        Me.SetEmbargoDateToolStripMenuItem.Image = My.Resources.Resources.NoEntry
        Me.SetEmbargoDateToolStripMenuItem.Name = "SetEmbargoDateToolStripMenuItem"
        Me.SetEmbargoDateToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.SetEmbargoDateToolStripMenuItem.Text = "Set Embargo Date"
        '
        'CancelEmbargoToolStripMenuItem
        '
        Me.CancelEmbargoToolStripMenuItem.Image = My.Resources.Resources.TaskHS
        Me.CancelEmbargoToolStripMenuItem.Name = "CancelEmbargoToolStripMenuItem"
        Me.CancelEmbargoToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.CancelEmbargoToolStripMenuItem.Text = "Cancel Embargo"
        '
        'NewsletterOffForClientsToolStripMenuItem
        '
        Me.NewsletterOffForClientsToolStripMenuItem.Image = My.Resources.Resources.MessageTypeError_16x
        Me.NewsletterOffForClientsToolStripMenuItem.Name = "NewsletterOffForClientsToolStripMenuItem"
        Me.NewsletterOffForClientsToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.NewsletterOffForClientsToolStripMenuItem.Text = "Newsletter Off for all Clients"
        '
        'NewsletterOnForAllClientsToolStripMenuItem
        '
        Me.NewsletterOnForAllClientsToolStripMenuItem.Image = My.Resources.Resources.EnableDebugging_16x
        Me.NewsletterOnForAllClientsToolStripMenuItem.Name = "NewsletterOnForAllClientsToolStripMenuItem"
        Me.NewsletterOnForAllClientsToolStripMenuItem.Size = New System.Drawing.Size(279, 22)
        Me.NewsletterOnForAllClientsToolStripMenuItem.Text = "Newsletter On for all Clients"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.KryptonButton3)
        Me.KryptonPanel1.Controls.Add(Me.KryptonButton2)
        Me.KryptonPanel1.Controls.Add(Me.KryptonButton1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 582)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.ProfessionalSystem
        Me.KryptonPanel1.Size = New System.Drawing.Size(266, 82)
        Me.KryptonPanel1.StateCommon.Color1 = System.Drawing.Color.White
        Me.KryptonPanel1.StateNormal.Color1 = System.Drawing.Color.White
        Me.KryptonPanel1.TabIndex = 125
        '
        'KryptonButton3
        '
        Me.KryptonButton3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonButton3.ButtonStyle = ComponentFactory.Krypton.Toolkit.ButtonStyle.NavigatorStack
        Me.KryptonButton3.Location = New System.Drawing.Point(1, 4)
        Me.KryptonButton3.Name = "KryptonButton3"
        Me.KryptonButton3.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.ProfessionalSystem
        Me.KryptonButton3.Size = New System.Drawing.Size(264, 25)
        Me.KryptonButton3.StatePressed.Back.Color1 = System.Drawing.Color.LemonChiffon
        Me.KryptonButton3.TabIndex = 2
        Me.KryptonButton3.Values.Image = My.Resources.Resources.Client16
        Me.KryptonButton3.Values.Text = "New Client"
        '
        'KryptonButton2
        '
        Me.KryptonButton2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonButton2.ButtonStyle = ComponentFactory.Krypton.Toolkit.ButtonStyle.NavigatorStack
        Me.KryptonButton2.Location = New System.Drawing.Point(1, 29)
        Me.KryptonButton2.Name = "KryptonButton2"
        Me.KryptonButton2.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.ProfessionalSystem
        Me.KryptonButton2.Size = New System.Drawing.Size(264, 25)
        Me.KryptonButton2.StatePressed.Back.Color1 = System.Drawing.Color.LemonChiffon
        Me.KryptonButton2.TabIndex = 1
        Me.KryptonButton2.Values.Image = My.Resources.Resources.Candidate16
        Me.KryptonButton2.Values.Text = "New Candidate"
        '
        'KryptonButton1
        '
        Me.KryptonButton1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonButton1.ButtonStyle = ComponentFactory.Krypton.Toolkit.ButtonStyle.NavigatorStack
        Me.KryptonButton1.Location = New System.Drawing.Point(1, 54)
        Me.KryptonButton1.Name = "KryptonButton1"
        Me.KryptonButton1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.ProfessionalSystem
        Me.KryptonButton1.Size = New System.Drawing.Size(264, 25)
        Me.KryptonButton1.StatePressed.Back.Color1 = System.Drawing.Color.LemonChiffon
        Me.KryptonButton1.TabIndex = 0
        Me.KryptonButton1.Values.Image = My.Resources.Resources.vacancy16
        Me.KryptonButton1.Values.Text = "New Vacancy"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripButton5, Me.ToolStripButton7, Me.ToolStripButton6})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStrip1.Size = New System.Drawing.Size(266, 25)
        Me.ToolStrip1.TabIndex = 126
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = My.Resources.Resources.saveHS
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(51, 22)
        Me.ToolStripButton1.Text = "Save"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton2.Image = My.Resources.Resources.delete_161
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(60, 22)
        Me.ToolStripButton2.Text = "Delete"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = My.Resources.Resources.back
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "ToolStripButton3"
        Me.ToolStripButton3.Visible = False
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = My.Resources.Resources.forward
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "ToolStripButton4"
        Me.ToolStripButton4.Visible = False
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton5.Image = My.Resources.Resources.refresh_16x16
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton5.Text = "ToolStripButton5"
        Me.ToolStripButton5.ToolTipText = "Change to the other View"
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton7.Image = My.Resources.Resources.contact_16x16
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton7.Text = "ToolStripButton7"
        Me.ToolStripButton7.ToolTipText = "First Name, Last Name OR Last Name, First Name"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton6.Image = My.Resources.Resources.MessageTypeError_16x
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton6.Text = "ToolStripButton6"
        Me.ToolStripButton6.Visible = False
        '
        'TreeControl2
        '
        Me.TreeControl2.AllowDrop = True
        Me.TreeControl2.BorderStyle = Crownwood.DotNetMagic.Controls.TreeBorderStyle.None
        Me.TreeControl2.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TreeControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeControl2.FocusNode = Nothing
        Me.TreeControl2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TreeControl2.GroupBackColor = System.Drawing.SystemColors.Window
        Me.TreeControl2.HotBackColor = System.Drawing.Color.Empty
        Me.TreeControl2.HotForeColor = System.Drawing.Color.Empty
        Me.TreeControl2.Location = New System.Drawing.Point(0, 25)
        Me.TreeControl2.Name = "TreeControl2"
        Me.TreeControl2.SelectedNode = Nothing
        Me.TreeControl2.SelectedNoFocusBackColor = System.Drawing.Color.LightSteelBlue
        Me.TreeControl2.Size = New System.Drawing.Size(266, 557)
        Me.TreeControl2.TabIndex = 127
        Me.TreeControl2.Text = "TreeControl2"
        '
        'BranchExplorer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(266, 664)
        Me.Controls.Add(Me.TreeControl2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "BranchExplorer"
        Me.Text = "BranchExplorer"
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShowDataTablesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveSelectedCompanyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCompanyLocationsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowSelectedFormToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowAllTreeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowCandidatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HideVacancyEntriiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SortNamesByToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LastNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MergeCompanyIntoParentCompanyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents KryptonButton3 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TreeControl2 As Crownwood.DotNetMagic.Controls.TreeControl
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
    Private WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonButton2 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Private WithEvents KryptonButton1 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents SetEmbargoDateToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CancelEmbargoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NewsletterOffForClientsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NewsletterOnForAllClientsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripButton6 As ToolStripButton
End Class
