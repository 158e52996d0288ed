<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CompanyPanel
    Inherits System.Windows.Forms.Form

    Protected WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As Label
    Protected WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel6 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel7 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel8 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel9 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel10 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel11 As System.Windows.Forms.LinkLabel
    Friend WithEvents TreeView2 As System.Windows.Forms.TreeView
    Friend WithEvents LinkLabel13 As System.Windows.Forms.LinkLabel
    Protected WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel14 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel15 As System.Windows.Forms.LinkLabel
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents LinkLabel27 As LinkLabel
    Friend WithEvents LinkLabel17 As LinkLabel
    Friend WithEvents LinkLabel18 As LinkLabel
    Friend WithEvents Label2 As Label
    Friend WithEvents LinkLabel16 As LinkLabel
    Friend WithEvents LinkLabel19 As LinkLabel
    Friend WithEvents Button2 As Button
    Friend WithEvents LinkLabel20 As LinkLabel
    Friend WithEvents LinkLabel12 As LinkLabel

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Button1 As Button

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New ToolTip(Me.components)
        Me.ToolTip2 = New ToolTip(Me.components)
        Me.BindingSource1 = New BindingSource(Me.components)
        Me.BindingSource2 = New BindingSource(Me.components)
        Me.ContextMenu1 = New ContextMenu()
        Me.LinkLabel1 = New LinkLabel With {.Name = "LinkLabel1", .Text = "Company Name", .AutoSize = True, .Location = New Point(8, 11)}
        Me.TextBox1 = New TextBox With {.Name = "TextBox1", .Location = New Point(104, 8), .Size = New Size(260, 20)}
        Me.LinkLabel5 = New LinkLabel With {.Name = "LinkLabel5", .Text = "Owner", .Location = New Point(370, 11), .Size = New Size(70, 15)}
        Me.TextBox5 = New TextBox With {.Name = "TextBox5", .Location = New Point(446, 8), .Size = New Size(130, 20)}
        Me.LinkLabel6 = New LinkLabel With {.Name = "LinkLabel6", .Text = "Web Site", .Location = New Point(8, 37), .Size = New Size(90, 15)}
        Me.TextBox3 = New TextBox With {.Name = "TextBox3", .Location = New Point(104, 34), .Size = New Size(260, 20)}
        Me.LinkLabel7 = New LinkLabel With {.Name = "LinkLabel7", .Text = "Email", .Location = New Point(370, 37), .Size = New Size(70, 15)}
        Me.TextBox14 = New TextBox With {.Name = "TextBox14", .Location = New Point(446, 34), .Size = New Size(130, 20)}
        Me.LinkLabel18 = New LinkLabel With {.Name = "LinkLabel18", .Text = "Tel No", .Location = New Point(8, 63), .Size = New Size(90, 15)}
        Me.TextBox4 = New TextBox With {.Name = "TextBox4", .Location = New Point(104, 60), .Size = New Size(260, 20)}
        Me.LinkLabel17 = New LinkLabel With {.Name = "LinkLabel17", .Text = "Postcode", .Location = New Point(370, 63), .Size = New Size(70, 15)}
        Me.TextBox7 = New TextBox With {.Name = "TextBox7", .Location = New Point(446, 60), .Size = New Size(130, 20)}
        Me.LinkLabel11 = New LinkLabel With {.Name = "LinkLabel11", .Text = "Location", .Location = New Point(8, 89), .Size = New Size(90, 15)}
        Me.TextBox6 = New TextBox With {.Name = "TextBox6", .Location = New Point(104, 86), .Size = New Size(260, 20)}
        Me.LinkLabel14 = New LinkLabel With {.Name = "LinkLabel14", .Text = "Sub Location", .Location = New Point(370, 89), .Size = New Size(70, 15)}
        Me.TextBox10 = New TextBox With {.Name = "TextBox10", .Location = New Point(446, 86), .Size = New Size(130, 20)}
        Me.LinkLabel8 = New LinkLabel With {.Name = "LinkLabel8", .Text = "Sector", .Location = New Point(8, 115), .Size = New Size(90, 15)}
        Me.TextBox2 = New TextBox With {.Name = "TextBox2", .Location = New Point(104, 112), .Size = New Size(260, 20)}
        Me.LinkLabel9 = New LinkLabel With {.Name = "LinkLabel9", .Text = "Segments", .Location = New Point(370, 115), .Size = New Size(70, 15)}
        Me.LinkLabel2 = New LinkLabel With {.Name = "LinkLabel2", .Text = "Address", .Location = New Point(8, 141), .Size = New Size(90, 15)}
        Me.ListBox1 = New ListBox With {.Name = "ListBox1", .Location = New Point(104, 138), .Size = New Size(260, 80), .AllowDrop = True, .ContextMenu = New ContextMenu({New MenuItem("Copy Address", AddressOf MenuItem1_Click)})}
        Me.TreeView1 = New TreeView With {.Name = "TreeView1", .Location = New Point(370, 138), .Size = New Size(206, 80)}
        Me.LinkLabel12 = New LinkLabel With {.Name = "LinkLabel12", .Text = "Accounts", .Location = New Point(8, 227), .Size = New Size(90, 15)}
        Me.TextBox8 = New TextBox With {.Name = "TextBox8", .Location = New Point(104, 224), .Size = New Size(260, 20), .AllowDrop = True}
        Me.Button1 = New Button With {.Name = "Button1", .Text = "Remove Sector", .Location = New Point(370, 224), .Size = New Size(206, 23)}
        Me.Label9 = New Label With {.Name = "Label9", .Text = "Parent Company", .Location = New Point(8, 256), .Size = New Size(90, 15)}
        Me.TextBox9 = New TextBox With {.Name = "TextBox9", .Location = New Point(104, 253), .Size = New Size(260, 20)}
        Me.TextBox13 = New TextBox With {.Name = "TextBox13", .Location = New Point(370, 253), .Size = New Size(206, 20)}
        Me.Label2 = New Label With {.Name = "Label2", .Text = "Status / Source", .Location = New Point(8, 282), .Size = New Size(90, 15)}
        Me.ComboBox1 = New ComboBox With {.Name = "ComboBox1", .Location = New Point(104, 279), .Size = New Size(127, 21)}
        Me.ComboBox2 = New ComboBox With {.Name = "ComboBox2", .Location = New Point(237, 279), .Size = New Size(127, 21)}
        Me.DateTimePicker1 = New DateTimePicker With {.Name = "DateTimePicker1", .Location = New Point(370, 279), .Size = New Size(120, 20), .Format = DateTimePickerFormat.Custom, .CustomFormat = "dd MMM yyyy"}
        Me.DateTimePicker1.CalendarFont = New Font("Arial", 8.25!) ' Mono draws no day numbers in its default font, DejaVu Sans
        Me.Button2 = New Button With {.Name = "Button2", .Text = "To Outlook", .Location = New Point(496, 279), .Size = New Size(80, 23)}
        Me.CheckBox1 = New CheckBox With {.Name = "CheckBox1", .Text = "Terms Agreed", .AutoSize = True, .Location = New Point(8, 309)}
        Me.CheckBox2 = New CheckBox With {.Name = "CheckBox2", .Text = "Restricted", .AutoSize = True, .Location = New Point(120, 309)}
        Me.CheckBox5 = New CheckBox With {.Name = "CheckBox5", .Text = "Red Flag", .AutoSize = True, .Location = New Point(218, 309)}
        Me.CheckBox3 = New CheckBox With {.Name = "CheckBox3", .Text = "Hot List", .AutoSize = True, .Location = New Point(302, 309)}
        Me.LinkLabel10 = New LinkLabel With {.Name = "LinkLabel10", .Text = "Rating", .AutoSize = True, .Location = New Point(8, 334)}
        Me.LinkLabel13 = New LinkLabel With {.Name = "LinkLabel13", .Text = "Details", .AutoSize = True, .Location = New Point(62, 334)}
        Me.LinkLabel3 = New LinkLabel With {.Name = "LinkLabel3", .Text = "Skills", .AutoSize = True, .Location = New Point(123, 334)}
        Me.LinkLabel4 = New LinkLabel With {.Name = "LinkLabel4", .Text = "Terms", .AutoSize = True, .Location = New Point(177, 334)}
        Me.LinkLabel15 = New LinkLabel With {.Name = "LinkLabel15", .Text = "Teams", .AutoSize = True, .Location = New Point(224, 334)}
        Me.LinkLabel16 = New LinkLabel With {.Name = "LinkLabel16", .Text = "Team Rules", .AutoSize = True, .Location = New Point(271, 334), .Visible = False}
        Me.LinkLabel27 = New LinkLabel With {.Name = "LinkLabel27", .Text = "Time Zone", .AutoSize = True, .Location = New Point(353, 334)}
        Me.LinkLabel19 = New LinkLabel With {.Name = "LinkLabel19", .Text = "Lists", .AutoSize = True, .Location = New Point(428, 334)}
        Me.LinkLabel20 = New LinkLabel With {.Name = "LinkLabel20", .Text = "Web Link", .AutoSize = True, .Location = New Point(475, 334)}
        Me.TreeView2 = New TreeView With {.Name = "TreeView2", .Location = New Point(8, 350), .Size = New Size(572, 90)}
        Me.Controls.AddRange(New Control() {Me.LinkLabel1, Me.TextBox1, Me.LinkLabel5, Me.TextBox5, Me.LinkLabel6, Me.TextBox3, Me.LinkLabel7, Me.TextBox14, Me.LinkLabel18, Me.TextBox4, Me.LinkLabel17, Me.TextBox7, Me.LinkLabel11, Me.TextBox6, Me.LinkLabel14, Me.TextBox10, Me.LinkLabel8, Me.TextBox2, Me.LinkLabel9, Me.LinkLabel2, Me.ListBox1, Me.TreeView1, Me.LinkLabel12, Me.TextBox8, Me.Button1, Me.Label9, Me.TextBox9, Me.TextBox13, Me.Label2, Me.ComboBox1, Me.ComboBox2, Me.DateTimePicker1, Me.Button2, Me.CheckBox1, Me.CheckBox2, Me.CheckBox5, Me.CheckBox3, Me.LinkLabel10, Me.LinkLabel13, Me.LinkLabel3, Me.LinkLabel4, Me.LinkLabel15, Me.LinkLabel16, Me.LinkLabel27, Me.LinkLabel19, Me.LinkLabel20, Me.TreeView2})
        AddHandler Me.Load, AddressOf CompanyPanel_Load
        AddHandler Me.ListBox1.DragEnter, AddressOf ListBox1_DragEnter
        AddHandler Me.ListBox1.DragDrop, AddressOf ListBox1_DragDrop
        AddHandler Me.TextBox8.DragEnter, AddressOf TextBox8_DragEnter
        AddHandler Me.TextBox8.DragDrop, AddressOf TextBox8_DragDrop
        AddHandler Me.TextBox9.LostFocus, AddressOf TextBox9_LostFocus
        AddHandler Me.LinkLabel2.MouseHover, AddressOf ButtonWithStyle2_MouseHover
        AddHandler Me.TreeView1.DoubleClick, AddressOf TreeView1_DoubleClick
        AddHandler Me.ComboBox1.SelectedIndexChanged, AddressOf ComboBox1_SelectedIndexChanged
        AddHandler Me.ComboBox1.SelectedValueChanged, AddressOf ComboBox1_SelectedValueChanged
        AddHandler Me.CheckBox1.CheckedChanged, AddressOf CheckBox1_CheckedChanged
        AddHandler Me.Button1.Click, AddressOf Button1_Click
        Me.AutoScroll = True
        Me.ClientSize = New Size(588, 448)
        Me.Name = "CompanyPanel"
        Me.Text = "CompanyPanel"
    End Sub
End Class
