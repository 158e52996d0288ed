<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C3Attachment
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
    Dim DataGridViewCellStyle71 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle72 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(C3Attachment))
    Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
    Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
    Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
    Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
    Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
    Me.ToolStripDropDownButton2 = New System.Windows.Forms.ToolStripDropDownButton()
    Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
    Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
    Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
    Me.ToolStripDropDownButton4 = New System.Windows.Forms.ToolStripDropDownButton()
    Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
    Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
    Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
    Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
    Me.DataGridView1 = New System.Windows.Forms.DataGridView()
    Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
    Me.ToolStrip1.SuspendLayout()
    CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'ToolStrip1
    '
    Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
    Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton1, Me.ToolStripSeparator1, Me.ToolStripButton1, Me.ToolStripSeparator2, Me.ToolStripButton2, Me.ToolStripSeparator3, Me.ToolStripDropDownButton2, Me.ToolStripSeparator4, Me.ToolStripButton3, Me.ToolStripComboBox1, Me.ToolStripSeparator5, Me.ToolStripDropDownButton4, Me.ToolStripSeparator6, Me.ToolStripButton4, Me.ToolStripSeparator7, Me.ToolStripButton5})
    Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
    Me.ToolStrip1.Name = "ToolStrip1"
    Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
    Me.ToolStrip1.Size = New System.Drawing.Size(1100, 31)
    Me.ToolStrip1.TabIndex = 0
    Me.ToolStrip1.Text = "ToolStrip1"
    '
    'ToolStripDropDownButton1
    '
    Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6})
    Me.ToolStripDropDownButton1.Image = My.Resources.Resources.browse
    Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
    Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(108, 28)
    Me.ToolStripDropDownButton1.Text = "Browse Files"
    '
    'ToolStripMenuItem1
    '
    Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
    Me.ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
    Me.ToolStripMenuItem1.Text = "CV File"
    '
    'ToolStripMenuItem2
    '
    Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
    Me.ToolStripMenuItem2.Size = New System.Drawing.Size(152, 22)
    Me.ToolStripMenuItem2.Text = "Image File"
    '
    'ToolStripMenuItem3
    '
    Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
    Me.ToolStripMenuItem3.Size = New System.Drawing.Size(152, 22)
    Me.ToolStripMenuItem3.Text = "Photo"
    '
    'ToolStripMenuItem4
    '
    Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
    Me.ToolStripMenuItem4.Size = New System.Drawing.Size(152, 22)
    Me.ToolStripMenuItem4.Text = "Contract"
    '
    'ToolStripMenuItem5
    '
    Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
    Me.ToolStripMenuItem5.Size = New System.Drawing.Size(152, 22)
    Me.ToolStripMenuItem5.Text = "Experience File"
    '
    'ToolStripMenuItem6
    '
    Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
    Me.ToolStripMenuItem6.Size = New System.Drawing.Size(152, 22)
    Me.ToolStripMenuItem6.Text = "Other File"
    '
    'ToolStripSeparator1
    '
    Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
    Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
    '
    'ToolStripButton1
    '
    Me.ToolStripButton1.Image = My.Resources.Resources.delete_16
    Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton1.Name = "ToolStripButton1"
    Me.ToolStripButton1.Size = New System.Drawing.Size(125, 28)
    Me.ToolStripButton1.Text = "Remove Selected"
    '
    'ToolStripSeparator2
    '
    Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
    Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 31)
    '
    'ToolStripButton2
    '
    Me.ToolStripButton2.Image = My.Resources.Resources.ShowText
    Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton2.Name = "ToolStripButton2"
    Me.ToolStripButton2.Size = New System.Drawing.Size(122, 28)
    Me.ToolStripButton2.Text = "Show in Browser"
    '
    'ToolStripSeparator3
    '
    Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
    Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 31)
    '
    'ToolStripDropDownButton2
    '
    Me.ToolStripDropDownButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ToolStripMenuItem9})
    Me.ToolStripDropDownButton2.Image = My.Resources.Resources.cv
    Me.ToolStripDropDownButton2.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripDropDownButton2.Name = "ToolStripDropDownButton2"
    Me.ToolStripDropDownButton2.Size = New System.Drawing.Size(64, 28)
    Me.ToolStripDropDownButton2.Text = "CVs"
    '
    'ToolStripMenuItem7
    '
    Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
    Me.ToolStripMenuItem7.Size = New System.Drawing.Size(180, 22)
    Me.ToolStripMenuItem7.Text = "Make CV public"
    '
    'ToolStripMenuItem8
    '
    Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
    Me.ToolStripMenuItem8.Size = New System.Drawing.Size(180, 22)
    Me.ToolStripMenuItem8.Text = "Cancel public status"
    '
    'ToolStripMenuItem9
    '
    Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
    Me.ToolStripMenuItem9.Size = New System.Drawing.Size(180, 22)
    Me.ToolStripMenuItem9.Text = "Edit with Word"
    '
    'ToolStripSeparator4
    '
    Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
    Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 31)
    '
    'ToolStripButton3
    '
    Me.ToolStripButton3.Image = My.Resources.Resources.EditTableHS
    Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton3.Name = "ToolStripButton3"
    Me.ToolStripButton3.Size = New System.Drawing.Size(120, 28)
    Me.ToolStripButton3.Text = "Add Description"
    '
    'ToolStripComboBox1
    '
    Me.ToolStripComboBox1.DropDownWidth = 150
    Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
    Me.ToolStripComboBox1.Size = New System.Drawing.Size(150, 31)
    '
    'ToolStripSeparator5
    '
    Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
    Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 31)
    '
    'ToolStripDropDownButton4
    '
    Me.ToolStripDropDownButton4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem14, Me.ToolStripMenuItem15, Me.ToolStripMenuItem16})
    Me.ToolStripDropDownButton4.Image = My.Resources.Resources.execute
    Me.ToolStripDropDownButton4.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripDropDownButton4.Name = "ToolStripDropDownButton4"
    Me.ToolStripDropDownButton4.Size = New System.Drawing.Size(84, 28)
    Me.ToolStripDropDownButton4.Text = "Actions"
    '
    'ToolStripMenuItem14
    '
    Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
    Me.ToolStripMenuItem14.Size = New System.Drawing.Size(227, 22)
    Me.ToolStripMenuItem14.Text = "Download selected file"
    '
    'ToolStripMenuItem15
    '
    Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
    Me.ToolStripMenuItem15.Size = New System.Drawing.Size(227, 22)
    Me.ToolStripMenuItem15.Text = "Email selected as attachment"
    '
    'ToolStripMenuItem16
    '
    Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
    Me.ToolStripMenuItem16.Size = New System.Drawing.Size(227, 22)
    Me.ToolStripMenuItem16.Text = "Specify image as photo"
    '
    'ToolStripSeparator6
    '
    Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
    Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 31)
    '
    'ToolStripButton4
    '
    Me.ToolStripButton4.Image = My.Resources.Resources.follow_up_16x16
    Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton4.Name = "ToolStripButton4"
    Me.ToolStripButton4.Size = New System.Drawing.Size(93, 28)
    Me.ToolStripButton4.Text = "Media Link"
    '
    'ToolStripSeparator7
    '
    Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
    Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 31)
    '
    'ToolStripButton5
    '
    Me.ToolStripButton5.Image = My.Resources.Resources.cv
    Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ToolStripButton5.Name = "ToolStripButton5"
    Me.ToolStripButton5.Size = New System.Drawing.Size(140, 28)
    Me.ToolStripButton5.Text = "Open CV Composer"
    '
    'DataGridView1
    '
    Me.DataGridView1.AllowDrop = True
    Me.DataGridView1.AllowUserToAddRows = False
    Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Window
    Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    DataGridViewCellStyle71.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle71.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle71.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle71.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle71.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle71.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle71.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle71
    Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.DataGridView1.Location = New System.Drawing.Point(0, 31)
    Me.DataGridView1.Name = "DataGridView1"
    Me.DataGridView1.ReadOnly = True
    DataGridViewCellStyle72.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle72.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle72.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle72.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle72.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle72.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle72.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle72
    Me.DataGridView1.RowHeadersWidth = 62
    Me.DataGridView1.Size = New System.Drawing.Size(1100, 419)
    Me.DataGridView1.TabIndex = 1
    '
    'ImageList1
    '
    Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
    Me.ImageList1.Images.SetKeyName(0, "")
    Me.ImageList1.Images.SetKeyName(1, "")
    Me.ImageList1.Images.SetKeyName(2, "")
    Me.ImageList1.Images.SetKeyName(3, "")
    Me.ImageList1.Images.SetKeyName(4, "")
    Me.ImageList1.Images.SetKeyName(5, "")
    Me.ImageList1.Images.SetKeyName(6, "vacancy32.png")
    Me.ImageList1.Images.SetKeyName(7, "")
    Me.ImageList1.Images.SetKeyName(8, "client30_transp.png")
    Me.ImageList1.Images.SetKeyName(9, "Candidate30_transp1.png")
    Me.ImageList1.Images.SetKeyName(10, "")
    Me.ImageList1.Images.SetKeyName(11, "")
    Me.ImageList1.Images.SetKeyName(12, "")
    Me.ImageList1.Images.SetKeyName(13, "company30_transp.png")
    Me.ImageList1.Images.SetKeyName(14, "company30_transp.png")
    Me.ImageList1.Images.SetKeyName(15, "company30_transp.png")
    Me.ImageList1.Images.SetKeyName(16, "")
    Me.ImageList1.Images.SetKeyName(17, "")
    Me.ImageList1.Images.SetKeyName(18, "")
    Me.ImageList1.Images.SetKeyName(19, "")
    Me.ImageList1.Images.SetKeyName(20, "")
    Me.ImageList1.Images.SetKeyName(21, "")
    Me.ImageList1.Images.SetKeyName(22, "datesheet_view_32x32.png")
    Me.ImageList1.Images.SetKeyName(23, "header&footer_header_32x32.png")
    Me.ImageList1.Images.SetKeyName(24, "doc_xml_32x32.png")
    Me.ImageList1.Images.SetKeyName(25, "new_from_web_32x32.png")
    Me.ImageList1.Images.SetKeyName(26, "contact_32x32.png")
    Me.ImageList1.Images.SetKeyName(27, "doc_word_32x32.png")
    Me.ImageList1.Images.SetKeyName(28, "protect_sheet_32x32.png")
    Me.ImageList1.Images.SetKeyName(29, "settings_32.png")
    Me.ImageList1.Images.SetKeyName(30, "internet_link_32x32.png")
    Me.ImageList1.Images.SetKeyName(31, "linkedin30.png")
    Me.ImageList1.Images.SetKeyName(32, "facebook30.png")
    Me.ImageList1.Images.SetKeyName(33, "twitter30.png")
    Me.ImageList1.Images.SetKeyName(34, "Import.png")
    Me.ImageList1.Images.SetKeyName(35, "documents_24.png")
    '
    'C3Attachment
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(1100, 450)
    Me.Controls.Add(Me.DataGridView1)
    Me.Controls.Add(Me.ToolStrip1)
    Me.Name = "C3Attachment"
    Me.Text = "C3Attachment"
    Me.ToolStrip1.ResumeLayout(False)
    Me.ToolStrip1.PerformLayout()
    CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

  Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
  Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
  Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
  Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
  Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
  Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripDropDownButton2 As System.Windows.Forms.ToolStripDropDownButton
  Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripDropDownButton4 As System.Windows.Forms.ToolStripDropDownButton
  Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
  Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
End Class
