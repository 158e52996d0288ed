<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CallBacks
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CallBacks))
        Dim super1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim super2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim super3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim super4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Me.RibbonControl1 = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarCheckItem1 = New DevExpress.XtraBars.BarCheckItem()
        Me.BarCheckItem2 = New DevExpress.XtraBars.BarCheckItem()
        Me.BarCheckItem3 = New DevExpress.XtraBars.BarCheckItem()
        Me.BarCheckItem4 = New DevExpress.XtraBars.BarCheckItem()
        Me.BarCheckItem5 = New DevExpress.XtraBars.BarCheckItem()
        Me.BarCheckItem6 = New DevExpress.XtraBars.BarCheckItem()
        Me.BarCheckItem7 = New DevExpress.XtraBars.BarCheckItem()
        Me.BarCheckItem8 = New DevExpress.XtraBars.BarCheckItem()
        Me.BarCheckItem9 = New DevExpress.XtraBars.BarCheckItem()
        Me.BarCheckItem10 = New DevExpress.XtraBars.BarCheckItem()
        Me.BarCheckItem11 = New DevExpress.XtraBars.BarCheckItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem7 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem8 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem9 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem10 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem11 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem12 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarCheckItem12 = New DevExpress.XtraBars.BarCheckItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup4 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup5 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPage2 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup9 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup8 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup7 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup6 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.TabbedGroups1 = New Crownwood.DotNetMagic.Controls.TabbedGroups()
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedGroups1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl1
        '
        Me.RibbonControl1.ExpandCollapseItem.Id = 0
        Me.RibbonControl1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl1.ExpandCollapseItem, Me.RibbonControl1.SearchEditItem, Me.BarButtonItem1, Me.BarCheckItem1, Me.BarCheckItem2, Me.BarCheckItem3, Me.BarCheckItem4, Me.BarCheckItem5, Me.BarCheckItem6, Me.BarCheckItem7, Me.BarCheckItem8, Me.BarCheckItem9, Me.BarCheckItem10, Me.BarCheckItem11, Me.BarButtonItem2, Me.BarButtonItem3, Me.BarButtonItem4, Me.BarButtonItem5, Me.BarButtonItem6, Me.BarButtonItem7, Me.BarButtonItem8, Me.BarButtonItem9, Me.BarButtonItem10, Me.BarButtonItem11, Me.BarButtonItem12, Me.BarCheckItem12})
        Me.RibbonControl1.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl1.MaxItemId = 25
        Me.RibbonControl1.Name = "RibbonControl1"
        Me.RibbonControl1.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1, Me.RibbonPage2})
        Me.RibbonControl1.QuickToolbarItemLinks.Add(Me.BarButtonItem9)
        Me.RibbonControl1.QuickToolbarItemLinks.Add(Me.BarButtonItem10)
        Me.RibbonControl1.QuickToolbarItemLinks.Add(Me.BarButtonItem11)
        Me.RibbonControl1.Size = New System.Drawing.Size(1359, 150)
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "Select User"
        Me.BarButtonItem1.Id = 1
        Me.BarButtonItem1.ImageOptions.Image = CType(resources.GetObject("BarButtonItem1.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem1.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem1.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarCheckItem1
        '
        Me.BarCheckItem1.AllowAllUp = True
        Me.BarCheckItem1.BindableChecked = True
        Me.BarCheckItem1.Caption = "Clients"
        Me.BarCheckItem1.Checked = True
        Me.BarCheckItem1.GroupIndex = 3
        Me.BarCheckItem1.Id = 2
        Me.BarCheckItem1.ImageOptions.Image = Global.AlveRa.My.Resources.Resources.client30_transp
        Me.BarCheckItem1.Name = "BarCheckItem1"
        '
        'BarCheckItem2
        '
        Me.BarCheckItem2.AllowAllUp = True
        Me.BarCheckItem2.Caption = "Candidates"
        Me.BarCheckItem2.GroupIndex = 3
        Me.BarCheckItem2.Id = 3
        Me.BarCheckItem2.ImageOptions.Image = Global.AlveRa.My.Resources.Resources.Candidate30_transp1
        Me.BarCheckItem2.Name = "BarCheckItem2"
        '
        'BarCheckItem3
        '
        Me.BarCheckItem3.AllowAllUp = True
        Me.BarCheckItem3.BindableChecked = True
        Me.BarCheckItem3.Caption = "100 Days"
        Me.BarCheckItem3.CheckBoxVisibility = DevExpress.XtraBars.CheckBoxVisibility.BeforeText
        Me.BarCheckItem3.Checked = True
        Me.BarCheckItem3.CheckStyle = DevExpress.XtraBars.BarCheckStyles.Radio
        Me.BarCheckItem3.GroupIndex = 1
        Me.BarCheckItem3.Id = 4
        Me.BarCheckItem3.Name = "BarCheckItem3"
        '
        'BarCheckItem4
        '
        Me.BarCheckItem4.AllowAllUp = True
        Me.BarCheckItem4.Caption = "1000 Days"
        Me.BarCheckItem4.CheckBoxVisibility = DevExpress.XtraBars.CheckBoxVisibility.BeforeText
        Me.BarCheckItem4.CheckStyle = DevExpress.XtraBars.BarCheckStyles.Radio
        Me.BarCheckItem4.GroupIndex = 1
        Me.BarCheckItem4.Id = 5
        Me.BarCheckItem4.Name = "BarCheckItem4"
        '
        'BarCheckItem5
        '
        Me.BarCheckItem5.AllowAllUp = True
        Me.BarCheckItem5.Caption = "Previous"
        Me.BarCheckItem5.GroupIndex = 2
        Me.BarCheckItem5.Id = 6
        Me.BarCheckItem5.ImageOptions.Image = CType(resources.GetObject("BarCheckItem5.ImageOptions.Image"), System.Drawing.Image)
        Me.BarCheckItem5.ImageOptions.LargeImage = CType(resources.GetObject("BarCheckItem5.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarCheckItem5.Name = "BarCheckItem5"
        toolTipTitleItem1.Text = "Call Backs fom last 3 months"
        super1.Items.Add(toolTipTitleItem1)
        Me.BarCheckItem5.SuperTip = super1
        '
        'BarCheckItem6
        '
        Me.BarCheckItem6.AllowAllUp = True
        Me.BarCheckItem6.Caption = "Today"
        Me.BarCheckItem6.GroupIndex = 2
        Me.BarCheckItem6.Id = 7
        Me.BarCheckItem6.ImageOptions.Image = CType(resources.GetObject("BarCheckItem6.ImageOptions.Image"), System.Drawing.Image)
        Me.BarCheckItem6.ImageOptions.LargeImage = CType(resources.GetObject("BarCheckItem6.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarCheckItem6.Name = "BarCheckItem6"
        '
        'BarCheckItem7
        '
        Me.BarCheckItem7.AllowAllUp = True
        Me.BarCheckItem7.Caption = "This Week"
        Me.BarCheckItem7.GroupIndex = 2
        Me.BarCheckItem7.Id = 8
        Me.BarCheckItem7.ImageOptions.Image = CType(resources.GetObject("BarCheckItem7.ImageOptions.Image"), System.Drawing.Image)
        Me.BarCheckItem7.ImageOptions.LargeImage = CType(resources.GetObject("BarCheckItem7.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarCheckItem7.Name = "BarCheckItem7"
        '
        'BarCheckItem8
        '
        Me.BarCheckItem8.AllowAllUp = True
        Me.BarCheckItem8.Caption = "+30 Days"
        Me.BarCheckItem8.GroupIndex = 2
        Me.BarCheckItem8.Id = 9
        Me.BarCheckItem8.ImageOptions.Image = CType(resources.GetObject("BarCheckItem8.ImageOptions.Image"), System.Drawing.Image)
        Me.BarCheckItem8.ImageOptions.LargeImage = CType(resources.GetObject("BarCheckItem8.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarCheckItem8.Name = "BarCheckItem8"
        '
        'BarCheckItem9
        '
        Me.BarCheckItem9.AllowAllUp = True
        Me.BarCheckItem9.Caption = "List All"
        Me.BarCheckItem9.GroupIndex = 2
        Me.BarCheckItem9.Id = 10
        Me.BarCheckItem9.ImageOptions.Image = CType(resources.GetObject("BarCheckItem9.ImageOptions.Image"), System.Drawing.Image)
        Me.BarCheckItem9.ImageOptions.LargeImage = CType(resources.GetObject("BarCheckItem9.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarCheckItem9.Name = "BarCheckItem9"
        '
        'BarCheckItem10
        '
        Me.BarCheckItem10.AllowAllUp = True
        Me.BarCheckItem10.Caption = "Select"
        Me.BarCheckItem10.GroupIndex = 2
        Me.BarCheckItem10.Id = 11
        Me.BarCheckItem10.ImageOptions.Image = CType(resources.GetObject("BarCheckItem10.ImageOptions.Image"), System.Drawing.Image)
        Me.BarCheckItem10.ImageOptions.LargeImage = CType(resources.GetObject("BarCheckItem10.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarCheckItem10.Name = "BarCheckItem10"
        '
        'BarCheckItem11
        '
        Me.BarCheckItem11.AllowAllUp = True
        Me.BarCheckItem11.Caption = "Overdue Calls"
        Me.BarCheckItem11.GroupIndex = 2
        Me.BarCheckItem11.Id = 12
        Me.BarCheckItem11.ImageOptions.Image = CType(resources.GetObject("BarCheckItem11.ImageOptions.Image"), System.Drawing.Image)
        Me.BarCheckItem11.ImageOptions.LargeImage = CType(resources.GetObject("BarCheckItem11.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarCheckItem11.Name = "BarCheckItem11"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "Move to Today"
        Me.BarButtonItem2.Id = 13
        Me.BarButtonItem2.ImageOptions.Image = CType(resources.GetObject("BarButtonItem2.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem2.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem2.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem2.Name = "BarButtonItem2"
        toolTipTitleItem2.Text = "Move to Today"
        toolTipItem1.Text = "Move all previous Call Backs to today."
        super2.Items.Add(toolTipTitleItem2)
        super2.Items.Add(toolTipItem1)
        Me.BarButtonItem2.SuperTip = super2
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "Top"
        Me.BarButtonItem3.Id = 14
        Me.BarButtonItem3.ImageOptions.Image = CType(resources.GetObject("BarButtonItem3.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem3.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem3.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "Bottom"
        Me.BarButtonItem4.Id = 15
        Me.BarButtonItem4.ImageOptions.Image = CType(resources.GetObject("BarButtonItem4.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem4.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem4.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'BarButtonItem5
        '
        Me.BarButtonItem5.Caption = "Delete Call Backs"
        Me.BarButtonItem5.Id = 16
        Me.BarButtonItem5.ImageOptions.Image = CType(resources.GetObject("BarButtonItem5.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem5.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem5.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem5.Name = "BarButtonItem5"
        toolTipTitleItem3.Text = "Delete Selected Call Backs"
        super3.Items.Add(toolTipTitleItem3)
        Me.BarButtonItem5.SuperTip = super3
        '
        'BarButtonItem6
        '
        Me.BarButtonItem6.Caption = "Print"
        Me.BarButtonItem6.Id = 17
        Me.BarButtonItem6.ImageOptions.Image = CType(resources.GetObject("BarButtonItem6.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem6.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem6.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem6.Name = "BarButtonItem6"
        '
        'BarButtonItem7
        '
        Me.BarButtonItem7.Caption = "Text Selected"
        Me.BarButtonItem7.Id = 18
        Me.BarButtonItem7.ImageOptions.Image = CType(resources.GetObject("BarButtonItem7.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem7.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem7.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem7.Name = "BarButtonItem7"
        '
        'BarButtonItem8
        '
        Me.BarButtonItem8.Caption = "E-Mail Selected"
        Me.BarButtonItem8.Id = 19
        Me.BarButtonItem8.ImageOptions.Image = CType(resources.GetObject("BarButtonItem8.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem8.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem8.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem8.Name = "BarButtonItem8"
        '
        'BarButtonItem9
        '
        Me.BarButtonItem9.Id = 20
        Me.BarButtonItem9.ImageOptions.Image = CType(resources.GetObject("BarButtonItem9.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem9.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem9.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem9.Name = "BarButtonItem9"
        '
        'BarButtonItem10
        '
        Me.BarButtonItem10.Id = 21
        Me.BarButtonItem10.ImageOptions.Image = CType(resources.GetObject("BarButtonItem10.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem10.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem10.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem10.Name = "BarButtonItem10"
        '
        'BarButtonItem11
        '
        Me.BarButtonItem11.Id = 22
        Me.BarButtonItem11.ImageOptions.Image = CType(resources.GetObject("BarButtonItem11.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem11.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem11.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem11.Name = "BarButtonItem11"
        toolTipTitleItem4.Text = "List Companies"
        toolTipItem2.Text = "List companies where there are no Call Backs in the future."
        super4.Items.Add(toolTipTitleItem4)
        super4.Items.Add(toolTipItem2)
        Me.BarButtonItem11.SuperTip = super4
        '
        'BarButtonItem12
        '
        Me.BarButtonItem12.AllowAllUp = True
        Me.BarButtonItem12.Caption = "Prev 30 Days"
        Me.BarButtonItem12.GroupIndex = 2
        Me.BarButtonItem12.Id = 23
        Me.BarButtonItem12.ImageOptions.Image = CType(resources.GetObject("BarButtonItem12.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem12.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem12.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem12.Name = "BarButtonItem12"
        '
        'BarCheckItem12
        '
        Me.BarCheckItem12.AllowAllUp = True
        Me.BarCheckItem12.Caption = "Prev 30 Days"
        Me.BarCheckItem12.GroupIndex = 2
        Me.BarCheckItem12.Id = 24
        Me.BarCheckItem12.ImageOptions.Image = CType(resources.GetObject("BarCheckItem12.ImageOptions.Image"), System.Drawing.Image)
        Me.BarCheckItem12.ImageOptions.LargeImage = CType(resources.GetObject("BarCheckItem12.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarCheckItem12.Name = "BarCheckItem12"
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.RibbonPageGroup2, Me.RibbonPageGroup3, Me.RibbonPageGroup4, Me.RibbonPageGroup5})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Call Backs"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItem1)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "User"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.BarCheckItem1)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.BarCheckItem2)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Select Contacts"
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BarCheckItem3, False, "", "", True)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BarCheckItem4, False, "", "", True)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "History"
        '
        'RibbonPageGroup4
        '
        Me.RibbonPageGroup4.ItemLinks.Add(Me.BarCheckItem5)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.BarCheckItem12)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.BarCheckItem6)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.BarCheckItem7)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.BarCheckItem8)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.BarCheckItem9)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.BarCheckItem10)
        Me.RibbonPageGroup4.Name = "RibbonPageGroup4"
        Me.RibbonPageGroup4.Text = "Call Backs Selection"
        '
        'RibbonPageGroup5
        '
        Me.RibbonPageGroup5.ItemLinks.Add(Me.BarCheckItem11)
        Me.RibbonPageGroup5.Name = "RibbonPageGroup5"
        Me.RibbonPageGroup5.Text = "Overdue"
        '
        'RibbonPage2
        '
        Me.RibbonPage2.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup9, Me.RibbonPageGroup8, Me.RibbonPageGroup7, Me.RibbonPageGroup6})
        Me.RibbonPage2.Name = "RibbonPage2"
        Me.RibbonPage2.Text = "More"
        '
        'RibbonPageGroup9
        '
        Me.RibbonPageGroup9.ItemLinks.Add(Me.BarButtonItem7)
        Me.RibbonPageGroup9.ItemLinks.Add(Me.BarButtonItem8)
        Me.RibbonPageGroup9.Name = "RibbonPageGroup9"
        Me.RibbonPageGroup9.Text = "Send Message"
        '
        'RibbonPageGroup8
        '
        Me.RibbonPageGroup8.ItemLinks.Add(Me.BarButtonItem6)
        Me.RibbonPageGroup8.Name = "RibbonPageGroup8"
        Me.RibbonPageGroup8.Text = "Print"
        '
        'RibbonPageGroup7
        '
        Me.RibbonPageGroup7.ItemLinks.Add(Me.BarButtonItem5)
        Me.RibbonPageGroup7.Name = "RibbonPageGroup7"
        Me.RibbonPageGroup7.Text = "Delete"
        '
        'RibbonPageGroup6
        '
        Me.RibbonPageGroup6.ItemLinks.Add(Me.BarButtonItem2)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.BarButtonItem3)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.BarButtonItem4)
        Me.RibbonPageGroup6.Name = "RibbonPageGroup6"
        Me.RibbonPageGroup6.Text = "Move Call Backs"
        '
        'TabbedGroups1
        '
        Me.TabbedGroups1.AllowDrop = True
        Me.TabbedGroups1.AtLeastOneLeaf = True
        Me.TabbedGroups1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabbedGroups1.Location = New System.Drawing.Point(0, 150)
        Me.TabbedGroups1.Name = "TabbedGroups1"
        Me.TabbedGroups1.ProminentLeaf = Nothing
        Me.TabbedGroups1.ResizeBarColor = System.Drawing.SystemColors.Control
        Me.TabbedGroups1.Size = New System.Drawing.Size(1359, 473)
        Me.TabbedGroups1.Style = Crownwood.DotNetMagic.Common.VisualStyle.Office2003
        Me.TabbedGroups1.TabIndex = 4
        '
        'CallBacks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1359, 623)
        Me.Controls.Add(Me.TabbedGroups1)
        Me.Controls.Add(Me.RibbonControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "CallBacks"
        Me.Text = "Call Backs"
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabbedGroups1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RibbonControl1 As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarCheckItem1 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem2 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem4 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem5 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem6 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem7 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem8 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem9 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem10 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem11 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup4 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup5 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem7 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem8 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem9 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem10 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem11 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup6 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup7 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup8 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup9 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents TabbedGroups1 As Crownwood.DotNetMagic.Controls.TabbedGroups
    Friend WithEvents BarCheckItem3 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarButtonItem12 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage2 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents BarCheckItem12 As DevExpress.XtraBars.BarCheckItem
End Class
