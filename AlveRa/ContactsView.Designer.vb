<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ContactsView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ContactsView))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.EmailContactToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetCallBackToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SendTextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowRSReferenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CandidateQuickSearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AvailableTodayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnavailableTodayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenInNewFormToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenInContractorFormToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenInOriginalFormToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.TitleBar1 = New Crownwood.DotNetMagic.Controls.TitleBar()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripDropDownButton2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.HotListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ByLastNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ByFirstNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ByEMailAddressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmailAddressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Email2AddressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Email3AddressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ByCompanyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ByPostToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ByContactIdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ByCandidateNoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TodayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Last7DaysToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Last10DaysToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdatedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TodayToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Last7DaysToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Last10DaysToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SharpSpringCVAddedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripSeparator7, Me.EmailContactToolStripMenuItem, Me.SetCallBackToolStripMenuItem, Me.SendTextToolStripMenuItem, Me.ToolStripSeparator6, Me.ShowRSReferenceToolStripMenuItem, Me.CandidateQuickSearchToolStripMenuItem, Me.ToolStripSeparator9, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ToolStripSeparator10, Me.ToolStripMenuItem10, Me.ToolStripSeparator11, Me.ToolStripMenuItem6, Me.OpenInNewFormToolStripMenuItem, Me.OpenInContractorFormToolStripMenuItem, Me.OpenInOriginalFormToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(267, 484)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Image = My.Resources.Resources.company2
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(266, 30)
        Me.ToolStripMenuItem3.Text = "Find Companies"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Image = My.Resources.Resources.vacancy16
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(266, 30)
        Me.ToolStripMenuItem4.Text = "Find Vacancies"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Image = My.Resources.Resources.cv
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(266, 30)
        Me.ToolStripMenuItem5.Text = "Find CVs"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(263, 6)
        '
        'EmailContactToolStripMenuItem
        '
        Me.EmailContactToolStripMenuItem.Image = My.Resources.Resources.email
        Me.EmailContactToolStripMenuItem.Name = "EmailContactToolStripMenuItem"
        Me.EmailContactToolStripMenuItem.Size = New System.Drawing.Size(266, 30)
        Me.EmailContactToolStripMenuItem.Text = "Email Contact"
        '
        'SetCallBackToolStripMenuItem
        '
        Me.SetCallBackToolStripMenuItem.Image = My.Resources.Resources.callbacks12
        Me.SetCallBackToolStripMenuItem.Name = "SetCallBackToolStripMenuItem"
        Me.SetCallBackToolStripMenuItem.Size = New System.Drawing.Size(266, 30)
        Me.SetCallBackToolStripMenuItem.Text = "Set Call Back"
        '
        'SendTextToolStripMenuItem
        '
        Me.SendTextToolStripMenuItem.Image = My.Resources.Resources.SMS16
        Me.SendTextToolStripMenuItem.Name = "SendTextToolStripMenuItem"
        Me.SendTextToolStripMenuItem.Size = New System.Drawing.Size(266, 30)
        Me.SendTextToolStripMenuItem.Text = "Send Text"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(263, 6)
        '
        'ShowRSReferenceToolStripMenuItem
        '
        Me.ShowRSReferenceToolStripMenuItem.Image = My.Resources.Resources.refnumber
        Me.ShowRSReferenceToolStripMenuItem.Name = "ShowRSReferenceToolStripMenuItem"
        Me.ShowRSReferenceToolStripMenuItem.Size = New System.Drawing.Size(266, 30)
        Me.ShowRSReferenceToolStripMenuItem.Text = "Show RS Reference"
        '
        'CandidateQuickSearchToolStripMenuItem
        '
        Me.CandidateQuickSearchToolStripMenuItem.Image = My.Resources.Resources.Candidate16
        Me.CandidateQuickSearchToolStripMenuItem.Name = "CandidateQuickSearchToolStripMenuItem"
        Me.CandidateQuickSearchToolStripMenuItem.Size = New System.Drawing.Size(266, 30)
        Me.CandidateQuickSearchToolStripMenuItem.Text = "Candidate Quick Search"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(263, 6)
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Image = My.Resources.Resources.Company16
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(266, 30)
        Me.ToolStripMenuItem7.Text = "Include Company in Candidates List"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Image = My.Resources.Resources.Company16
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(266, 30)
        Me.ToolStripMenuItem8.Text = "Exclude Company in Candidates List"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(263, 6)
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AvailableTodayToolStripMenuItem, Me.UnavailableTodayToolStripMenuItem})
        Me.ToolStripMenuItem10.Image = My.Resources.Resources.TaskHS
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(266, 30)
        Me.ToolStripMenuItem10.Text = "Set Availability"
        '
        'AvailableTodayToolStripMenuItem
        '
        Me.AvailableTodayToolStripMenuItem.Image = My.Resources.Resources.TaskHS
        Me.AvailableTodayToolStripMenuItem.Name = "AvailableTodayToolStripMenuItem"
        Me.AvailableTodayToolStripMenuItem.Size = New System.Drawing.Size(175, 30)
        Me.AvailableTodayToolStripMenuItem.Text = "Available Today"
        '
        'UnavailableTodayToolStripMenuItem
        '
        Me.UnavailableTodayToolStripMenuItem.Image = My.Resources.Resources.delete_161
        Me.UnavailableTodayToolStripMenuItem.Name = "UnavailableTodayToolStripMenuItem"
        Me.UnavailableTodayToolStripMenuItem.Size = New System.Drawing.Size(175, 30)
        Me.UnavailableTodayToolStripMenuItem.Text = "Unavailable Today"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(263, 6)
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem13, Me.ToolStripMenuItem14})
        Me.ToolStripMenuItem6.Image = My.Resources.Resources.SychronizeListHS1
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(266, 30)
        Me.ToolStripMenuItem6.Text = "Column Order"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(205, 22)
        Me.ToolStripMenuItem13.Text = "Name, Position, Company"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(205, 22)
        Me.ToolStripMenuItem14.Text = "Name, Company, Position"
        '
        'OpenInNewFormToolStripMenuItem
        '
        Me.OpenInNewFormToolStripMenuItem.Name = "OpenInNewFormToolStripMenuItem"
        Me.OpenInNewFormToolStripMenuItem.Size = New System.Drawing.Size(266, 30)
        Me.OpenInNewFormToolStripMenuItem.Text = "Open in new form"
        '
        'OpenInContractorFormToolStripMenuItem
        '
        Me.OpenInContractorFormToolStripMenuItem.Name = "OpenInContractorFormToolStripMenuItem"
        Me.OpenInContractorFormToolStripMenuItem.Size = New System.Drawing.Size(266, 30)
        Me.OpenInContractorFormToolStripMenuItem.Text = "Open in Contractor Form"
        '
        'OpenInOriginalFormToolStripMenuItem
        '
        Me.OpenInOriginalFormToolStripMenuItem.Name = "OpenInOriginalFormToolStripMenuItem"
        Me.OpenInOriginalFormToolStripMenuItem.Size = New System.Drawing.Size(266, 30)
        Me.OpenInOriginalFormToolStripMenuItem.Text = "Open in Original Form"
        '
        'TitleBar1
        '
        Me.TitleBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TitleBar1.GradientColoring = Crownwood.DotNetMagic.Controls.GradientColoring.BackNarrowBottomRight
        Me.TitleBar1.Location = New System.Drawing.Point(0, 0)
        Me.TitleBar1.MouseOverColor = System.Drawing.Color.Empty
        Me.TitleBar1.Name = "TitleBar1"
        Me.TitleBar1.Size = New System.Drawing.Size(216, 23)
        Me.TitleBar1.Style = Crownwood.DotNetMagic.Common.VisualStyle.IDE2005_Lunar
        Me.TitleBar1.TabIndex = 21
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip2.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripDropDownButton2, Me.ToolStripTextBox1})
        Me.ToolStrip2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 23)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.ToolStrip2.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip2.Size = New System.Drawing.Size(216, 23)
        Me.ToolStrip2.TabIndex = 22
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(0, 0)
        '
        'ToolStripDropDownButton2
        '
        Me.ToolStripDropDownButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator8, Me.HotListToolStripMenuItem, Me.ToolStripMenuItem12, Me.ToolStripSeparator2, Me.ByLastNameToolStripMenuItem, Me.ToolStripMenuItem11, Me.ByFirstNameToolStripMenuItem, Me.ByEMailAddressToolStripMenuItem, Me.ByCompanyToolStripMenuItem, Me.ToolStripMenuItem16, Me.ToolStripMenuItem15, Me.ToolStripSeparator3, Me.ByPostToolStripMenuItem, Me.ToolStripMenuItem9, Me.ToolStripSeparator5, Me.ByContactIdToolStripMenuItem, Me.ByCandidateNoToolStripMenuItem, Me.ToolStripSeparator4, Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripSeparator1, Me.NewToolStripMenuItem, Me.UpdatedToolStripMenuItem})
        Me.ToolStripDropDownButton2.ForeColor = System.Drawing.Color.Red
        Me.ToolStripDropDownButton2.Image = My.Resources.Resources.PropertiesHS
        Me.ToolStripDropDownButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton2.Name = "ToolStripDropDownButton2"
        Me.ToolStripDropDownButton2.Size = New System.Drawing.Size(76, 19)
        Me.ToolStripDropDownButton2.Text = "Last Name"
        Me.ToolStripDropDownButton2.ToolTipText = "Click for more search options"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(207, 6)
        '
        'HotListToolStripMenuItem
        '
        Me.HotListToolStripMenuItem.Image = My.Resources.Resources.LegendHS
        Me.HotListToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.HotListToolStripMenuItem.Name = "HotListToolStripMenuItem"
        Me.HotListToolStripMenuItem.Size = New System.Drawing.Size(210, 30)
        Me.HotListToolStripMenuItem.Text = "My HotList"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Image = My.Resources.Resources.LegendHS
        Me.ToolStripMenuItem12.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(210, 30)
        Me.ToolStripMenuItem12.Text = "All HotLists"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(207, 6)
        '
        'ByLastNameToolStripMenuItem
        '
        Me.ByLastNameToolStripMenuItem.Image = My.Resources.Resources.SortHS
        Me.ByLastNameToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ByLastNameToolStripMenuItem.Name = "ByLastNameToolStripMenuItem"
        Me.ByLastNameToolStripMenuItem.Size = New System.Drawing.Size(210, 30)
        Me.ByLastNameToolStripMenuItem.Text = "By Last Name"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Image = My.Resources.Resources.SortHS
        Me.ToolStripMenuItem11.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(210, 30)
        Me.ToolStripMenuItem11.Text = "By Full Name"
        '
        'ByFirstNameToolStripMenuItem
        '
        Me.ByFirstNameToolStripMenuItem.Image = My.Resources.Resources.SortHS
        Me.ByFirstNameToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ByFirstNameToolStripMenuItem.Name = "ByFirstNameToolStripMenuItem"
        Me.ByFirstNameToolStripMenuItem.Size = New System.Drawing.Size(210, 30)
        Me.ByFirstNameToolStripMenuItem.Text = "By First Name"
        '
        'ByEMailAddressToolStripMenuItem
        '
        Me.ByEMailAddressToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EmailAddressToolStripMenuItem, Me.Email2AddressToolStripMenuItem, Me.Email3AddressToolStripMenuItem})
        Me.ByEMailAddressToolStripMenuItem.Image = My.Resources.Resources.mail_244
        Me.ByEMailAddressToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ByEMailAddressToolStripMenuItem.Name = "ByEMailAddressToolStripMenuItem"
        Me.ByEMailAddressToolStripMenuItem.Size = New System.Drawing.Size(210, 30)
        Me.ByEMailAddressToolStripMenuItem.Text = "By EMail Address"
        '
        'EmailAddressToolStripMenuItem
        '
        Me.EmailAddressToolStripMenuItem.Name = "EmailAddressToolStripMenuItem"
        Me.EmailAddressToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.EmailAddressToolStripMenuItem.Text = "Email Address"
        '
        'Email2AddressToolStripMenuItem
        '
        Me.Email2AddressToolStripMenuItem.Name = "Email2AddressToolStripMenuItem"
        Me.Email2AddressToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.Email2AddressToolStripMenuItem.Text = "Email2 Address"
        '
        'Email3AddressToolStripMenuItem
        '
        Me.Email3AddressToolStripMenuItem.Name = "Email3AddressToolStripMenuItem"
        Me.Email3AddressToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.Email3AddressToolStripMenuItem.Text = "Email3 Address"
        '
        'ByCompanyToolStripMenuItem
        '
        Me.ByCompanyToolStripMenuItem.Image = My.Resources.Resources.company2
        Me.ByCompanyToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ByCompanyToolStripMenuItem.Name = "ByCompanyToolStripMenuItem"
        Me.ByCompanyToolStripMenuItem.Size = New System.Drawing.Size(210, 30)
        Me.ByCompanyToolStripMenuItem.Text = "By Company"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(210, 30)
        Me.ToolStripMenuItem16.Text = "Last Name by Contains"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(210, 30)
        Me.ToolStripMenuItem15.Text = "Name by Contains"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(207, 6)
        '
        'ByPostToolStripMenuItem
        '
        Me.ByPostToolStripMenuItem.Image = My.Resources.Resources.EnvelopeHS
        Me.ByPostToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ByPostToolStripMenuItem.Name = "ByPostToolStripMenuItem"
        Me.ByPostToolStripMenuItem.Size = New System.Drawing.Size(210, 30)
        Me.ByPostToolStripMenuItem.Text = "By Postcode"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Image = My.Resources.Resources.callbacks12
        Me.ToolStripMenuItem9.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(210, 30)
        Me.ToolStripMenuItem9.Text = "By Mobile Tel (Contains)"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(207, 6)
        '
        'ByContactIdToolStripMenuItem
        '
        Me.ByContactIdToolStripMenuItem.Image = CType(resources.GetObject("ByContactIdToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ByContactIdToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ByContactIdToolStripMenuItem.Name = "ByContactIdToolStripMenuItem"
        Me.ByContactIdToolStripMenuItem.Size = New System.Drawing.Size(210, 30)
        Me.ByContactIdToolStripMenuItem.Text = "By Contact Id"
        '
        'ByCandidateNoToolStripMenuItem
        '
        Me.ByCandidateNoToolStripMenuItem.Image = My.Resources.Resources.Candidate16
        Me.ByCandidateNoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ByCandidateNoToolStripMenuItem.Name = "ByCandidateNoToolStripMenuItem"
        Me.ByCandidateNoToolStripMenuItem.Size = New System.Drawing.Size(210, 30)
        Me.ByCandidateNoToolStripMenuItem.Text = "By Candidate No."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(207, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = My.Resources.Resources.SortHS
        Me.ToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(210, 30)
        Me.ToolStripMenuItem1.Text = "Sort by First Name"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Image = My.Resources.Resources.SortHS
        Me.ToolStripMenuItem2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(210, 30)
        Me.ToolStripMenuItem2.Text = "Sort by Last Name"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(207, 6)
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TodayToolStripMenuItem, Me.Last7DaysToolStripMenuItem, Me.Last10DaysToolStripMenuItem})
        Me.NewToolStripMenuItem.Image = My.Resources.Resources.newitem
        Me.NewToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(210, 30)
        Me.NewToolStripMenuItem.Text = "New"
        '
        'TodayToolStripMenuItem
        '
        Me.TodayToolStripMenuItem.Image = My.Resources.Resources.Calendar_scheduleHS
        Me.TodayToolStripMenuItem.Name = "TodayToolStripMenuItem"
        Me.TodayToolStripMenuItem.Size = New System.Drawing.Size(146, 30)
        Me.TodayToolStripMenuItem.Text = "Today"
        '
        'Last7DaysToolStripMenuItem
        '
        Me.Last7DaysToolStripMenuItem.Image = My.Resources.Resources.calendar_week_16x16
        Me.Last7DaysToolStripMenuItem.Name = "Last7DaysToolStripMenuItem"
        Me.Last7DaysToolStripMenuItem.Size = New System.Drawing.Size(146, 30)
        Me.Last7DaysToolStripMenuItem.Text = "Last 7 Days"
        '
        'Last10DaysToolStripMenuItem
        '
        Me.Last10DaysToolStripMenuItem.Name = "Last10DaysToolStripMenuItem"
        Me.Last10DaysToolStripMenuItem.Size = New System.Drawing.Size(146, 30)
        Me.Last10DaysToolStripMenuItem.Text = "Last 10 Days"
        '
        'UpdatedToolStripMenuItem
        '
        Me.UpdatedToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TodayToolStripMenuItem1, Me.Last7DaysToolStripMenuItem1, Me.Last10DaysToolStripMenuItem1, Me.SharpSpringCVAddedToolStripMenuItem})
        Me.UpdatedToolStripMenuItem.Image = My.Resources.Resources.table_edit_16x16
        Me.UpdatedToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.UpdatedToolStripMenuItem.Name = "UpdatedToolStripMenuItem"
        Me.UpdatedToolStripMenuItem.Size = New System.Drawing.Size(210, 30)
        Me.UpdatedToolStripMenuItem.Text = "Updated"
        '
        'TodayToolStripMenuItem1
        '
        Me.TodayToolStripMenuItem1.Image = My.Resources.Resources.Calendar_scheduleHS
        Me.TodayToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TodayToolStripMenuItem1.Name = "TodayToolStripMenuItem1"
        Me.TodayToolStripMenuItem1.Size = New System.Drawing.Size(192, 22)
        Me.TodayToolStripMenuItem1.Text = "Today"
        '
        'Last7DaysToolStripMenuItem1
        '
        Me.Last7DaysToolStripMenuItem1.Image = My.Resources.Resources.calendar_week_16x16
        Me.Last7DaysToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Last7DaysToolStripMenuItem1.Name = "Last7DaysToolStripMenuItem1"
        Me.Last7DaysToolStripMenuItem1.Size = New System.Drawing.Size(192, 22)
        Me.Last7DaysToolStripMenuItem1.Text = "Last 7 Days"
        '
        'Last10DaysToolStripMenuItem1
        '
        Me.Last10DaysToolStripMenuItem1.Name = "Last10DaysToolStripMenuItem1"
        Me.Last10DaysToolStripMenuItem1.Size = New System.Drawing.Size(192, 22)
        Me.Last10DaysToolStripMenuItem1.Text = "Last 10 Days"
        '
        'SharpSpringCVAddedToolStripMenuItem
        '
        Me.SharpSpringCVAddedToolStripMenuItem.Name = "SharpSpringCVAddedToolStripMenuItem"
        Me.SharpSpringCVAddedToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.SharpSpringCVAddedToolStripMenuItem.Text = "SharpSpring CV added"
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(130, 23)
        Me.ToolStripTextBox1.TextBox.MinimumSize = New System.Drawing.Size(130, 0) ' Mono sizes an empty tool-strip text box to its text
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.GridColor = System.Drawing.SystemColors.MenuBar
        Me.DataGridView1.Location = New System.Drawing.Point(0, 46)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 62
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(216, 259)
        Me.DataGridView1.TabIndex = 23
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CheckBox1.Location = New System.Drawing.Point(89, 4)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(101, 17)
        Me.CheckBox1.TabIndex = 24
        Me.CheckBox1.Text = "Contractor Form"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        '
        'ContactsView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(10, 10)
        Me.ClientSize = New System.Drawing.Size(216, 305)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.TitleBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "ContactsView"
        Me.Text = "ContactsView"
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EmailContactToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetCallBackToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendTextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowRSReferenceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CandidateQuickSearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AvailableTodayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnavailableTodayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenInNewFormToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TitleBar1 As Crownwood.DotNetMagic.Controls.TitleBar
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripDropDownButton2 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HotListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ByLastNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ByFirstNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ByEMailAddressToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmailAddressToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Email2AddressToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Email3AddressToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ByCompanyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ByPostToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ByContactIdToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ByCandidateNoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TodayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Last7DaysToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Last10DaysToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdatedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TodayToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Last7DaysToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Last10DaysToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SharpSpringCVAddedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents OpenInContractorFormToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents OpenInOriginalFormToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
