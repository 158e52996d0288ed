' Designer part of Form1: the main window's menus, tool bar, status bar, side menu and tab area.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripMenuItem8 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As ToolStripMenuItem
    Friend WithEvents BackupDatabaseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SQLCommandToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GetSaveTemplatesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As ToolStripMenuItem
    Friend WithEvents ShowDocumentsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SilverToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents TutorialVideosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents WhatsNewInThisVersionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SupportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ShowUserCultureToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton2 As ToolStripDropDownButton
    Friend WithEvents ToolStripButton12 As ToolStripButton
    Friend WithEvents ToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As ToolStripMenuItem
    Friend WithEvents ImportLotusAttachmentsToolStripMenuItem As ToolStripMenuItem

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New MenuStrip With {.Name = "MenuStrip1", .Dock = DockStyle.Top}
        Me.FileToolStripMenuItem = New ToolStripMenuItem("&File")
        Me.EditToolStripMenuItem = New ToolStripMenuItem("&Edit")
        Me.AdminToolStripMenuItem = New ToolStripMenuItem("&Admin")
        Me.ViewToolStripMenuItem = New ToolStripMenuItem("&View")
        Me.ToolsToolStripMenuItem = New ToolStripMenuItem("&Tools")
        Me.HelpToolStripMenuItem = New ToolStripMenuItem("&Help")
        Me.NewToolStripMenuItem = New ToolStripMenuItem("New")
        Me.LogInAsToolStripMenuItem = New ToolStripMenuItem("Log In As")
        Me.DataServiceStatusToolStripMenuItem = New ToolStripMenuItem("Data Service Status")
        Me.ExitToolStripMenuItem = New ToolStripMenuItem("Exit")
        Me.ClientVacancyToolStripMenuItem = New ToolStripMenuItem("Client / Vacancy")
        Me.CandidateToolStripMenuItem = New ToolStripMenuItem("Candidate")
        Me.CompanyToolStripMenuItem = New ToolStripMenuItem("Company")
        Me.ToolStripMenuItem8 = New ToolStripMenuItem("Status")
        Me.ToolStripMenuItem9 = New ToolStripMenuItem("Stop Data Service")
        Me.ChangePAswwordToolStripMenuItem = New ToolStripMenuItem("Change Password")
        Me.MenuTablesToolStripMenuItem = New ToolStripMenuItem("Menu Tables")
        Me.EnterAuthorisationCodeToolStripMenuItem = New ToolStripMenuItem("Enter Authorisation Code")
        Me.ImportDataToolStripMenuItem = New ToolStripMenuItem("Import Data")
        Me.AddRemoveUsersToolStripMenuItem = New ToolStripMenuItem("Add / Remove Users")
        Me.TansferUsersToolStripMenuItem = New ToolStripMenuItem("Transfer Users")
        Me.TextMessagingSetupToolStripMenuItem = New ToolStripMenuItem("Text Messaging Setup")
        Me.StandardSMSTextsToolStripMenuItem = New ToolStripMenuItem("Standard SMS Texts")
        Me.MoveAssignedCVsToolStripMenuItem = New ToolStripMenuItem("Move Assigned CVs")
        Me.DirectDatabaseQueryToolStripMenuItem = New ToolStripMenuItem("Direct Database Query")
        Me.ClearMyHotListsToolStripMenuItem = New ToolStripMenuItem("Clear My Hot Lists")
        Me.ExtractEMailAddressesToolStripMenuItem = New ToolStripMenuItem("Extract E-Mail Addresses")
        Me.RecoverDeletedItemToolStripMenuItem = New ToolStripMenuItem("Recover Deleted Item")
        Me.TwitterToolStripMenuItem = New ToolStripMenuItem("Twitter")
        Me.ToolStripSeparator18 = New ToolStripSeparator()
        Me.EnterTelExtensionDetailsToolStripMenuItem = New ToolStripMenuItem("Enter Tel Extension Details")
        Me.EmailAddressValidationToolStripMenuItem = New ToolStripMenuItem("Email Address Validation")
        Me.BackupDatabaseToolStripMenuItem = New ToolStripMenuItem("Backup Database")
        Me.SQLCommandToolStripMenuItem = New ToolStripMenuItem("SQL Command")
        Me.GetSaveTemplatesToolStripMenuItem = New ToolStripMenuItem("Get / Save Templates")
        Me.ToolStripMenuItem7 = New ToolStripMenuItem("Re-Skill Candidates")
        Me.ImportRSFileToolStripMenuItem = New ToolStripMenuItem("Import RS File")
        Me.ImportExcelXMToolStripMenuItem = New ToolStripMenuItem("Import Excel")
        Me.MyCompaniesHotlistToolStripMenuItem = New ToolStripMenuItem("My Companies Hot List")
        Me.MyClientsHotListToolStripMenuItem = New ToolStripMenuItem("My Clients Hot List")
        Me.MyCandidatesHotListToolStripMenuItem = New ToolStripMenuItem("My Candidates Hot List")
        Me.OnToolStripMenuItem = New ToolStripMenuItem("On")
        Me.OffToolStripMenuItem = New ToolStripMenuItem("Off")
        Me.VisualStylesToolStripMenuItem = New ToolStripMenuItem("Visual Styles")
        Me.ShowDocumentsToolStripMenuItem = New ToolStripMenuItem("Show Documents")
        Me.ToolStripSeparator19 = New ToolStripSeparator()
        Me.MenuToLeftEdgeToolStripMenuItem = New ToolStripMenuItem("Menu To Left Edge")
        Me.MenuToRightEdgeToolStripMenuItem = New ToolStripMenuItem("Menu To Right Edge")
        Me.Office2003ToolStripMenuItem = New ToolStripMenuItem("Office 2003")
        Me.IDE2005ToolStripMenuItem = New ToolStripMenuItem("IDE 2005")
        Me.SilverToolStripMenuItem = New ToolStripMenuItem("Silver")
        Me.ImportFromOutlookToolStripMenuItem = New ToolStripMenuItem("Import From Outlook")
        Me.VacanciesToWebsiteToolStripMenuItem = New ToolStripMenuItem("Vacancies To Website")
        Me.StartSMSServiceToolStripMenuItem = New ToolStripMenuItem("Start SMS Service")
        Me.ShowEmailerFormToolStripMenuItem = New ToolStripMenuItem("E-Mailer")
        Me.EmailerLiteNewToolStripMenuItem = New ToolStripMenuItem("E-Mailer Lite")
        Me.EmailerExtraLitenewToolStripMenuItem = New ToolStripMenuItem("E-Mailer Extra Lite")
        Me.ToolStripMenuItem12 = New ToolStripMenuItem("LinkedIn Profiles")
        Me.ToolStripMenuItem13 = New ToolStripMenuItem("Sales QL")
        Me.ImportLotusAttachmentsToolStripMenuItem = New ToolStripMenuItem("Leads Tracker")
        Me.OptionsToolStripMenuItem = New ToolStripMenuItem("Options")
        Me.ToolStripMenuItem2 = New ToolStripMenuItem("Configure Connection")
        Me.HelpToolStripMenuItem1 = New ToolStripMenuItem("Help")
        Me.TutorialVideosToolStripMenuItem = New ToolStripMenuItem("Tutorial Videos")
        Me.WhatsNewInThisVersionToolStripMenuItem = New ToolStripMenuItem("What's New In This Version")
        Me.SupportToolStripMenuItem = New ToolStripMenuItem("Support")
        Me.ShowUserCultureToolStripMenuItem = New ToolStripMenuItem("Show User Culture")
        Me.AboutToolStripMenuItem = New ToolStripMenuItem("About")
        Me.ToolStrip1 = New ToolStrip With {.Name = "ToolStrip1", .Dock = DockStyle.Top}
        Me.ToolStripButton1 = New ToolStripButton("Today")
        Me.ToolStripDropDownButton1 = New ToolStripDropDownButton("Recent")
        Me.ToolStripButton4 = New ToolStripButton("New Client")
        Me.ToolStripButton5 = New ToolStripButton("New Candidate")
        Me.ToolStripButton6 = New ToolStripButton("New Company")
        Me.ToolStripButton7 = New ToolStripButton("Diary")
        Me.ToolStripButton8 = New ToolStripButton("Search")
        Me.ToolStripButton9 = New ToolStripButton("Quick Entry")
        Me.ToolStripButton11 = New ToolStripButton("SMS")
        Me.ToolStripDropDownButton2 = New ToolStripDropDownButton("Find")
        Me.ToolStripTextBox1 = New ToolStripTextBox With {.Visible = False}
        Me.ToolStripTextBox1.TextBox.MinimumSize = New Size(100, 0) ' Mono sizes an empty tool-strip text box to its text
        Me.ToolStripDropDownButton3 = New ToolStripDropDownButton("Reminders")
        Me.ToolStripButton12 = New ToolStripButton("Help")
        Me.ToolStripMenuItem3 = New ToolStripMenuItem("Contact ID")
        Me.ToolStripMenuItem4 = New ToolStripMenuItem("Job Number")
        Me.ToolStripMenuItem5 = New ToolStripMenuItem("Candidate No")
        Me.ToolStripMenuItem6 = New ToolStripMenuItem("Vacancy No")
        Me.ToolStripMenuItem10 = New ToolStripMenuItem("Tel No")
        Me.StatusStrip1 = New StatusStrip With {.Name = "StatusStrip1", .Dock = DockStyle.Bottom}
        Me.ToolStripStatusLabel1 = New ToolStripStatusLabel("Ready") With {.Spring = True, .TextAlign = ContentAlignment.MiddleLeft}
        Me.ToolStripProgressBar1 = New ToolStripProgressBar With {.Visible = False}
        Me.ToolStripStatusLabel2 = New ToolStripStatusLabel("Data Service")
        Me.ToolStripStatusLabel7 = New ToolStripStatusLabel()
        Me.ContextMenu7 = New ContextMenu()
        Me.MenuItem1 = New MenuItem("Contact ID")
        Me.MenuItem2 = New MenuItem("Job Number")
        Me.ContextMenu1 = New ContextMenu()
        Me.ContextMenu2 = New ContextMenu()
        Me.MenuItem37 = New MenuItem()
        Me.MenuItem38 = New MenuItem()
        Me.MenuItem39 = New MenuItem()
        Me.MenuItem41 = New MenuItem()
        Me.MenuItem29 = New MenuItem()
        Me.MenuItem30 = New MenuItem()
        Me.MenuItem54 = New MenuItem()
        Me.MenuItem69 = New MenuItem()
        Me.MenuItem75 = New MenuItem()
        Me.ContextMenu3 = New ContextMenu()
        Me.MenuItem47 = New MenuItem()
        Me.MenuItem48 = New MenuItem()
        Me.MenuItem60 = New MenuItem()
        Me.MenuItem61 = New MenuItem()
        Me.MenuItem62 = New MenuItem()
        Me.ContextMenu4 = New ContextMenu()
        Me.MenuItem78 = New MenuItem()
        Me.ContextMenu5 = New ContextMenu()
        Me.MenuItem90 = New MenuItem()
        Me.MenuItem91 = New MenuItem()
        Me.MenuItem92 = New MenuItem()
        Me.MenuItem93 = New MenuItem()
        Me.MenuItem94 = New MenuItem()
        Me.MenuItem95 = New MenuItem()
        Me.MenuItem96 = New MenuItem()
        Me.MenuItem88 = New MenuItem()
        Me.MenuItem89 = New MenuItem()
        Me.Timer1 = New Timer(Me.components)
        Me.OpenFileDialog1 = New OpenFileDialog()
        Me.ToolTip1 = New ToolTip(Me.components)
        Me.ToolTip2 = New ToolTip(Me.components)
        Me.ToolTip3 = New ToolTip(Me.components)
        Me.AccordionControlElement1 = New DevExpress.XtraBars.Navigation.AccordionControlElement With {.Text = "Main Menu", .Style = DevExpress.XtraBars.Navigation.ElementStyle.Item}
        Me.AccordionControlElement2 = New DevExpress.XtraBars.Navigation.AccordionControlElement With {.Text = "Clients", .Style = DevExpress.XtraBars.Navigation.ElementStyle.Item}
        Me.AccordionControlElement3 = New DevExpress.XtraBars.Navigation.AccordionControlElement With {.Text = "Candidates", .Style = DevExpress.XtraBars.Navigation.ElementStyle.Item}
        Me.AccordionControlElement4 = New DevExpress.XtraBars.Navigation.AccordionControlElement With {.Text = "Companies", .Style = DevExpress.XtraBars.Navigation.ElementStyle.Item}
        Me.AccordionControlElement5 = New DevExpress.XtraBars.Navigation.AccordionControlElement With {.Text = "Vacancies", .Style = DevExpress.XtraBars.Navigation.ElementStyle.Item}
        Me.AccordionControlElement6 = New DevExpress.XtraBars.Navigation.AccordionControlElement With {.Text = "CVs", .Style = DevExpress.XtraBars.Navigation.ElementStyle.Item}
        Me.AccordionControlElement7 = New DevExpress.XtraBars.Navigation.AccordionControlElement With {.Text = "Basic Contacts", .Style = DevExpress.XtraBars.Navigation.ElementStyle.Item}
        Me.AccordionControlElement8 = New DevExpress.XtraBars.Navigation.AccordionControlElement With {.Text = "Documents", .Style = DevExpress.XtraBars.Navigation.ElementStyle.Item}
        Me.AccordionControlElement9 = New DevExpress.XtraBars.Navigation.AccordionControlElement With {.Text = "Organiser", .Style = DevExpress.XtraBars.Navigation.ElementStyle.Item}
        Me.AccordionControlElement10 = New DevExpress.XtraBars.Navigation.AccordionControlElement With {.Text = "Hide Menu", .Style = DevExpress.XtraBars.Navigation.ElementStyle.Item}
        Me.Panel1 = New Panel With {.Name = "Panel1", .Size = New Size(1000, 30), .Dock = DockStyle.Top}
        Me.TextBox1 = New TextBox With {.Name = "TextBox1", .Text = "(full or partial) FirstName and/or LastName", .Location = New Point(8, 3), .Size = New Size(300, 20)}
        Me.Button1 = New Button With {.Name = "Button1", .Text = "Search", .Location = New Point(314, 3), .Size = New Size(75, 23)}
        Me.Button2 = New Button With {.Name = "Button2", .Text = "Clear", .Location = New Point(395, 3), .Size = New Size(75, 23)}
        Me.Button3 = New Button With {.Name = "Button3", .Text = "More", .Location = New Point(476, 3), .Size = New Size(75, 23)}
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton With {.Name = "SimpleButton1", .Text = "Clients", .Location = New Point(577, 3), .Size = New Size(90, 23)}
        Me.SimpleButton2 = New DevExpress.XtraEditors.SimpleButton With {.Name = "SimpleButton2", .Text = "Candidates", .Location = New Point(673, 3), .Size = New Size(90, 23)}
        Me.SimpleButton3 = New DevExpress.XtraEditors.SimpleButton With {.Name = "SimpleButton3", .Text = "Companies", .Location = New Point(769, 3), .Size = New Size(90, 23)}
        Me.AccordionControl1 = New DevExpress.XtraBars.Navigation.AccordionControl With {.Name = "AccordionControl1", .Size = New Size(160, 600), .Dock = DockStyle.Left}
        Me.TabbedGroups1 = New Crownwood.DotNetMagic.Controls.TabbedGroups With {.Name = "TabbedGroups1", .Dock = DockStyle.Fill, .AtLeastOneLeaf = True, .AllowDrop = True}
        Me.Panel1.Controls.AddRange(New Control() {Me.TextBox1, Me.Button1, Me.Button2, Me.Button3, Me.SimpleButton1, Me.SimpleButton2, Me.SimpleButton3})
        Me.Controls.AddRange(New Control() {Me.TabbedGroups1, Me.AccordionControl1, Me.Panel1, Me.ToolStrip1, Me.StatusStrip1, Me.MenuStrip1})
        Me.MenuStrip1.Items.AddRange(New ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.AdminToolStripMenuItem, Me.ViewToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.NewToolStripMenuItem, Me.LogInAsToolStripMenuItem, Me.DataServiceStatusToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.NewToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.ClientVacancyToolStripMenuItem, Me.CandidateToolStripMenuItem, Me.CompanyToolStripMenuItem})
        Me.DataServiceStatusToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.ToolStripMenuItem8, Me.ToolStripMenuItem9})
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.ChangePAswwordToolStripMenuItem})
        Me.AdminToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.MenuTablesToolStripMenuItem, Me.EnterAuthorisationCodeToolStripMenuItem, Me.ImportDataToolStripMenuItem, Me.AddRemoveUsersToolStripMenuItem, Me.TansferUsersToolStripMenuItem, Me.TextMessagingSetupToolStripMenuItem, Me.StandardSMSTextsToolStripMenuItem, Me.MoveAssignedCVsToolStripMenuItem, Me.DirectDatabaseQueryToolStripMenuItem, Me.ClearMyHotListsToolStripMenuItem, Me.ExtractEMailAddressesToolStripMenuItem, Me.RecoverDeletedItemToolStripMenuItem, Me.TwitterToolStripMenuItem, Me.ToolStripSeparator18, Me.EnterTelExtensionDetailsToolStripMenuItem, Me.EmailAddressValidationToolStripMenuItem, Me.BackupDatabaseToolStripMenuItem, Me.SQLCommandToolStripMenuItem, Me.GetSaveTemplatesToolStripMenuItem, Me.ToolStripMenuItem7})
        Me.ImportDataToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.ImportRSFileToolStripMenuItem, Me.ImportExcelXMToolStripMenuItem})
        Me.ClearMyHotListsToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.MyCompaniesHotlistToolStripMenuItem, Me.MyClientsHotListToolStripMenuItem, Me.MyCandidatesHotListToolStripMenuItem})
        Me.EmailAddressValidationToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.OnToolStripMenuItem, Me.OffToolStripMenuItem})
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.VisualStylesToolStripMenuItem, Me.ShowDocumentsToolStripMenuItem, Me.ToolStripSeparator19, Me.MenuToLeftEdgeToolStripMenuItem, Me.MenuToRightEdgeToolStripMenuItem})
        Me.VisualStylesToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.Office2003ToolStripMenuItem, Me.IDE2005ToolStripMenuItem, Me.SilverToolStripMenuItem})
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.ImportFromOutlookToolStripMenuItem, Me.VacanciesToWebsiteToolStripMenuItem, Me.StartSMSServiceToolStripMenuItem, Me.ShowEmailerFormToolStripMenuItem, Me.EmailerLiteNewToolStripMenuItem, Me.EmailerExtraLitenewToolStripMenuItem, Me.ToolStripMenuItem12, Me.ToolStripMenuItem13, Me.ImportLotusAttachmentsToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.ToolStripMenuItem2})
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.HelpToolStripMenuItem1, Me.TutorialVideosToolStripMenuItem, Me.WhatsNewInThisVersionToolStripMenuItem, Me.SupportToolStripMenuItem, Me.ShowUserCultureToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripButton1, Me.ToolStripDropDownButton1, Me.ToolStripButton4, Me.ToolStripButton5, Me.ToolStripButton6, Me.ToolStripButton7, Me.ToolStripButton8, Me.ToolStripButton9, Me.ToolStripButton11, Me.ToolStripDropDownButton2, Me.ToolStripTextBox1, Me.ToolStripDropDownButton3, Me.ToolStripButton12})
        Me.ToolStripDropDownButton2.DropDownItems.AddRange(New ToolStripItem() {Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem10})
        Me.StatusStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripProgressBar1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel7})
        Me.ContextMenu7.MenuItems.AddRange(New MenuItem() {Me.MenuItem1, Me.MenuItem2})
        Me.ContextMenu2.MenuItems.AddRange(New MenuItem() {Me.MenuItem37, Me.MenuItem38, Me.MenuItem39, Me.MenuItem41, Me.MenuItem29, Me.MenuItem30, Me.MenuItem54, Me.MenuItem69, Me.MenuItem75})
        Me.ContextMenu3.MenuItems.AddRange(New MenuItem() {Me.MenuItem47, Me.MenuItem48, Me.MenuItem60, Me.MenuItem61, Me.MenuItem62})
        Me.ContextMenu4.MenuItems.AddRange(New MenuItem() {Me.MenuItem78})
        Me.ContextMenu5.MenuItems.AddRange(New MenuItem() {Me.MenuItem90, Me.MenuItem91, Me.MenuItem92, Me.MenuItem93, Me.MenuItem94, Me.MenuItem95, Me.MenuItem96, Me.MenuItem88, Me.MenuItem89})
        Me.AccordionControl1.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.AccordionControlElement1, Me.AccordionControlElement2, Me.AccordionControlElement3, Me.AccordionControlElement4, Me.AccordionControlElement5, Me.AccordionControlElement6, Me.AccordionControlElement7, Me.AccordionControlElement8, Me.AccordionControlElement9, Me.AccordionControlElement10})
        Me.MainMenuStrip = Me.MenuStrip1
        Me.KeyPreview = True
        Me.ClientSize = New Size(1200, 760)
        Me.Name = "Form1"
        Me.Text = "AlveRa"
    End Sub
End Class
