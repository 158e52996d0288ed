<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SearchGUI
    Inherits System.Windows.Forms.Form

    Friend WithEvents RibbonPageGroup18 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup19 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents BarButtonItem13 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem14 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem15 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem16 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem17 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem2 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents BarButtonItem18 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem19 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem20 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem21 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem3 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents BarEditItem4 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit4 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents BarButtonItem22 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem5 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit5 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents BarButtonItem23 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup20 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup21 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarEditItem6 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents BarEditItem7 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemComboBox2 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents BarButtonItem24 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem8 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemComboBox3 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents BarButtonItem25 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarCheckItem9 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarEditItem9 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemComboBox4 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents BarCheckItem10 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem11 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem12 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem13 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem14 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarButtonItem26 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem27 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem28 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem29 As DevExpress.XtraBars.BarButtonItem

    Private components As System.ComponentModel.IContainer
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents BarCheckItem1 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem2 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem3 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem4 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem5 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarButtonItem9 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarCheckItem6 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem7 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarCheckItem8 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarButtonItem8 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem10 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem11 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem12 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage3 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem7 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage6 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPage8 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem With {.Caption = "Outlook Folder", .Edit = Me.RepositoryItemTextEdit1, .EditWidth = 120}
        Me.RepositoryItemTextEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.BarEditItem2 = New DevExpress.XtraBars.BarEditItem With {.Caption = "Sub Folder", .Edit = Me.RepositoryItemTextEdit2, .EditWidth = 120}
        Me.RepositoryItemTextEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.BarEditItem3 = New DevExpress.XtraBars.BarEditItem With {.Caption = "Company", .Edit = Me.RepositoryItemTextEdit3, .EditWidth = 200}
        Me.RepositoryItemTextEdit4 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.BarEditItem4 = New DevExpress.XtraBars.BarEditItem With {.Caption = "Job Title", .Edit = Me.RepositoryItemTextEdit4, .EditWidth = 200}
        Me.RepositoryItemTextEdit5 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.BarEditItem5 = New DevExpress.XtraBars.BarEditItem With {.Caption = "Salary", .Edit = Me.RepositoryItemTextEdit5, .EditWidth = 120}
        Me.RepositoryItemComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.BarEditItem6 = New DevExpress.XtraBars.BarEditItem With {.Caption = "Account", .Edit = Me.RepositoryItemComboBox1, .EditWidth = 120}
        Me.RepositoryItemComboBox2 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.BarEditItem7 = New DevExpress.XtraBars.BarEditItem With {.Caption = "Address Book", .Edit = Me.RepositoryItemComboBox2, .EditWidth = 120, .Enabled = False}
        Me.RepositoryItemComboBox3 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.BarEditItem8 = New DevExpress.XtraBars.BarEditItem With {.Caption = "Account", .Edit = Me.RepositoryItemComboBox3, .EditWidth = 120}
        Me.RepositoryItemComboBox4 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.BarEditItem9 = New DevExpress.XtraBars.BarEditItem With {.Caption = "Consultant", .Edit = Me.RepositoryItemComboBox4, .EditWidth = 120}
        Me.RibbonControl1 = New DevExpress.XtraBars.Ribbon.RibbonControl With {.AllowDrop = True, .Dock = DockStyle.Top, .Height = 150}
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage With {.Text = "Searches"}
        Me.RibbonPageGroup18 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "New Search"}
        Me.BarCheckItem1 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "Candidates", .GroupIndex = 1}
        Me.BarCheckItem2 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "Quick Candidate Search", .GroupIndex = 1}
        Me.BarCheckItem3 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "Clients", .GroupIndex = 1}
        Me.BarCheckItem4 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "Companies", .GroupIndex = 1}
        Me.BarCheckItem5 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "Vacancies", .GroupIndex = 1}
        Me.RibbonPageGroup24 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "Layout"}
        Me.BarButtonItem37 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Save Layout"}
        Me.BarButtonItem38 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Default Layout"}
        Me.RibbonPage2 = New DevExpress.XtraBars.Ribbon.RibbonPage With {.Text = "Results"}
        Me.RibbonPageGroup19 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "Selection"}
        Me.BarButtonItem35 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Select All"}
        Me.BarButtonItem9 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Select Rows"}
        Me.BarButtonItem36 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Clear Results"}
        Me.BarButtonItem26 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Remove Selected"}
        Me.BarButtonItem27 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Remove By Stars"}
        Me.RibbonPageGroup20 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "Contact"}
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Text Selected"}
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "E-Mail Selected"}
        Me.BarCheckItem6 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "Newsletter"}
        Me.BarCheckItem7 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "Apply E-Mail Days Rule"}
        Me.BarButtonItem34 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "GDPR E-Mail"}
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Call Back"}
        Me.BarCheckItem8 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "Create Call Backs"}
        Me.BarButtonItem33 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Bulk Logs"}
        Me.RibbonPageGroup22 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "Companies"}
        Me.BarButtonItem8 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Company Clients"}
        Me.BarButtonItem31 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Company Candidates"}
        Me.BarButtonItem21 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Clear Company Info"}
        Me.BarButtonItem32 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Change Company User"}
        Me.RibbonPageGroup25 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "View"}
        Me.BarButtonItem10 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Columns"}
        Me.BarButtonItem11 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Print"}
        Me.RibbonPageGroup32 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "Delete"}
        Me.BarButtonItem45 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Delete Selected"}
        Me.RibbonPage9 = New DevExpress.XtraBars.Ribbon.RibbonPage With {.Text = "Save"}
        Me.RibbonPageGroup30 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "Save"}
        Me.BarButtonItem12 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Save"}
        Me.BarButtonItem40 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Save To Desktop"}
        Me.BarButtonItem41 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Save To Vacancy"}
        Me.BarButtonItem43 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Save To File"}
        Me.BarButtonItem44 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Open Search File"}
        Me.RibbonPage3 = New DevExpress.XtraBars.Ribbon.RibbonPage With {.Text = "Export"}
        Me.RibbonPageGroup23 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "Outlook"}
        Me.BarButtonItem13 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Export To Outlook"}
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Outlook Mailer"}
        Me.RibbonPageGroup26 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "Export"}
        Me.BarButtonItem14 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "To Word"}
        Me.BarButtonItem15 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Outlook CSV"}
        Me.BarButtonItem16 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "To Clipboard"}
        Me.BarButtonItem17 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "To XML"}
        Me.BarButtonItem18 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Call List"}
        Me.BarButtonItem39 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Mobiles To Clipboard"}
        Me.RibbonPageGroup27 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "Named Lists"}
        Me.BarButtonItem19 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "To New List"}
        Me.BarButtonItem20 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "To Existing List"}
        Me.RibbonPage4 = New DevExpress.XtraBars.Ribbon.RibbonPage With {.Text = "Vacancy"}
        Me.RibbonPageGroup28 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "Vacancy"}
        Me.BarButtonItem22 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Vacancy"}
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Send CVs"}
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Interview"}
        Me.BarButtonItem7 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Add To Shortlist"}
        Me.BarButtonItem23 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Add To Long List"}
        Me.RibbonPage6 = New DevExpress.XtraBars.Ribbon.RibbonPage With {.Text = "Candidate Filter"}
        Me.RibbonPageGroup29 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "Consultants"}
        Me.BarCheckItem9 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "All Consultants"}
        Me.RibbonPageGroup31 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "Period"}
        Me.BarCheckItem10 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "All Results", .GroupIndex = 2}
        Me.BarCheckItem11 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "Last 7 Days", .GroupIndex = 2}
        Me.BarCheckItem12 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "Last 30 Days", .GroupIndex = 2}
        Me.BarCheckItem13 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "Last 60 Days", .GroupIndex = 2}
        Me.BarCheckItem14 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "GDPR Status"}
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "Status"}
        Me.BarButtonItem28 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Accepted"}
        Me.BarButtonItem29 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Rejected"}
        Me.BarButtonItem30 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "On Hold"}
        Me.RibbonPage8 = New DevExpress.XtraBars.Ribbon.RibbonPage With {.Text = "Mailing"}
        Me.RibbonPageGroup21 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "E-Shot", .Visible = False}
        Me.BarButtonItem25 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Upload"}
        Me.BarButtonItem42 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Create CSV"}
        Me.BarCheckItem15 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "Notify"}
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "dotdigital"}
        Me.BarButtonItem24 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Upload"}
        Me.TabbedGroups1 = New Crownwood.DotNetMagic.Controls.TabbedGroups With {.Name = "TabbedGroups1", .Dock = DockStyle.Fill, .AtLeastOneLeaf = True, .AllowDrop = True}
        Me.Controls.AddRange(New Control() {Me.TabbedGroups1, Me.RibbonControl1})
        With Me.RibbonPageGroup18.ItemLinks : .Add(Me.BarCheckItem1) : .Add(Me.BarCheckItem2) : .Add(Me.BarCheckItem3) : .Add(Me.BarCheckItem4) : .Add(Me.BarCheckItem5) : End With
        With Me.RibbonPageGroup24.ItemLinks : .Add(Me.BarButtonItem37) : .Add(Me.BarButtonItem38) : End With
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup18, Me.RibbonPageGroup24})
        With Me.RibbonPageGroup19.ItemLinks : .Add(Me.BarButtonItem35) : .Add(Me.BarButtonItem9) : .Add(Me.BarButtonItem36) : .Add(Me.BarButtonItem26) : .Add(Me.BarButtonItem27) : End With
        With Me.RibbonPageGroup20.ItemLinks : .Add(Me.BarButtonItem1) : .Add(Me.BarButtonItem2) : .Add(Me.BarCheckItem6) : .Add(Me.BarCheckItem7) : .Add(Me.BarButtonItem34) : .Add(Me.BarButtonItem5) : .Add(Me.BarCheckItem8) : .Add(Me.BarButtonItem33) : End With
        With Me.RibbonPageGroup22.ItemLinks : .Add(Me.BarButtonItem8) : .Add(Me.BarButtonItem31) : .Add(Me.BarButtonItem21) : .Add(Me.BarButtonItem32) : End With
        With Me.RibbonPageGroup25.ItemLinks : .Add(Me.BarButtonItem10) : .Add(Me.BarButtonItem11) : End With
        With Me.RibbonPageGroup32.ItemLinks : .Add(Me.BarButtonItem45) : End With
        Me.RibbonPage2.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup19, Me.RibbonPageGroup20, Me.RibbonPageGroup22, Me.RibbonPageGroup25, Me.RibbonPageGroup32})
        With Me.RibbonPageGroup30.ItemLinks : .Add(Me.BarButtonItem12) : .Add(Me.BarButtonItem40) : .Add(Me.BarButtonItem41) : .Add(Me.BarButtonItem43) : .Add(Me.BarButtonItem44) : End With
        Me.RibbonPage9.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup30})
        With Me.RibbonPageGroup23.ItemLinks : .Add(Me.BarEditItem1) : .Add(Me.BarButtonItem13) : .Add(Me.BarButtonItem3) : End With
        With Me.RibbonPageGroup26.ItemLinks : .Add(Me.BarEditItem2) : .Add(Me.BarButtonItem14) : .Add(Me.BarButtonItem15) : .Add(Me.BarButtonItem16) : .Add(Me.BarButtonItem17) : .Add(Me.BarButtonItem18) : .Add(Me.BarButtonItem39) : End With
        With Me.RibbonPageGroup27.ItemLinks : .Add(Me.BarButtonItem19) : .Add(Me.BarButtonItem20) : End With
        Me.RibbonPage3.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup23, Me.RibbonPageGroup26, Me.RibbonPageGroup27})
        With Me.RibbonPageGroup28.ItemLinks : .Add(Me.BarEditItem3) : .Add(Me.BarEditItem4) : .Add(Me.BarEditItem5) : .Add(Me.BarButtonItem22) : .Add(Me.BarButtonItem4) : .Add(Me.BarButtonItem6) : .Add(Me.BarButtonItem7) : .Add(Me.BarButtonItem23) : End With
        Me.RibbonPage4.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup28})
        With Me.RibbonPageGroup29.ItemLinks : .Add(Me.BarCheckItem9) : .Add(Me.BarEditItem9) : End With
        With Me.RibbonPageGroup31.ItemLinks : .Add(Me.BarCheckItem10) : .Add(Me.BarCheckItem11) : .Add(Me.BarCheckItem12) : .Add(Me.BarCheckItem13) : .Add(Me.BarCheckItem14) : End With
        With Me.RibbonPageGroup1.ItemLinks : .Add(Me.BarButtonItem28) : .Add(Me.BarButtonItem29) : .Add(Me.BarButtonItem30) : End With
        Me.RibbonPage6.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup29, Me.RibbonPageGroup31, Me.RibbonPageGroup1})
        With Me.RibbonPageGroup21.ItemLinks : .Add(Me.BarEditItem8) : .Add(Me.BarButtonItem25) : .Add(Me.BarButtonItem42) : .Add(Me.BarCheckItem15) : End With
        With Me.RibbonPageGroup2.ItemLinks : .Add(Me.BarEditItem6) : .Add(Me.BarEditItem7) : .Add(Me.BarButtonItem24) : End With
        Me.RibbonPage8.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup21, Me.RibbonPageGroup2})
        Me.RibbonControl1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarCheckItem1, Me.BarCheckItem2, Me.BarCheckItem3, Me.BarCheckItem4, Me.BarCheckItem5, Me.BarButtonItem37, Me.BarButtonItem38, Me.BarButtonItem35, Me.BarButtonItem9, Me.BarButtonItem36, Me.BarButtonItem26, Me.BarButtonItem27, Me.BarButtonItem1, Me.BarButtonItem2, Me.BarCheckItem6, Me.BarCheckItem7, Me.BarButtonItem34, Me.BarButtonItem5, Me.BarCheckItem8, Me.BarButtonItem33, Me.BarButtonItem8, Me.BarButtonItem31, Me.BarButtonItem21, Me.BarButtonItem32, Me.BarButtonItem10, Me.BarButtonItem11, Me.BarButtonItem45, Me.BarButtonItem12, Me.BarButtonItem40, Me.BarButtonItem41, Me.BarButtonItem43, Me.BarButtonItem44, Me.BarEditItem1, Me.BarButtonItem13, Me.BarButtonItem3, Me.BarEditItem2, Me.BarButtonItem14, Me.BarButtonItem15, Me.BarButtonItem16, Me.BarButtonItem17, Me.BarButtonItem18, Me.BarButtonItem39, Me.BarButtonItem19, Me.BarButtonItem20, Me.BarEditItem3, Me.BarEditItem4, Me.BarEditItem5, Me.BarButtonItem22, Me.BarButtonItem4, Me.BarButtonItem6, Me.BarButtonItem7, Me.BarButtonItem23, Me.BarCheckItem9, Me.BarEditItem9, Me.BarCheckItem10, Me.BarCheckItem11, Me.BarCheckItem12, Me.BarCheckItem13, Me.BarCheckItem14, Me.BarButtonItem28, Me.BarButtonItem29, Me.BarButtonItem30, Me.BarEditItem8, Me.BarButtonItem25, Me.BarButtonItem42, Me.BarCheckItem15, Me.BarEditItem6, Me.BarEditItem7, Me.BarButtonItem24})
        Me.RibbonControl1.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1, Me.RibbonPage2, Me.RibbonPage9, Me.RibbonPage3, Me.RibbonPage4, Me.RibbonPage6, Me.RibbonPage8})
        Me.RibbonControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1, Me.RepositoryItemTextEdit2, Me.RepositoryItemTextEdit3, Me.RepositoryItemTextEdit4, Me.RepositoryItemTextEdit5, Me.RepositoryItemComboBox1, Me.RepositoryItemComboBox2, Me.RepositoryItemComboBox3, Me.RepositoryItemComboBox4})
        AddHandler Me.Load, AddressOf SearchGUI_Load
        Me.ClientSize = New Size(1100, 700)
        ' Set before the form has a window: under Mono a change once it has one makes the window again and runs SearchGUI_Load a second time.
        Me.ShowInTaskbar = False
        Me.Name = "SearchGUI"
        Me.Text = "Search"
    End Sub
End Class
