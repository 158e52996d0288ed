<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DalroNor
    Inherits System.Windows.Forms.Form

    Friend WithEvents LinkLabel24 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel26 As System.Windows.Forms.LinkLabel
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents LinkLabel28 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel29 As System.Windows.Forms.LinkLabel
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents LinkLabel32 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel31 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel30 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel33 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Protected WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents BindingSource3 As System.Windows.Forms.BindingSource
    Private WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel27 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel34 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LinkLabel35 As System.Windows.Forms.LinkLabel
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents LinkLabel36 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel37 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel38 As System.Windows.Forms.LinkLabel
    Private WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Protected WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel25 As System.Windows.Forms.LinkLabel
    Protected WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents LinkLabel39 As System.Windows.Forms.LinkLabel
    Protected WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem27 As System.Windows.Forms.MenuItem

    Private components As System.ComponentModel.IContainer
    Friend WithEvents MenuItem2 As MenuItem
    Friend WithEvents MenuItem14 As MenuItem
    Friend WithEvents MenuItem15 As MenuItem
    Friend WithEvents MenuItem16 As MenuItem
    Friend WithEvents LinkLabel16 As LinkLabel
    Friend WithEvents LinkLabel17 As LinkLabel
    Friend WithEvents LinkLabel23 As LinkLabel
    Friend WithEvents TextBox17 As TextBox
    Friend WithEvents LinkLabel4 As LinkLabel
    Friend WithEvents LinkLabel14 As LinkLabel
    Friend WithEvents Button1 As Button
    Friend WithEvents LinkLabel7 As LinkLabel

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New ToolTip(Me.components)
        Me.ToolTip2 = New ToolTip(Me.components)
        Me.ToolTip3 = New ToolTip(Me.components)
        Me.ToolTip4 = New ToolTip(Me.components)
        Me.ToolTip5 = New ToolTip(Me.components)
        Me.ToolTip6 = New ToolTip(Me.components)
        Me.ToolTip7 = New ToolTip(Me.components)
        Me.BindingSource1 = New BindingSource(Me.components)
        Me.BindingSource2 = New BindingSource(Me.components)
        Me.BindingSource3 = New BindingSource(Me.components)
        Me.ContextMenu1 = New ContextMenu()
        Me.ContextMenu2 = New ContextMenu()
        Me.ContextMenu3 = New ContextMenu()
        Me.ContextMenu5 = New ContextMenu()
        Me.MenuItem3 = New MenuItem("Copy Address")
        Me.MenuItem1 = New MenuItem("-")
        Me.MenuItem2 = New MenuItem("Change Consultant")
        Me.MenuItem23 = New MenuItem("Allocate To")
        Me.MenuItem22 = New MenuItem("-")
        Me.MenuItem21 = New MenuItem("Add To Named List")
        Me.MenuItem25 = New MenuItem("Named Lists")
        Me.MenuItem26 = New MenuItem("Remove From All Named Lists")
        Me.MenuItem24 = New MenuItem("-")
        Me.MenuItem14 = New MenuItem("Outlook Direct On")
        Me.MenuItem15 = New MenuItem("Outlook Direct Off")
        Me.MenuItem20 = New MenuItem("Copy VoIP Reference")
        Me.MenuItem27 = New MenuItem("-")
        Me.MenuItem28 = New MenuItem("Recover Deleted Data")
        Me.ContextMenu6 = New ContextMenu()
        Me.MenuItem4 = New MenuItem("Call Back")
        Me.MenuItem5 = New MenuItem("-")
        Me.MenuItem6 = New MenuItem("Interview")
        Me.MenuItem7 = New MenuItem("Job Start")
        Me.MenuItem8 = New MenuItem("-")
        Me.MenuItem9 = New MenuItem("Birthday")
        Me.MenuItem10 = New MenuItem("-")
        Me.MenuItem11 = New MenuItem("Action Item")
        Me.MenuItem12 = New MenuItem("Show Call Backs")
        Me.MenuItem16 = New MenuItem("Set As Main Sector")
        Me.MenuItem18 = New MenuItem("Set Star Rating")
        Me.MenuItem19 = New MenuItem("Clear Star Rating")
        Me.Panel2 = New Panel With {.Name = "Panel2", .Location = New Point(8, 487), .Size = New Size(207, 24)}
        Me.RadioButton4 = New RadioButton With {.Name = "RadioButton4", .Text = "Male", .AutoSize = True, .Location = New Point(2, 3)}
        Me.RadioButton2 = New RadioButton With {.Name = "RadioButton2", .Text = "Female", .AutoSize = True, .Location = New Point(58, 3)}
        Me.RadioButton5 = New RadioButton With {.Name = "RadioButton5", .Text = "Unknown", .AutoSize = True, .Location = New Point(128, 3)}
        Me.LinkLabel1 = New LinkLabel With {.Name = "LinkLabel1", .Text = "Name", .Location = New Point(8, 11), .Size = New Size(80, 15)}
        Me.TextBox1 = New TextBox With {.Name = "TextBox1", .Location = New Point(94, 8), .Size = New Size(200, 20), .AllowDrop = True}
        Me.LinkLabel16 = New LinkLabel With {.Name = "LinkLabel16", .Text = "Type", .Location = New Point(300, 11), .Size = New Size(80, 15)}
        Me.TextBox10 = New TextBox With {.Name = "TextBox10", .Location = New Point(386, 8), .Size = New Size(160, 20)}
        Me.LinkLabel2 = New LinkLabel With {.Name = "LinkLabel2", .Text = "Job Title", .Location = New Point(8, 37), .Size = New Size(80, 15)}
        Me.TextBox2 = New TextBox With {.Name = "TextBox2", .Location = New Point(94, 34), .Size = New Size(200, 20)}
        Me.LinkLabel17 = New LinkLabel With {.Name = "LinkLabel17", .Text = "Status", .Location = New Point(300, 37), .Size = New Size(80, 15)}
        Me.TextBox14 = New TextBox With {.Name = "TextBox14", .Location = New Point(386, 34), .Size = New Size(160, 20)}
        Me.LinkLabel3 = New LinkLabel With {.Name = "LinkLabel3", .Text = "Company", .Location = New Point(8, 63), .Size = New Size(80, 15)}
        Me.TextBox3 = New TextBox With {.Name = "TextBox3", .Location = New Point(94, 60), .Size = New Size(172, 20), .AllowDrop = True}
        Me.Button2 = New Button With {.Name = "Button2", .Text = "...", .Location = New Point(272, 60), .Size = New Size(22, 23)}
        Me.Label5 = New Label With {.Name = "Label5", .Text = "Co Status", .Location = New Point(300, 63), .Size = New Size(80, 15)}
        Me.TextBox19 = New TextBox With {.Name = "TextBox19", .Location = New Point(386, 60), .Size = New Size(160, 20)}
        Me.LinkLabel5 = New LinkLabel With {.Name = "LinkLabel5", .Text = "Letter", .AutoSize = True, .Location = New Point(177, 520)}
        Me.TextBox7 = New TextBox With {.Name = "TextBox7", .Location = New Point(94, 89), .Size = New Size(200, 20), .AllowDrop = True}
        Me.LinkLabel20 = New LinkLabel With {.Name = "LinkLabel20", .Text = "Source", .Location = New Point(300, 92), .Size = New Size(80, 15)}
        Me.TextBox11 = New TextBox With {.Name = "TextBox11", .Location = New Point(386, 89), .Size = New Size(160, 20)}
        Me.LinkLabel31 = New LinkLabel With {.Name = "LinkLabel31", .Text = "Work Tel", .Location = New Point(8, 118), .Size = New Size(80, 15)}
        Me.TextBox4 = New TextBox With {.Name = "TextBox4", .Location = New Point(94, 115), .Size = New Size(200, 20), .AllowDrop = True}
        Me.Label39 = New Label With {.Name = "Label39", .Text = "Department", .Location = New Point(300, 118), .Size = New Size(80, 15)}
        Me.TextBox27 = New TextBox With {.Name = "TextBox27", .Location = New Point(386, 115), .Size = New Size(160, 20), .AllowDrop = True}
        Me.LinkLabel9 = New LinkLabel With {.Name = "LinkLabel9", .Text = "Mobile", .Location = New Point(8, 144), .Size = New Size(80, 15)}
        Me.TextBox5 = New TextBox With {.Name = "TextBox5", .Location = New Point(94, 141), .Size = New Size(200, 20), .AllowDrop = True}
        Me.LinkLabel29 = New LinkLabel With {.Name = "LinkLabel29", .Text = "Direct Tel", .Location = New Point(300, 144), .Size = New Size(80, 15)}
        Me.TextBox9 = New TextBox With {.Name = "TextBox9", .Location = New Point(386, 141), .Size = New Size(160, 20), .AllowDrop = True}
        Me.LinkLabel32 = New LinkLabel With {.Name = "LinkLabel32", .Text = "Home Tel", .Location = New Point(8, 170), .Size = New Size(80, 15)}
        Me.TextBox6 = New TextBox With {.Name = "TextBox6", .Location = New Point(94, 167), .Size = New Size(200, 20), .AllowDrop = True}
        Me.Button3 = New Button With {.Name = "Button3", .Text = "Tels", .Location = New Point(300, 167), .Size = New Size(60, 23)}
        Me.LinkLabel30 = New LinkLabel With {.Name = "LinkLabel30", .Text = "Tel Format", .AutoSize = True, .Location = New Point(366, 170)}
        Me.LinkLabel19 = New LinkLabel With {.Name = "LinkLabel19", .Text = "Location", .Location = New Point(8, 199), .Size = New Size(80, 15)}
        Me.TextBox12 = New TextBox With {.Name = "TextBox12", .Location = New Point(94, 196), .Size = New Size(200, 20)}
        Me.LinkLabel22 = New LinkLabel With {.Name = "LinkLabel22", .Text = "Sub Location", .Location = New Point(300, 199), .Size = New Size(80, 15)}
        Me.TextBox13 = New TextBox With {.Name = "TextBox13", .Location = New Point(386, 196), .Size = New Size(160, 20)}
        Me.LinkLabel23 = New LinkLabel With {.Name = "LinkLabel23", .Text = "Consultant", .Location = New Point(8, 225), .Size = New Size(80, 15)}
        Me.TextBox18 = New TextBox With {.Name = "TextBox18", .Location = New Point(94, 222), .Size = New Size(200, 20)}
        Me.LinkLabel39 = New LinkLabel With {.Name = "LinkLabel39", .Text = "Consultant 2", .Location = New Point(300, 225), .Size = New Size(80, 15)}
        Me.TextBox22 = New TextBox With {.Name = "TextBox22", .Location = New Point(386, 222), .Size = New Size(160, 20)}
        Me.LinkLabel18 = New LinkLabel With {.Name = "LinkLabel18", .Text = "Discipline", .Location = New Point(8, 251), .Size = New Size(80, 15)}
        Me.TextBox8 = New TextBox With {.Name = "TextBox8", .Location = New Point(94, 248), .Size = New Size(200, 20)}
        Me.Label3 = New Label With {.Name = "Label3", .Text = "Salary", .Location = New Point(300, 251), .Size = New Size(80, 15)}
        Me.TextBox20 = New TextBox With {.Name = "TextBox20", .Location = New Point(386, 248), .Size = New Size(160, 20)}
        Me.LinkLabel11 = New LinkLabel With {.Name = "LinkLabel11", .Text = "Alt Contact", .Location = New Point(8, 277), .Size = New Size(80, 15)}
        Me.TextBox15 = New TextBox With {.Name = "TextBox15", .Location = New Point(94, 274), .Size = New Size(200, 20), .AllowDrop = True}
        Me.Label4 = New Label With {.Name = "Label4", .Text = "Cand Ref", .Location = New Point(300, 277), .Size = New Size(80, 15)}
        Me.TextBox16 = New TextBox With {.Name = "TextBox16", .Location = New Point(386, 274), .Size = New Size(160, 20)}
        Me.Label1 = New Label With {.Name = "Label1", .Text = "Last Called", .Location = New Point(8, 303), .Size = New Size(80, 15)}
        Me.TextBox17 = New TextBox With {.Name = "TextBox17", .Location = New Point(94, 300), .Size = New Size(200, 20), .ContextMenu = Me.ContextMenu2}
        Me.Label6 = New Label With {.Name = "Label6", .Text = "Start Year", .Location = New Point(300, 303), .Size = New Size(80, 15)}
        Me.TextBox21 = New TextBox With {.Name = "TextBox21", .Location = New Point(386, 300), .Size = New Size(160, 20)}
        Me.LinkLabel4 = New LinkLabel With {.Name = "LinkLabel4", .Text = "Address", .Location = New Point(8, 329), .Size = New Size(80, 15)}
        Me.ListBox1 = New ListBox With {.Name = "ListBox1", .Location = New Point(94, 326), .Size = New Size(200, 80), .AllowDrop = True}
        Me.LinkLabel13 = New LinkLabel With {.Name = "LinkLabel13", .Text = "Sectors", .Location = New Point(300, 329), .Size = New Size(80, 15)}
        Me.TreeView1 = New TreeView With {.Name = "TreeView1", .Location = New Point(386, 326), .Size = New Size(160, 80), .ContextMenu = New ContextMenu({Me.MenuItem16})}
        Me.LinkLabel14 = New LinkLabel With {.Name = "LinkLabel14", .Text = "Segments", .Location = New Point(300, 415), .Size = New Size(80, 15)}
        Me.Button1 = New Button With {.Name = "Button1", .Text = "Delete Sector", .Location = New Point(386, 412), .Size = New Size(100, 23)}
        Me.CheckBox1 = New CheckBox With {.Name = "CheckBox1", .Text = "Agreed To E-Mail", .AutoSize = True, .Location = New Point(8, 442)}
        Me.CheckBox2 = New CheckBox With {.Name = "CheckBox2", .Text = "Agreed Terms", .AutoSize = True, .Location = New Point(148, 442)}
        Me.CheckBox3 = New CheckBox With {.Name = "CheckBox3", .Text = "Hot List", .AutoSize = True, .Location = New Point(260, 442)}
        Me.CheckBox4 = New CheckBox With {.Name = "CheckBox4", .Text = "Newsletter", .AutoSize = True, .Location = New Point(344, 442)}
        Me.CheckBox5 = New CheckBox With {.Name = "CheckBox5", .Text = "Restricted", .AutoSize = True, .Location = New Point(8, 465)}
        Me.CheckBox6 = New CheckBox With {.Name = "CheckBox6", .Text = "Embargoed", .AutoSize = True, .Location = New Point(106, 465)}
        Me.CheckBox7 = New CheckBox With {.Name = "CheckBox7", .Text = "LinkedIn Connected", .AutoSize = True, .Location = New Point(197, 465)}
        Me.CheckBox8 = New CheckBox With {.Name = "CheckBox8", .Text = "Export", .AutoSize = True, .Location = New Point(351, 465)}
        Me.Button6 = New Button With {.Name = "Button6", .Location = New Point(221, 487), .Size = New Size(20, 23)}
        Me.Button4 = New Button With {.Name = "Button4", .Location = New Point(247, 487), .Size = New Size(20, 23)}
        Me.Button5 = New Button With {.Name = "Button5", .Location = New Point(273, 487), .Size = New Size(20, 23)}
        Me.LinkLabel37 = New LinkLabel With {.Name = "LinkLabel37", .Text = "Stars", .AutoSize = True, .Location = New Point(299, 490)}
        Me.Label2 = New Label With {.Name = "Label2", .Location = New Point(346, 490), .Size = New Size(100, 15), .ContextMenu = New ContextMenu({Me.MenuItem18, Me.MenuItem19})}
        Me.LinkLabel6 = New LinkLabel With {.Name = "LinkLabel6", .Text = "Call Back", .AutoSize = True, .Location = New Point(8, 520)}
        Me.LinkLabel7 = New LinkLabel With {.Name = "LinkLabel7", .Text = "More", .AutoSize = True, .Location = New Point(83, 520)}
        Me.LinkLabel8 = New LinkLabel With {.Name = "LinkLabel8", .Text = "Skills", .AutoSize = True, .Location = New Point(123, 520)}
        Me.LinkLabel10 = New LinkLabel With {.Name = "LinkLabel10", .Text = "E-Mail", .Location = New Point(8, 92), .Size = New Size(80, 15)}
        Me.LinkLabel12 = New LinkLabel With {.Name = "LinkLabel12", .Text = "Terms", .AutoSize = True, .Location = New Point(238, 520)}
        Me.LinkLabel15 = New LinkLabel With {.Name = "LinkLabel15", .Text = "Clearances", .AutoSize = True, .Location = New Point(285, 520)}
        Me.LinkLabel21 = New LinkLabel With {.Name = "LinkLabel21", .Text = "Languages", .AutoSize = True, .Location = New Point(367, 520)}
        Me.LinkLabel38 = New LinkLabel With {.Name = "LinkLabel38", .Text = "Nationality", .AutoSize = True, .Location = New Point(442, 520)}
        Me.LinkLabel24 = New LinkLabel With {.Name = "LinkLabel24", .Text = "Teams", .AutoSize = True, .Location = New Point(8, 539)}
        Me.LinkLabel25 = New LinkLabel With {.Name = "LinkLabel25", .Text = "Market Map", .AutoSize = True, .Location = New Point(55, 539)}
        Me.LinkLabel26 = New LinkLabel With {.Name = "LinkLabel26", .Text = "Map", .AutoSize = True, .Location = New Point(137, 539)}
        Me.LinkLabel27 = New LinkLabel With {.Name = "LinkLabel27", .Text = "Time Zone", .AutoSize = True, .Location = New Point(170, 539)}
        Me.LinkLabel28 = New LinkLabel With {.Name = "LinkLabel28", .Text = "Web Site", .AutoSize = True, .Location = New Point(245, 539)}
        Me.LinkLabel33 = New LinkLabel With {.Name = "LinkLabel33", .Text = "Calendar", .AutoSize = True, .Location = New Point(313, 539)}
        Me.LinkLabel34 = New LinkLabel With {.Name = "LinkLabel34", .Text = "Call Plan", .AutoSize = True, .Location = New Point(381, 539)}
        Me.LinkLabel40 = New LinkLabel With {.Name = "LinkLabel40", .Text = "Lead", .AutoSize = True, .Location = New Point(456, 539)}
        Me.PictureBox1 = New PictureBox With {.Name = "PictureBox1", .Location = New Point(8, 555), .Size = New Size(100, 100), .SizeMode = PictureBoxSizeMode.Zoom}
        Me.LinkLabel35 = New LinkLabel With {.Name = "LinkLabel35", .Text = "Photo", .AutoSize = True, .Location = New Point(114, 558)}
        Me.LinkLabel36 = New LinkLabel With {.Name = "LinkLabel36", .Text = "Browse", .AutoSize = True, .Location = New Point(161, 558)}
        Me.RadioButton1 = New RadioButton With {.Name = "RadioButton1", .Text = "Normal", .AutoSize = True, .Location = New Point(215, 556)}
        Me.RadioButton3 = New RadioButton With {.Name = "RadioButton3", .Text = "Zoom", .AutoSize = True, .Location = New Point(285, 556), .Checked = True}
        Me.Panel1 = New Panel With {.Name = "Panel1", .AllowDrop = True, .AutoScroll = True, .ContextMenu = Me.ContextMenu5, .Dock = DockStyle.Fill}
        Me.Panel2.Controls.AddRange(New Control() {Me.RadioButton4, Me.RadioButton2, Me.RadioButton5})
        Me.Panel1.Controls.AddRange(New Control() {Me.LinkLabel1, Me.TextBox1, Me.LinkLabel16, Me.TextBox10, Me.LinkLabel2, Me.TextBox2, Me.LinkLabel17, Me.TextBox14, Me.LinkLabel3, Me.TextBox3, Me.Button2, Me.Label5, Me.TextBox19, Me.LinkLabel5, Me.TextBox7, Me.LinkLabel20, Me.TextBox11, Me.LinkLabel31, Me.TextBox4, Me.Label39, Me.TextBox27, Me.LinkLabel9, Me.TextBox5, Me.LinkLabel29, Me.TextBox9, Me.LinkLabel32, Me.TextBox6, Me.Button3, Me.LinkLabel30, Me.LinkLabel19, Me.TextBox12, Me.LinkLabel22, Me.TextBox13, Me.LinkLabel23, Me.TextBox18, Me.LinkLabel39, Me.TextBox22, Me.LinkLabel18, Me.TextBox8, Me.Label3, Me.TextBox20, Me.LinkLabel11, Me.TextBox15, Me.Label4, Me.TextBox16, Me.Label1, Me.TextBox17, Me.Label6, Me.TextBox21, Me.LinkLabel4, Me.ListBox1, Me.LinkLabel13, Me.TreeView1, Me.LinkLabel14, Me.Button1, Me.CheckBox1, Me.CheckBox2, Me.CheckBox3, Me.CheckBox4, Me.CheckBox5, Me.CheckBox6, Me.CheckBox7, Me.CheckBox8, Me.Panel2, Me.Button6, Me.Button4, Me.Button5, Me.LinkLabel37, Me.Label2, Me.LinkLabel6, Me.LinkLabel7, Me.LinkLabel8, Me.LinkLabel10, Me.LinkLabel12, Me.LinkLabel15, Me.LinkLabel21, Me.LinkLabel38, Me.LinkLabel24, Me.LinkLabel25, Me.LinkLabel26, Me.LinkLabel27, Me.LinkLabel28, Me.LinkLabel33, Me.LinkLabel34, Me.LinkLabel40, Me.PictureBox1, Me.LinkLabel35, Me.LinkLabel36, Me.RadioButton1, Me.RadioButton3})
        Me.Controls.AddRange(New Control() {Me.Panel1})
        Me.ContextMenu5.MenuItems.AddRange(New MenuItem() {Me.MenuItem3, Me.MenuItem1, Me.MenuItem2, Me.MenuItem23, Me.MenuItem22, Me.MenuItem21, Me.MenuItem25, Me.MenuItem26, Me.MenuItem24, Me.MenuItem14, Me.MenuItem15, Me.MenuItem20, Me.MenuItem27, Me.MenuItem28})
        Me.ContextMenu6.MenuItems.AddRange(New MenuItem() {Me.MenuItem4, Me.MenuItem5, Me.MenuItem6, Me.MenuItem7, Me.MenuItem8, Me.MenuItem9, Me.MenuItem10, Me.MenuItem11, Me.MenuItem12})
        AddHandler Me.MenuItem2.Click, AddressOf MenuItem2_Click
        AddHandler Me.MenuItem19.Click, AddressOf MenuItem19_Click
        Me.ClientSize = New Size(600, 640)
        Me.Name = "DalroNor"
        Me.Text = "Contact Details"
    End Sub
End Class
