<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Emailer2
    Inherits System.Windows.Forms.Form

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Private WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents ContextMenuStrip2 As ContextMenuStrip
    Friend WithEvents FontDialog1 As FontDialog
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents RibbonControl1 As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarCheckItem1 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem2 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem3 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem4 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem5 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem6 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem7 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem8 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem2 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemComboBox2 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem3 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemComboBox3 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents BarCheckItem9 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem10 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarEditItem4 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarCheckItem11 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem12 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem13 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem14 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItem15 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarEditItem5 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemComboBox4 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents BarButtonItem7 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem8 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem9 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem10 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem11 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem12 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem13 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage

    Private components As System.ComponentModel.IContainer
    Friend WithEvents ContextMenu1 As ContextMenu
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItem14 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarCheckItem17 As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents RibbonPageGroup4 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup5 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup6 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup7 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents ToolStripButton2 As ToolStripButton
    Friend WithEvents WinFormHtmlEditor1 As SpiceLogic.WinHTMLEditor.WinForm.WinFormHtmlEditor
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents ComboBox4 As ComboBox
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents Button10 As Button
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Button22 As Button
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents ListView1 As ListView
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button12 As Button
    Friend WithEvents SplitContainer1 As SplitContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ImageList1 = New ImageList(Me.components)
        Me.ToolTip1 = New ToolTip(Me.components)
        Me.BindingSource1 = New BindingSource(Me.components)
        Me.ContextMenuStrip1 = New ContextMenuStrip()
        Me.ContextMenuStrip2 = New ContextMenuStrip()
        Me.ContextMenuStrip3 = New ContextMenuStrip()
        Me.ContextMenu1 = New ContextMenu()
        Me.OpenFileDialog1 = New OpenFileDialog()
        Me.SaveFileDialog1 = New SaveFileDialog()
        Me.FontDialog1 = New FontDialog()
        Me.RepositoryItemComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem With {.Caption = "Template", .Edit = Me.RepositoryItemComboBox1, .EditWidth = 140}
        Me.RepositoryItemComboBox2 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.BarEditItem2 = New DevExpress.XtraBars.BarEditItem With {.Caption = "Salutation", .Edit = Me.RepositoryItemComboBox2, .EditWidth = 140}
        Me.RepositoryItemComboBox3 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.BarEditItem3 = New DevExpress.XtraBars.BarEditItem With {.Caption = "Signature", .Edit = Me.RepositoryItemComboBox3, .EditWidth = 140}
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.BarEditItem4 = New DevExpress.XtraBars.BarEditItem With {.Caption = "E-Mail Address", .Edit = Me.RepositoryItemTextEdit1, .EditWidth = 140}
        Me.RepositoryItemComboBox4 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.BarEditItem5 = New DevExpress.XtraBars.BarEditItem With {.Caption = "SMTP Signature", .Edit = Me.RepositoryItemComboBox4, .EditWidth = 140}
        Me.RibbonControl1 = New DevExpress.XtraBars.Ribbon.RibbonControl With {.Dock = DockStyle.Top, .Height = 150}
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage With {.Text = "E-Mail"}
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "Send"}
        Me.BarButtonItem14 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Send"}
        Me.BarButtonItem12 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Day Rule From Date"}
        Me.BarButtonItem10 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Clear"}
        Me.BarButtonItem9 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Back To Record"}
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "Recipients"}
        Me.BarButtonItem11 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Add Address"}
        Me.BarButtonItem13 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Direct Search"}
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "From Spreadsheet"}
        Me.BarCheckItem16 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "Spec E-Mail"}
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "Options"}
        Me.BarCheckItem6 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "Individual E-Mails"}
        Me.BarCheckItem7 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "Preview"}
        Me.BarCheckItem17 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "CC"}
        Me.BarCheckItem4 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "BCC"}
        Me.BarCheckItem5 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "7 Day Check"}
        Me.BarCheckItem8 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "Save To Sent Folder"}
        Me.BarCheckItem9 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "Create Logs"}
        Me.BarCheckItem10 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "Create Call Backs"}
        Me.RibbonPageGroup4 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "Template"}
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Save Template"}
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Delete Template"}
        Me.RibbonPageGroup5 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "Salutation"}
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Insert Salutation"}
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Set Default"}
        Me.RibbonPageGroup6 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "Signature"}
        Me.BarButtonItem7 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Reset Outlook Signature"}
        Me.BarButtonItem8 = New DevExpress.XtraBars.BarButtonItem With {.Caption = "Font"}
        Me.RibbonPageGroup7 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup With {.Text = "Service"}
        Me.BarCheckItem1 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "Outlook", .GroupIndex = 1}
        Me.BarCheckItem2 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "SendGrid", .GroupIndex = 1}
        Me.BarCheckItem11 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "Via Outlook", .GroupIndex = 2}
        Me.BarCheckItem12 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "Via SendGrid", .GroupIndex = 2}
        Me.BarCheckItem13 = New DevExpress.XtraBars.BarCheckItem With {.Caption = "SMTP Settings", .GroupIndex = 2}
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarCheckItem3 = New DevExpress.XtraBars.BarCheckItem()
        Me.BarCheckItem14 = New DevExpress.XtraBars.BarCheckItem()
        Me.BarCheckItem15 = New DevExpress.XtraBars.BarCheckItem()
        Me.ToolStrip1 = New ToolStrip With {.Name = "ToolStrip1", .Dock = DockStyle.Top}
        Me.ToolStripButton1 = New ToolStripButton("ż")
        Me.ToolStripButton2 = New ToolStripButton("Ż")
        Me.WinFormHtmlEditor1 = New SpiceLogic.WinHTMLEditor.WinForm.WinFormHtmlEditor With {.Name = "WinFormHtmlEditor1", .Dock = DockStyle.Fill}
        Me.GroupBox5 = New GroupBox With {.Name = "GroupBox5", .Text = "GDPR Template", .Location = New Point(8, 8), .Size = New Size(316, 49), .Visible = False}
        Me.ComboBox4 = New ComboBox With {.Name = "ComboBox4", .Location = New Point(8, 20), .Size = New Size(300, 21)}
        Me.TabPage1 = New TabPage("E-Mail") With {.Name = "TabPage1"}
        Me.TabPage2 = New TabPage("HTML Content") With {.Name = "TabPage2"}
        Me.TabPage3 = New TabPage("Word Type Content") With {.Name = "TabPage3"}
        Me.DataGridView1 = New DataGridView With {.Name = "DataGridView1", .Dock = DockStyle.Fill, .AllowDrop = True}
        Me.Button10 = New Button With {.Name = "Button10", .Text = "Subject", .Location = New Point(8, 8), .Size = New Size(70, 23)}
        Me.ComboBox1 = New ComboBox With {.Name = "ComboBox1", .Location = New Point(84, 8), .Size = New Size(420, 21)}
        Me.Button22 = New Button With {.Name = "Button22", .Text = "Fields", .Location = New Point(510, 8), .Size = New Size(60, 23)}
        Me.TextBox1 = New TextBox With {.Name = "TextBox1", .Location = New Point(8, 37), .Size = New Size(556, 20)}
        Me.ListView1 = New ListView With {.Name = "ListView1", .Location = New Point(8, 63), .Size = New Size(420, 70), .AllowDrop = True}
        Me.Button1 = New Button With {.Name = "Button1", .Text = "Add File", .Location = New Point(434, 63), .Size = New Size(60, 23)}
        Me.Button2 = New Button With {.Name = "Button2", .Text = "Add Doc", .Location = New Point(500, 63), .Size = New Size(60, 23)}
        Me.Button3 = New Button With {.Name = "Button3", .Text = "Remove", .Location = New Point(434, 139), .Size = New Size(60, 23)}
        Me.TabControl1 = New TabControl With {.Name = "TabControl1", .Location = New Point(8, 168), .Size = New Size(556, 420), .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}
        Me.Button12 = New Button With {.Name = "Button12"}
        Me.SplitContainer1 = New SplitContainer With {.Name = "SplitContainer1", .Size = New Size(1100, 700), .SplitterDistance = 420, .Dock = DockStyle.Fill}
        Me.TabPage1.Controls.AddRange(New Control() {Me.WinFormHtmlEditor1, Me.ToolStrip1})
        Me.GroupBox5.Controls.AddRange(New Control() {Me.ComboBox4})
        Me.TabPage3.Controls.AddRange(New Control() {Me.GroupBox5})
        Me.SplitContainer1.Panel1.Controls.AddRange(New Control() {Me.DataGridView1})
        Me.SplitContainer1.Panel2.Controls.AddRange(New Control() {Me.Button10, Me.ComboBox1, Me.Button22, Me.TextBox1, Me.ListView1, Me.Button1, Me.Button2, Me.Button3, Me.TabControl1})
        Me.Controls.AddRange(New Control() {Me.SplitContainer1, Me.RibbonControl1})
        With Me.RibbonPageGroup1.ItemLinks : .Add(Me.BarButtonItem14) : .Add(Me.BarButtonItem12) : .Add(Me.BarButtonItem10) : .Add(Me.BarButtonItem9) : End With
        With Me.RibbonPageGroup2.ItemLinks : .Add(Me.BarButtonItem11) : .Add(Me.BarButtonItem13) : .Add(Me.BarButtonItem6) : .Add(Me.BarEditItem4) : .Add(Me.BarCheckItem16) : End With
        With Me.RibbonPageGroup3.ItemLinks : .Add(Me.BarCheckItem6) : .Add(Me.BarCheckItem7) : .Add(Me.BarCheckItem17) : .Add(Me.BarCheckItem4) : .Add(Me.BarCheckItem5) : .Add(Me.BarCheckItem8) : .Add(Me.BarCheckItem9) : .Add(Me.BarCheckItem10) : End With
        With Me.RibbonPageGroup4.ItemLinks : .Add(Me.BarEditItem1) : .Add(Me.BarButtonItem2) : .Add(Me.BarButtonItem3) : End With
        With Me.RibbonPageGroup5.ItemLinks : .Add(Me.BarEditItem2) : .Add(Me.BarButtonItem4) : .Add(Me.BarButtonItem5) : End With
        With Me.RibbonPageGroup6.ItemLinks : .Add(Me.BarEditItem3) : .Add(Me.BarEditItem5) : .Add(Me.BarButtonItem7) : .Add(Me.BarButtonItem8) : End With
        With Me.RibbonPageGroup7.ItemLinks : .Add(Me.BarCheckItem1) : .Add(Me.BarCheckItem2) : .Add(Me.BarCheckItem11) : .Add(Me.BarCheckItem12) : .Add(Me.BarCheckItem13) : End With
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.RibbonPageGroup2, Me.RibbonPageGroup3, Me.RibbonPageGroup4, Me.RibbonPageGroup5, Me.RibbonPageGroup6, Me.RibbonPageGroup7})
        Me.RibbonControl1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItem14, Me.BarButtonItem12, Me.BarButtonItem10, Me.BarButtonItem9, Me.BarButtonItem11, Me.BarButtonItem13, Me.BarButtonItem6, Me.BarEditItem4, Me.BarCheckItem16, Me.BarCheckItem6, Me.BarCheckItem7, Me.BarCheckItem17, Me.BarCheckItem4, Me.BarCheckItem5, Me.BarCheckItem8, Me.BarCheckItem9, Me.BarCheckItem10, Me.BarEditItem1, Me.BarButtonItem2, Me.BarButtonItem3, Me.BarEditItem2, Me.BarButtonItem4, Me.BarButtonItem5, Me.BarEditItem3, Me.BarEditItem5, Me.BarButtonItem7, Me.BarButtonItem8, Me.BarCheckItem1, Me.BarCheckItem2, Me.BarCheckItem11, Me.BarCheckItem12, Me.BarCheckItem13})
        Me.RibbonControl1.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemComboBox1, Me.RepositoryItemComboBox2, Me.RepositoryItemComboBox3, Me.RepositoryItemTextEdit1, Me.RepositoryItemComboBox4})
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2})
        Me.TabControl1.TabPages.AddRange(New TabPage() {Me.TabPage1, Me.TabPage2, Me.TabPage3})
        AddHandler Me.Button10.Click, AddressOf Button10_Click
        AddHandler Me.Button12.Click, AddressOf Button12_Click
        Me.ClientSize = New Size(1100, 760)
        Me.Name = "Emailer2"
        Me.Text = "E-Mailer"
    End Sub
End Class
