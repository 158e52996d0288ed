Partial Class AddSearch
    Inherits System.Windows.Forms.Form

    Friend WithEvents BindingSource1 As BindingSource
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ChangeAllANDsToORsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ChangeAllORsToANDsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ToolStripButton2 As ToolStripButton
    Friend WithEvents ToolStripButton3 As ToolStripButton
    Friend WithEvents ToolStripButton4 As ToolStripButton
    Friend WithEvents ToolStripButton5 As ToolStripButton
    Friend WithEvents ToolStripButton6 As ToolStripButton
    Friend WithEvents ToolStripButton10 As ToolStripButton
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents Button3 As Button
    Friend WithEvents ComboBox4 As ComboBox
    Friend WithEvents ComboBox3 As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents ComboBox2 As ComboBox
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents RadioButton3 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents RichTextBox1 As RichTextBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents Button6 As Button
    Friend WithEvents ComboBox5 As ComboBox
    Friend WithEvents RadioButton4 As RadioButton
    Friend WithEvents RadioButton6 As RadioButton
    Friend WithEvents RadioButton5 As RadioButton
    Friend WithEvents Button11 As Button
    Friend WithEvents Button10 As Button
    Friend WithEvents Button9 As Button
    Friend WithEvents Button8 As Button
    Friend WithEvents Button7 As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Label7 As Label


    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ContextMenuStrip1 = New ContextMenuStrip()
        Me.ToolStripMenuItem1 = New ToolStripMenuItem("Rebuild Search String")
        Me.ToolStripSeparator1 = New ToolStripSeparator()
        Me.ChangeAllANDsToORsToolStripMenuItem = New ToolStripMenuItem("Change All ANDs To ORs")
        Me.ChangeAllORsToANDsToolStripMenuItem = New ToolStripMenuItem("Change All ORs To ANDs")
        Me.ToolStrip1 = New ToolStrip With {.Name = "ToolStrip1", .Dock = DockStyle.Top}
        Me.ToolStripButton1 = New ToolStripButton("Proximity")
        Me.ToolStripButton2 = New ToolStripButton("Properties")
        Me.ToolStripButton3 = New ToolStripButton("Key Skills")
        Me.ToolStripButton10 = New ToolStripButton("Primary Skill")
        Me.ToolStripButton4 = New ToolStripButton("Segments")
        Me.ToolStripButton5 = New ToolStripButton("Job Related")
        Me.ToolStripButton6 = New ToolStripButton("Salary")
        Me.ToolStripButton8 = New ToolStripButton("Compliance")
        Me.ToolStripButton7 = New ToolStripButton("CV Search")
        Me.ToolStripDropDownButton1 = New ToolStripDropDownButton("More")
        Me.ToolStripMenuItem3 = New ToolStripMenuItem("Hot List")
        Me.AllHotListsToolStripMenuItem = New ToolStripMenuItem("All Hot Lists")
        Me.ToolStripSeparator2 = New ToolStripSeparator()
        Me.ToolStripMenuItem4 = New ToolStripMenuItem("Clearances")
        Me.ToolStripMenuItem2 = New ToolStripMenuItem("Languages")
        Me.ToolStripSeparator3 = New ToolStripSeparator()
        Me.ToolStripMenuItem5 = New ToolStripMenuItem("Temp Availability")
        Me.TempsUnknownToolStripMenuItem = New ToolStripMenuItem("Temps Unknown")
        Me.ToolStripSeparator4 = New ToolStripSeparator()
        Me.ToolStripMenuItem6 = New ToolStripMenuItem("Employed At")
        Me.PreferredCompanyToolStripMenuItem = New ToolStripMenuItem("Preferred Company")
        Me.CallOutcomesToolStripMenuItem = New ToolStripMenuItem("Call Outcomes")
        Me.Outcome1ToolStripMenuItem = New ToolStripMenuItem("Outcome 1")
        Me.Outcome2ToolStripMenuItem = New ToolStripMenuItem("Outcome 2")
        Me.Outcome3ToolStripMenuItem = New ToolStripMenuItem("Outcome 3")
        Me.Outcome4ToolStripMenuItem = New ToolStripMenuItem("Outcome 4")
        Me.Outcome5ToolStripMenuItem = New ToolStripMenuItem("Outcome 5")
        Me.Outcome6ToolStripMenuItem = New ToolStripMenuItem("Outcome 6")
        Me.Outcome7ToolStripMenuItem = New ToolStripMenuItem("Outcome 7")
        Me.Outcome8ToolStripMenuItem = New ToolStripMenuItem("Outcome 8")
        Me.BindingSource1 = New BindingSource(Me.components)
        Me.GroupBox1 = New GroupBox With {.Name = "GroupBox1", .Text = "Search Name", .Location = New Point(8, 30), .Size = New Size(491, 48)}
        Me.Label2 = New Label With {.Name = "Label2", .Text = "Name", .AutoSize = True, .Location = New Point(8, 23)}
        Me.TextBox1 = New TextBox With {.Name = "TextBox1", .Location = New Point(48, 20), .Size = New Size(330, 20)}
        Me.CheckBox5 = New CheckBox With {.Name = "CheckBox5", .Text = "Save Search", .AutoSize = True, .Location = New Point(384, 21)}
        Me.GroupBox5 = New GroupBox With {.Name = "GroupBox5", .Text = "Search Criteria", .Location = New Point(8, 84), .Size = New Size(470, 105), .Enabled = False}
        Me.Label3 = New Label With {.Name = "Label3", .Text = "Search Field", .Location = New Point(8, 23), .Size = New Size(100, 15)}
        Me.ComboBox2 = New ComboBox With {.Name = "ComboBox2", .Location = New Point(114, 20), .Size = New Size(200, 21)}
        Me.Label6 = New Label With {.Name = "Label6", .Text = "Minimum Hits", .AutoSize = True, .Location = New Point(320, 23), .Visible = False}
        Me.ComboBox4 = New ComboBox With {.Name = "ComboBox4", .Location = New Point(416, 20), .Size = New Size(50, 21), .Visible = False}
        Me.Label4 = New Label With {.Name = "Label4", .Text = "Compare Using", .Location = New Point(8, 50), .Size = New Size(100, 15)}
        Me.ComboBox1 = New ComboBox With {.Name = "ComboBox1", .Location = New Point(114, 47), .Size = New Size(200, 21)}
        Me.Label5 = New Label With {.Name = "Label5", .Text = "With Value Of", .Location = New Point(8, 77), .Size = New Size(100, 15)}
        Me.ComboBox3 = New ComboBox With {.Name = "ComboBox3", .Location = New Point(114, 74), .Size = New Size(200, 21)}
        Me.Button3 = New Button With {.Name = "Button3", .Text = "Add", .Location = New Point(320, 74), .Size = New Size(75, 23)}
        Me.GroupBox2 = New GroupBox With {.Name = "GroupBox2", .Text = "Search Items", .Location = New Point(8, 195), .Size = New Size(470, 178)}
        Me.DataGridView1 = New DataGridView With {.Name = "DataGridView1", .Location = New Point(8, 20), .Size = New Size(454, 150)}
        Me.GroupBox4 = New GroupBox With {.Name = "GroupBox4", .Text = "Search String", .Location = New Point(8, 379), .Size = New Size(470, 156)}
        Me.RichTextBox1 = New RichTextBox With {.Name = "RichTextBox1", .Location = New Point(8, 20), .Size = New Size(454, 80), .ContextMenuStrip = Me.ContextMenuStrip1}
        Me.Button7 = New Button With {.Name = "Button7", .Text = "(", .Location = New Point(8, 106), .Size = New Size(36, 23)}
        Me.Button8 = New Button With {.Name = "Button8", .Text = ")", .Location = New Point(50, 106), .Size = New Size(36, 23)}
        Me.Button9 = New Button With {.Name = "Button9", .Text = "AND", .Location = New Point(92, 106), .Size = New Size(44, 23)}
        Me.Button10 = New Button With {.Name = "Button10", .Text = "OR", .Location = New Point(142, 106), .Size = New Size(44, 23)}
        Me.Button11 = New Button With {.Name = "Button11", .Text = "NOT", .Location = New Point(192, 106), .Size = New Size(44, 23)}
        Me.ComboBox5 = New ComboBox With {.Name = "ComboBox5", .Location = New Point(242, 106), .Size = New Size(120, 21)}
        Me.Button6 = New Button With {.Name = "Button6", .Text = "Clear", .Location = New Point(368, 106), .Size = New Size(75, 23)}
        Me.Label7 = New Label With {.Name = "Label7", .Text = "Click an operator or drag it into the search string", .AutoSize = True, .Location = New Point(8, 138)}
        Me.GroupBox3 = New GroupBox With {.Name = "GroupBox3", .Text = "Default Operator", .Location = New Point(8, 541), .Size = New Size(220, 45)}
        Me.RadioButton4 = New RadioButton With {.Name = "RadioButton4", .Text = "AND", .Location = New Point(8, 21), .Size = New Size(48, 17)}
        Me.RadioButton5 = New RadioButton With {.Name = "RadioButton5", .Text = "OR", .Location = New Point(57, 21), .Size = New Size(41, 17), .Checked = True}
        Me.RadioButton6 = New RadioButton With {.Name = "RadioButton6", .Text = "NOT", .Location = New Point(99, 21), .Size = New Size(48, 17)}
        Me.GroupBox6 = New GroupBox With {.Name = "GroupBox6", .Text = "Previous Results", .Location = New Point(234, 541), .Size = New Size(365, 68)}
        Me.CheckBox1 = New CheckBox With {.Name = "CheckBox1", .Text = "Clear Previous Results", .AutoSize = True, .Location = New Point(8, 21)}
        Me.Label1 = New Label With {.Name = "Label1", .Text = "Combine with previous results", .AutoSize = True, .Location = New Point(8, 46)}
        Me.RadioButton1 = New RadioButton With {.Name = "RadioButton1", .Text = "AND", .Location = New Point(223, 44), .Size = New Size(48, 17)}
        Me.RadioButton2 = New RadioButton With {.Name = "RadioButton2", .Text = "OR", .Location = New Point(272, 44), .Size = New Size(41, 17)}
        Me.RadioButton3 = New RadioButton With {.Name = "RadioButton3", .Text = "NOT", .Location = New Point(314, 44), .Size = New Size(48, 17)}
        Me.CheckBox2 = New CheckBox With {.Name = "CheckBox2", .Text = "Include Placed", .AutoSize = True, .Location = New Point(8, 616), .Visible = False}
        Me.CheckBox3 = New CheckBox With {.Name = "CheckBox3", .Text = "Include Closed Vacancies", .AutoSize = True, .Location = New Point(134, 616), .Visible = False}
        Me.Button2 = New Button With {.Name = "Button2", .Text = "Run Search", .Location = New Point(370, 615), .Size = New Size(75, 23)}
        Me.Button1 = New Button With {.Name = "Button1", .Text = "Save", .Location = New Point(451, 615), .Size = New Size(75, 23)}
        Me.Button5 = New Button With {.Name = "Button5", .Text = "Delete", .Location = New Point(532, 615), .Size = New Size(75, 23)}
        Me.Button4 = New Button With {.Name = "Button4", .Text = "Close", .Location = New Point(613, 615), .Size = New Size(75, 23)}
        Me.GroupBox1.Controls.AddRange(New Control() {Me.Label2, Me.TextBox1, Me.CheckBox5})
        Me.GroupBox5.Controls.AddRange(New Control() {Me.Label3, Me.ComboBox2, Me.Label6, Me.ComboBox4, Me.Label4, Me.ComboBox1, Me.Label5, Me.ComboBox3, Me.Button3})
        Me.GroupBox2.Controls.AddRange(New Control() {Me.DataGridView1})
        Me.GroupBox4.Controls.AddRange(New Control() {Me.RichTextBox1, Me.Button7, Me.Button8, Me.Button9, Me.Button10, Me.Button11, Me.ComboBox5, Me.Button6, Me.Label7})
        Me.GroupBox3.Controls.AddRange(New Control() {Me.RadioButton4, Me.RadioButton5, Me.RadioButton6})
        Me.GroupBox6.Controls.AddRange(New Control() {Me.CheckBox1, Me.Label1, Me.RadioButton1, Me.RadioButton2, Me.RadioButton3})
        Me.Controls.AddRange(New Control() {Me.ToolStrip1, Me.GroupBox1, Me.GroupBox5, Me.GroupBox2, Me.GroupBox4, Me.GroupBox3, Me.GroupBox6, Me.CheckBox2, Me.CheckBox3, Me.Button2, Me.Button1, Me.Button5, Me.Button4})
        Me.ContextMenuStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripSeparator1, Me.ChangeAllANDsToORsToolStripMenuItem, Me.ChangeAllORsToANDsToolStripMenuItem})
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripButton10, Me.ToolStripButton4, Me.ToolStripButton5, Me.ToolStripButton6, Me.ToolStripButton8, Me.ToolStripButton7, Me.ToolStripDropDownButton1})
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New ToolStripItem() {Me.ToolStripMenuItem3, Me.AllHotListsToolStripMenuItem, Me.ToolStripSeparator2, Me.ToolStripMenuItem4, Me.ToolStripMenuItem2, Me.ToolStripSeparator3, Me.ToolStripMenuItem5, Me.TempsUnknownToolStripMenuItem, Me.ToolStripSeparator4, Me.ToolStripMenuItem6, Me.PreferredCompanyToolStripMenuItem, Me.CallOutcomesToolStripMenuItem})
        Me.CallOutcomesToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.Outcome1ToolStripMenuItem, Me.Outcome2ToolStripMenuItem, Me.Outcome3ToolStripMenuItem, Me.Outcome4ToolStripMenuItem, Me.Outcome5ToolStripMenuItem, Me.Outcome6ToolStripMenuItem, Me.Outcome7ToolStripMenuItem, Me.Outcome8ToolStripMenuItem})
        Me.ClientSize = New Size(702, 646)
        Me.Name = "AddSearch"
        Me.Text = "Search"
    End Sub
End Class
