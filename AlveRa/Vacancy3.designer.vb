<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Vacancy3
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents KryptonSplitContainer1 As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Private WithEvents KryptonSplitContainer2 As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents OutlookPanelEx3 As Owf.Controls.OutlookPanelEx
    Friend WithEvents OutlookPanelEx2 As Owf.Controls.OutlookPanelEx
    Friend WithEvents OutlookPanelEx1 As Owf.Controls.OutlookPanelEx

    Private _internalImages As System.Windows.Forms.ImageList


    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Vacancy3))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.KryptonSplitContainer1 = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.OutlookPanelEx2 = New Owf.Controls.OutlookPanelEx()
        Me.OutlookPanelEx3 = New Owf.Controls.OutlookPanelEx()
        Me.KryptonSplitContainer2 = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.OutlookPanelEx1 = New Owf.Controls.OutlookPanelEx()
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
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "")
        Me.ImageList1.Images.SetKeyName(9, "")
        Me.ImageList1.Images.SetKeyName(10, "")
        Me.ImageList1.Images.SetKeyName(11, "")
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
        Me.KryptonSplitContainer1.Panel1.Controls.Add(Me.OutlookPanelEx2)
        Me.KryptonSplitContainer1.Panel1.Controls.Add(Me.OutlookPanelEx3)
        Me.KryptonSplitContainer1.Panel1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        '
        'KryptonSplitContainer1.Panel2
        '
        Me.KryptonSplitContainer1.Panel2.Controls.Add(Me.KryptonSplitContainer2)
        Me.KryptonSplitContainer1.Panel2.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.KryptonSplitContainer1.Panel2.StateCommon.Color1 = System.Drawing.Color.White
        Me.KryptonSplitContainer1.Size = New System.Drawing.Size(824, 729)
        Me.KryptonSplitContainer1.SplitterDistance = 150
        Me.KryptonSplitContainer1.TabIndex = 1
        '
        'OutlookPanelEx2
        '
        Me.OutlookPanelEx2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OutlookPanelEx2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.OutlookPanelEx2.HeaderColor1 = System.Drawing.Color.WhiteSmoke
        Me.OutlookPanelEx2.HeaderColor2 = System.Drawing.Color.WhiteSmoke
        Me.OutlookPanelEx2.HeaderHeight = 35
        Me.OutlookPanelEx2.HeaderText = "Attachments"
        Me.OutlookPanelEx2.Icon = Global.AlveRa.My.Resources.Resources.attach_file
        Me.OutlookPanelEx2.IconTransparentColor = System.Drawing.Color.White
        Me.OutlookPanelEx2.Location = New System.Drawing.Point(7, 258)
        Me.OutlookPanelEx2.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.OutlookPanelEx2.Name = "OutlookPanelEx2"
        Me.OutlookPanelEx2.Padding = New System.Windows.Forms.Padding(1, 37, 1, 1)
        Me.OutlookPanelEx2.Size = New System.Drawing.Size(141, 459)
        Me.OutlookPanelEx2.TabIndex = 4
        '
        'OutlookPanelEx3
        '
        Me.OutlookPanelEx3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OutlookPanelEx3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.OutlookPanelEx3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OutlookPanelEx3.HeaderColor1 = System.Drawing.Color.WhiteSmoke
        Me.OutlookPanelEx3.HeaderColor2 = System.Drawing.Color.WhiteSmoke
        Me.OutlookPanelEx3.HeaderHeight = 35
        Me.OutlookPanelEx3.HeaderText = "Vacancy"
        Me.OutlookPanelEx3.Icon = Global.AlveRa.My.Resources.Resources.vacancy32
        Me.OutlookPanelEx3.IconTransparentColor = System.Drawing.Color.White
        Me.OutlookPanelEx3.Location = New System.Drawing.Point(7, 9)
        Me.OutlookPanelEx3.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.OutlookPanelEx3.Name = "OutlookPanelEx3"
        Me.OutlookPanelEx3.Padding = New System.Windows.Forms.Padding(1, 37, 1, 1)
        Me.OutlookPanelEx3.Size = New System.Drawing.Size(141, 241)
        Me.OutlookPanelEx3.TabIndex = 3
        '
        'KryptonSplitContainer2
        '
        Me.KryptonSplitContainer2.Cursor = System.Windows.Forms.Cursors.Default
        Me.KryptonSplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonSplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonSplitContainer2.Name = "KryptonSplitContainer2"
        Me.KryptonSplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.KryptonSplitContainer2.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        '
        'KryptonSplitContainer2.Panel1
        '
        Me.KryptonSplitContainer2.Panel1.Controls.Add(Me.OutlookPanelEx1)
        Me.KryptonSplitContainer2.Panel1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.KryptonSplitContainer2.Panel1MinSize = 150
        '
        'KryptonSplitContainer2.Panel2
        '
        Me.KryptonSplitContainer2.Panel2.Controls.Add(Me.TabControl1)
        Me.KryptonSplitContainer2.Panel2.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.KryptonSplitContainer2.Panel2MinSize = 150
        Me.KryptonSplitContainer2.Size = New System.Drawing.Size(669, 729)
        Me.KryptonSplitContainer2.SplitterDistance = 313
        Me.KryptonSplitContainer2.TabIndex = 0
        '
        'OutlookPanelEx1
        '
        Me.OutlookPanelEx1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OutlookPanelEx1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.OutlookPanelEx1.HeaderColor1 = System.Drawing.Color.WhiteSmoke
        Me.OutlookPanelEx1.HeaderColor2 = System.Drawing.Color.WhiteSmoke
        Me.OutlookPanelEx1.HeaderHeight = 20
        Me.OutlookPanelEx1.HeaderText = ""
        Me.OutlookPanelEx1.Icon = Global.AlveRa.My.Resources.Resources.vacancy16
        Me.OutlookPanelEx1.IconTransparentColor = System.Drawing.Color.White
        Me.OutlookPanelEx1.Location = New System.Drawing.Point(0, 9)
        Me.OutlookPanelEx1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.OutlookPanelEx1.Name = "OutlookPanelEx1"
        Me.OutlookPanelEx1.Padding = New System.Windows.Forms.Padding(1, 22, 1, 1)
        Me.OutlookPanelEx1.Size = New System.Drawing.Size(662, 304)
        Me.OutlookPanelEx1.TabIndex = 1
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Appearance = Crownwood.DotNetMagic.Controls.VisualAppearance.MultiDocument
        Me.TabControl1.ContextMenu = Me.ContextMenu1
        Me.TabControl1.Location = New System.Drawing.Point(0, 5)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.OfficeDockSides = False
        Me.TabControl1.ShowDropSelect = False
        Me.TabControl1.Size = New System.Drawing.Size(662, 394)
        Me.TabControl1.Style = Crownwood.DotNetMagic.Common.VisualStyle.IDE
        Me.TabControl1.TabIndex = 1
        Me.TabControl1.TextTips = True
        '
        'Vacancy3
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(824, 729)
        Me.Controls.Add(Me.KryptonSplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Vacancy3"
        Me.Text = "Vacancy3"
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
End Class
