Partial Class Company2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Company2))
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.KryptonSplitContainer1 = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.OutlookPanelEx1 = New Owf.Controls.OutlookPanelEx()
        Me.OutlookPanelEx3 = New Owf.Controls.OutlookPanelEx()
        Me.KryptonSplitContainer2 = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.OutlookPanelEx2 = New Owf.Controls.OutlookPanelEx()
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl()
        CType(Me.KryptonSplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonSplitContainer1.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer1.Panel1.SuspendLayout()
        CType(Me.KryptonSplitContainer1.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer1.Panel2.SuspendLayout()
        CType(Me.KryptonSplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonSplitContainer2.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer2.Panel1.SuspendLayout()
        CType(Me.KryptonSplitContainer2.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer2.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Set Tab as Initial View"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "company.ico")
        Me.ImageList1.Images.SetKeyName(1, "campaign3-icon.bmp")
        '
        'KryptonSplitContainer1
        '
        Me.KryptonSplitContainer1.Cursor = System.Windows.Forms.Cursors.Default
        Me.KryptonSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonSplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonSplitContainer1.Name = "KryptonSplitContainer1"
        Me.KryptonSplitContainer1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        '
        'KryptonSplitContainer1.Panel1
        '
        Me.KryptonSplitContainer1.Panel1.Controls.Add(Me.OutlookPanelEx1)
        Me.KryptonSplitContainer1.Panel1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        '
        'KryptonSplitContainer1.Panel2
        '
        Me.KryptonSplitContainer1.Panel2.Controls.Add(Me.OutlookPanelEx3)
        Me.KryptonSplitContainer1.Panel2.Controls.Add(Me.KryptonSplitContainer2)
        Me.KryptonSplitContainer1.Panel2.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.KryptonSplitContainer1.Size = New System.Drawing.Size(939, 524)
        Me.KryptonSplitContainer1.SplitterDistance = 184
        Me.KryptonSplitContainer1.TabIndex = 2
        '
        'OutlookPanelEx1
        '
        Me.OutlookPanelEx1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OutlookPanelEx1.AutoScroll = True
        Me.OutlookPanelEx1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.OutlookPanelEx1.HeaderColor1 = System.Drawing.Color.WhiteSmoke
        Me.OutlookPanelEx1.HeaderColor2 = System.Drawing.Color.WhiteSmoke
        Me.OutlookPanelEx1.HeaderHeight = 35
        Me.OutlookPanelEx1.HeaderText = "Company"
        Me.OutlookPanelEx1.Icon = My.Resources.Resources.Company30_transp1
        Me.OutlookPanelEx1.IconTransparentColor = System.Drawing.Color.White
        Me.OutlookPanelEx1.Location = New System.Drawing.Point(7, 9)
        Me.OutlookPanelEx1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.OutlookPanelEx1.Name = "OutlookPanelEx1"
        Me.OutlookPanelEx1.Padding = New System.Windows.Forms.Padding(1, 37, 1, 1)
        Me.OutlookPanelEx1.Size = New System.Drawing.Size(171, 508)
        Me.OutlookPanelEx1.TabIndex = 0
        '
        'OutlookPanelEx3
        '
        Me.OutlookPanelEx3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OutlookPanelEx3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.OutlookPanelEx3.HeaderColor1 = System.Drawing.Color.WhiteSmoke
        Me.OutlookPanelEx3.HeaderColor2 = System.Drawing.Color.WhiteSmoke
        Me.OutlookPanelEx3.HeaderHeight = 10
        Me.OutlookPanelEx3.HeaderText = ""
        Me.OutlookPanelEx3.Icon = Nothing
        Me.OutlookPanelEx3.IconTransparentColor = System.Drawing.Color.White
        Me.OutlookPanelEx3.Location = New System.Drawing.Point(2, 470)
        Me.OutlookPanelEx3.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.OutlookPanelEx3.Name = "OutlookPanelEx3"
        Me.OutlookPanelEx3.Padding = New System.Windows.Forms.Padding(1, 11, 1, 1)
        Me.OutlookPanelEx3.Size = New System.Drawing.Size(735, 47)
        Me.OutlookPanelEx3.TabIndex = 4
        Me.OutlookPanelEx3.Visible = False
        '
        'KryptonSplitContainer2
        '
        Me.KryptonSplitContainer2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonSplitContainer2.Cursor = System.Windows.Forms.Cursors.Default
        Me.KryptonSplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonSplitContainer2.Name = "KryptonSplitContainer2"
        Me.KryptonSplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.KryptonSplitContainer2.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        '
        'KryptonSplitContainer2.Panel1
        '
        Me.KryptonSplitContainer2.Panel1.Controls.Add(Me.OutlookPanelEx2)
        Me.KryptonSplitContainer2.Panel1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.KryptonSplitContainer2.Panel1MinSize = 150
        '
        'KryptonSplitContainer2.Panel2
        '
        Me.KryptonSplitContainer2.Panel2.Controls.Add(Me.TabControl1)
        Me.KryptonSplitContainer2.Panel2.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.KryptonSplitContainer2.Size = New System.Drawing.Size(750, 517)
        Me.KryptonSplitContainer2.SplitterDistance = 208
        Me.KryptonSplitContainer2.TabIndex = 0
        '
        'OutlookPanelEx2
        '
        Me.OutlookPanelEx2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OutlookPanelEx2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.OutlookPanelEx2.HeaderColor1 = System.Drawing.Color.WhiteSmoke
        Me.OutlookPanelEx2.HeaderColor2 = System.Drawing.Color.WhiteSmoke
        Me.OutlookPanelEx2.HeaderHeight = 20
        Me.OutlookPanelEx2.HeaderText = ""
        Me.OutlookPanelEx2.Icon = My.Resources.Resources.Client16
        Me.OutlookPanelEx2.IconTransparentColor = System.Drawing.Color.White
        Me.OutlookPanelEx2.Location = New System.Drawing.Point(0, 9)
        Me.OutlookPanelEx2.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.OutlookPanelEx2.Name = "OutlookPanelEx2"
        Me.OutlookPanelEx2.Padding = New System.Windows.Forms.Padding(1, 22, 1, 1)
        Me.OutlookPanelEx2.Size = New System.Drawing.Size(738, 195)
        Me.OutlookPanelEx2.TabIndex = 1
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Appearance = Crownwood.DotNetMagic.Controls.VisualAppearance.MultiDocument
        Me.TabControl1.BackColor = System.Drawing.SystemColors.Window
        Me.TabControl1.ContextMenu = Me.ContextMenu1
        Me.TabControl1.IDE2005PixelBorder = False
        Me.TabControl1.Location = New System.Drawing.Point(0, 5)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.OfficeDockSides = False
        Me.TabControl1.OfficePixelBorder = False
        Me.TabControl1.ShowDropSelect = False
        Me.TabControl1.Size = New System.Drawing.Size(738, 239)
        Me.TabControl1.TabIndex = 2
        Me.TabControl1.TextTips = True
        '
        'Company2
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(939, 524)
        Me.Controls.Add(Me.KryptonSplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Company2"
        Me.Text = "Company2"
        CType(Me.KryptonSplitContainer1.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer1.Panel1.ResumeLayout(False)
        CType(Me.KryptonSplitContainer1.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.KryptonSplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonSplitContainer2.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer2.Panel1.ResumeLayout(False)
        CType(Me.KryptonSplitContainer2.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.KryptonSplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Private WithEvents KryptonSplitContainer1 As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Private WithEvents KryptonSplitContainer2 As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents OutlookPanelEx1 As Owf.Controls.OutlookPanelEx
    Friend WithEvents OutlookPanelEx2 As Owf.Controls.OutlookPanelEx
    Friend WithEvents OutlookPanelEx3 As Owf.Controls.OutlookPanelEx
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
End Class
