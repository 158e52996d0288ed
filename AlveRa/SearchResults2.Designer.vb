Partial Class SearchResults2
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CandidateAcceptedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CandidateRejectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CandidateOnHoldToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SortByAcceptedRejectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowURLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SetSelectedWithSpecifiedStarsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveContactsWithSpecifiedStarsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.IgnoreNewsletterSettingOnEMailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.SetFilterForContactsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearFiltersToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetImportKeyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ShowURLToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetSelectedContactsWithStarRatingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveContactsWithSpecifiedStarRatingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowStatusColourMarkersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IgnoreNewsletterSettingOnEMailingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetFiltersForContactsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearFiltersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetImportKeyToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CandidateAcceptedToolStripMenuItem, Me.CandidateRejectedToolStripMenuItem, Me.CandidateOnHoldToolStripMenuItem, Me.SortByAcceptedRejectedToolStripMenuItem, Me.ToolStripSeparator1, Me.ShowURLToolStripMenuItem, Me.ToolStripSeparator2, Me.SetSelectedWithSpecifiedStarsToolStripMenuItem, Me.RemoveContactsWithSpecifiedStarsToolStripMenuItem, Me.ToolStripSeparator3, Me.ToolStripMenuItem1, Me.IgnoreNewsletterSettingOnEMailToolStripMenuItem, Me.ToolStripSeparator4, Me.SetFilterForContactsToolStripMenuItem, Me.ClearFiltersToolStripMenuItem1, Me.SetImportKeyToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(333, 388)
        '
        'CandidateAcceptedToolStripMenuItem
        '
        Me.CandidateAcceptedToolStripMenuItem.Image = My.Resources.Resources.add_16
        Me.CandidateAcceptedToolStripMenuItem.Name = "CandidateAcceptedToolStripMenuItem"
        Me.CandidateAcceptedToolStripMenuItem.Size = New System.Drawing.Size(332, 30)
        Me.CandidateAcceptedToolStripMenuItem.Text = "Candidate Accepted"
        '
        'CandidateRejectedToolStripMenuItem
        '
        Me.CandidateRejectedToolStripMenuItem.Image = My.Resources.Resources.delete_161
        Me.CandidateRejectedToolStripMenuItem.Name = "CandidateRejectedToolStripMenuItem"
        Me.CandidateRejectedToolStripMenuItem.Size = New System.Drawing.Size(332, 30)
        Me.CandidateRejectedToolStripMenuItem.Text = "Candidate Rejected"
        '
        'CandidateOnHoldToolStripMenuItem
        '
        Me.CandidateOnHoldToolStripMenuItem.Image = My.Resources.Resources.questionmark
        Me.CandidateOnHoldToolStripMenuItem.Name = "CandidateOnHoldToolStripMenuItem"
        Me.CandidateOnHoldToolStripMenuItem.Size = New System.Drawing.Size(332, 30)
        Me.CandidateOnHoldToolStripMenuItem.Text = "Candidate on Hold"
        '
        'SortByAcceptedRejectedToolStripMenuItem
        '
        Me.SortByAcceptedRejectedToolStripMenuItem.Image = My.Resources.Resources.SortHS
        Me.SortByAcceptedRejectedToolStripMenuItem.Name = "SortByAcceptedRejectedToolStripMenuItem"
        Me.SortByAcceptedRejectedToolStripMenuItem.Size = New System.Drawing.Size(332, 30)
        Me.SortByAcceptedRejectedToolStripMenuItem.Text = "Sort by Accepted/Rejected"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(329, 6)
        '
        'ShowURLToolStripMenuItem
        '
        Me.ShowURLToolStripMenuItem.Image = My.Resources.Resources.internet_16x16
        Me.ShowURLToolStripMenuItem.Name = "ShowURLToolStripMenuItem"
        Me.ShowURLToolStripMenuItem.Size = New System.Drawing.Size(332, 30)
        Me.ShowURLToolStripMenuItem.Text = "Show URL"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(329, 6)
        '
        'SetSelectedWithSpecifiedStarsToolStripMenuItem
        '
        Me.SetSelectedWithSpecifiedStarsToolStripMenuItem.Image = My.Resources.Resources.newitem
        Me.SetSelectedWithSpecifiedStarsToolStripMenuItem.Name = "SetSelectedWithSpecifiedStarsToolStripMenuItem"
        Me.SetSelectedWithSpecifiedStarsToolStripMenuItem.Size = New System.Drawing.Size(332, 30)
        Me.SetSelectedWithSpecifiedStarsToolStripMenuItem.Text = "Set Selected Contacts with Specified Star Rating"
        '
        'RemoveContactsWithSpecifiedStarsToolStripMenuItem
        '
        Me.RemoveContactsWithSpecifiedStarsToolStripMenuItem.Image = My.Resources.Resources.delete_16
        Me.RemoveContactsWithSpecifiedStarsToolStripMenuItem.Name = "RemoveContactsWithSpecifiedStarsToolStripMenuItem"
        Me.RemoveContactsWithSpecifiedStarsToolStripMenuItem.Size = New System.Drawing.Size(332, 30)
        Me.RemoveContactsWithSpecifiedStarsToolStripMenuItem.Text = "Remove Contacts with Specified Star Rating"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(329, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(332, 30)
        Me.ToolStripMenuItem1.Text = "Availability"
        '
        'IgnoreNewsletterSettingOnEMailToolStripMenuItem
        '
        Me.IgnoreNewsletterSettingOnEMailToolStripMenuItem.Name = "IgnoreNewsletterSettingOnEMailToolStripMenuItem"
        Me.IgnoreNewsletterSettingOnEMailToolStripMenuItem.Size = New System.Drawing.Size(332, 30)
        Me.IgnoreNewsletterSettingOnEMailToolStripMenuItem.Text = "Ignore Newsletter Setting on E-Mailing"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(329, 6)
        '
        'SetFilterForContactsToolStripMenuItem
        '
        Me.SetFilterForContactsToolStripMenuItem.Name = "SetFilterForContactsToolStripMenuItem"
        Me.SetFilterForContactsToolStripMenuItem.Size = New System.Drawing.Size(332, 30)
        Me.SetFilterForContactsToolStripMenuItem.Text = "Set filters for Contacts"
        '
        'ClearFiltersToolStripMenuItem1
        '
        Me.ClearFiltersToolStripMenuItem1.Name = "ClearFiltersToolStripMenuItem1"
        Me.ClearFiltersToolStripMenuItem1.Size = New System.Drawing.Size(332, 30)
        Me.ClearFiltersToolStripMenuItem1.Text = "Clear Filters"
        '
        'SetImportKeyToolStripMenuItem
        '
        Me.SetImportKeyToolStripMenuItem.Name = "SetImportKeyToolStripMenuItem"
        Me.SetImportKeyToolStripMenuItem.Size = New System.Drawing.Size(332, 30)
        Me.SetImportKeyToolStripMenuItem.Text = "Set ImportKey"
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowURLToolStripMenuItem1, Me.SetSelectedContactsWithStarRatingToolStripMenuItem, Me.RemoveContactsWithSpecifiedStarRatingToolStripMenuItem, Me.ShowStatusColourMarkersToolStripMenuItem, Me.IgnoreNewsletterSettingOnEMailingToolStripMenuItem, Me.SetFiltersForContactsToolStripMenuItem, Me.ClearFiltersToolStripMenuItem, Me.SetImportKeyToolStripMenuItem1})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(312, 244)
        '
        'ShowURLToolStripMenuItem1
        '
        Me.ShowURLToolStripMenuItem1.Image = My.Resources.Resources.internet_16x16
        Me.ShowURLToolStripMenuItem1.Name = "ShowURLToolStripMenuItem1"
        Me.ShowURLToolStripMenuItem1.Size = New System.Drawing.Size(311, 30)
        Me.ShowURLToolStripMenuItem1.Text = "Show URL"
        '
        'SetSelectedContactsWithStarRatingToolStripMenuItem
        '
        Me.SetSelectedContactsWithStarRatingToolStripMenuItem.Image = My.Resources.Resources.newitem
        Me.SetSelectedContactsWithStarRatingToolStripMenuItem.Name = "SetSelectedContactsWithStarRatingToolStripMenuItem"
        Me.SetSelectedContactsWithStarRatingToolStripMenuItem.Size = New System.Drawing.Size(311, 30)
        Me.SetSelectedContactsWithStarRatingToolStripMenuItem.Text = "Set Selected Contacts with Star Rating"
        '
        'RemoveContactsWithSpecifiedStarRatingToolStripMenuItem
        '
        Me.RemoveContactsWithSpecifiedStarRatingToolStripMenuItem.Image = My.Resources.Resources.delete_16
        Me.RemoveContactsWithSpecifiedStarRatingToolStripMenuItem.Name = "RemoveContactsWithSpecifiedStarRatingToolStripMenuItem"
        Me.RemoveContactsWithSpecifiedStarRatingToolStripMenuItem.Size = New System.Drawing.Size(311, 30)
        Me.RemoveContactsWithSpecifiedStarRatingToolStripMenuItem.Text = "Remove Contacts with specified Star Rating"
        '
        'ShowStatusColourMarkersToolStripMenuItem
        '
        Me.ShowStatusColourMarkersToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnToolStripMenuItem, Me.OffToolStripMenuItem})
        Me.ShowStatusColourMarkersToolStripMenuItem.Image = My.Resources.Resources.LegendHS
        Me.ShowStatusColourMarkersToolStripMenuItem.Name = "ShowStatusColourMarkersToolStripMenuItem"
        Me.ShowStatusColourMarkersToolStripMenuItem.Size = New System.Drawing.Size(311, 30)
        Me.ShowStatusColourMarkersToolStripMenuItem.Text = "Show Status colour markers"
        '
        'OnToolStripMenuItem
        '
        Me.OnToolStripMenuItem.Name = "OnToolStripMenuItem"
        Me.OnToolStripMenuItem.Size = New System.Drawing.Size(91, 22)
        Me.OnToolStripMenuItem.Text = "On"
        '
        'OffToolStripMenuItem
        '
        Me.OffToolStripMenuItem.Name = "OffToolStripMenuItem"
        Me.OffToolStripMenuItem.Size = New System.Drawing.Size(91, 22)
        Me.OffToolStripMenuItem.Text = "Off"
        '
        'IgnoreNewsletterSettingOnEMailingToolStripMenuItem
        '
        Me.IgnoreNewsletterSettingOnEMailingToolStripMenuItem.Name = "IgnoreNewsletterSettingOnEMailingToolStripMenuItem"
        Me.IgnoreNewsletterSettingOnEMailingToolStripMenuItem.Size = New System.Drawing.Size(311, 30)
        Me.IgnoreNewsletterSettingOnEMailingToolStripMenuItem.Text = "Ignore Newsletter Setting on E-Mailing"
        '
        'SetFiltersForContactsToolStripMenuItem
        '
        Me.SetFiltersForContactsToolStripMenuItem.Name = "SetFiltersForContactsToolStripMenuItem"
        Me.SetFiltersForContactsToolStripMenuItem.Size = New System.Drawing.Size(311, 30)
        Me.SetFiltersForContactsToolStripMenuItem.Text = "Set filters for Contacts"
        '
        'ClearFiltersToolStripMenuItem
        '
        Me.ClearFiltersToolStripMenuItem.Name = "ClearFiltersToolStripMenuItem"
        Me.ClearFiltersToolStripMenuItem.Size = New System.Drawing.Size(311, 30)
        Me.ClearFiltersToolStripMenuItem.Text = "Clear Filters"
        '
        'SetImportKeyToolStripMenuItem1
        '
        Me.SetImportKeyToolStripMenuItem1.Name = "SetImportKeyToolStripMenuItem1"
        Me.SetImportKeyToolStripMenuItem1.Size = New System.Drawing.Size(311, 30)
        Me.SetImportKeyToolStripMenuItem1.Text = "Set ImportKey"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowDrop = True
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersWidth = 62
        Me.DataGridView1.Size = New System.Drawing.Size(766, 347)
        Me.DataGridView1.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(2)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel1MinSize = 0
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.DataGridView1)
        Me.SplitContainer1.Size = New System.Drawing.Size(766, 408)
        Me.SplitContainer1.SplitterDistance = 58
        Me.SplitContainer1.SplitterWidth = 3
        Me.SplitContainer1.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.Button9)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.NumericUpDown1)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(766, 65)
        Me.Panel1.TabIndex = 3
        '
        'Button2
        '
        Me.Button2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button2.Image = My.Resources.Resources.Upload_gray_16x
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(472, 20)
        Me.Button2.Margin = New System.Windows.Forms.Padding(2)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(104, 21)
        Me.Button2.TabIndex = 124
        Me.Button2.Text = "Select Up"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button9.BackColor = System.Drawing.SystemColors.Window
        Me.Button9.Image = My.Resources.Resources.Delete
        Me.Button9.Location = New System.Drawing.Point(728, 19)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(22, 20)
        Me.Button9.TabIndex = 123
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button1.Image = My.Resources.Resources.Download_grey_16x
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(364, 20)
        Me.Button1.Margin = New System.Windows.Forms.Padding(2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(104, 21)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Select Down"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.NumericUpDown1.Location = New System.Drawing.Point(263, 21)
        Me.NumericUpDown1.Margin = New System.Windows.Forms.Padding(2)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(80, 20)
        Me.NumericUpDown1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 21)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(246, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Set selection count and click Select Down"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'SearchResults2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(766, 408)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "SearchResults2"
        Me.Text = "SearchResults2"
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BindingSource1 As BindingSource
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents CandidateAcceptedToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CandidateRejectedToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CandidateOnHoldToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SortByAcceptedRejectedToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ShowURLToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As ContextMenuStrip
    Friend WithEvents ShowURLToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents SetSelectedWithSpecifiedStarsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RemoveContactsWithSpecifiedStarsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
End Class
