<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ListCandidates3
    Inherits System.Windows.Forms.Form

    Friend WithEvents CandidatesPresentedToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents ToolStripButton5 As ToolStripButton
    Friend WithEvents Button4 As Button
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents AddSelectedToNamedListToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RefreshShortListToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As ContextMenuStrip
    Friend WithEvents InsertDateTimeAtTopToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InsertDateTimeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CandidateDetailsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents WorkNoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MobileNoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SubLocationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BindingSource3 As BindingSource
    Private WithEvents CheckBox12 As CheckBox
    Friend WithEvents EMailClientToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EMailCandidateToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ContextMenuStrip3 As ContextMenuStrip
    Friend WithEvents ShowHelpDocumentToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents ShowConsolidatedNotesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton5 As ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItem10 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As ToolStripMenuItem
    Friend WithEvents ToolStripButton6 As ToolStripButton
    Friend WithEvents ToolStripButton7 As ToolStripButton
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents ToolStripDropDownButton6 As ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItem12 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem17 As ToolStripMenuItem
    Friend WithEvents CancelFilterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStrip2 As ToolStrip
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Button5 As Button
    Friend WithEvents LinkLabel2 As LinkLabel
    Friend WithEvents Label2 As Label

    Private components As System.ComponentModel.IContainer
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents ToolStripButton3 As ToolStripButton
    Friend WithEvents ToolStripButton2 As ToolStripButton
    Friend WithEvents ToolStripDropDownButton3 As ToolStripDropDownButton
    Friend WithEvents ToolStripDropDownButton2 As ToolStripDropDownButton
    Friend WithEvents ToolStripButton4 As ToolStripButton
    Friend WithEvents ToolStripDropDownButton1 As ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As ToolStripMenuItem
    Friend WithEvents ToClipboardToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As ToolStripMenuItem
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button1 As Button

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BindingSource1 = New BindingSource(Me.components)
        Me.BindingSource2 = New BindingSource(Me.components)
        Me.BindingSource3 = New BindingSource(Me.components)
        Me.ContextMenuStrip3 = New ContextMenuStrip()
        Me.ContextMenuStrip1 = New ContextMenuStrip()
        Me.CandidateDetailsToolStripMenuItem = New ToolStripMenuItem("Candidate Details")
        Me.WorkNoToolStripMenuItem = New ToolStripMenuItem("Work No")
        Me.MobileNoToolStripMenuItem = New ToolStripMenuItem("Mobile No")
        Me.SubLocationToolStripMenuItem = New ToolStripMenuItem("Sub Location")
        Me.AddSelectedToNamedListToolStripMenuItem = New ToolStripMenuItem("Add Selected To Named List")
        Me.RefreshShortListToolStripMenuItem = New ToolStripMenuItem("Refresh Short List")
        Me.EMailClientToolStripMenuItem = New ToolStripMenuItem("E-Mail Interview To Client")
        Me.EMailCandidateToolStripMenuItem = New ToolStripMenuItem("E-Mail Interview To Candidate")
        Me.ShowConsolidatedNotesToolStripMenuItem = New ToolStripMenuItem("Show Consolidated Notes")
        Me.ShowHelpDocumentToolStripMenuItem = New ToolStripMenuItem("Show Help Document")
        Me.ContextMenuStrip2 = New ContextMenuStrip()
        Me.InsertDateTimeAtTopToolStripMenuItem = New ToolStripMenuItem("Insert Date/Time At Top")
        Me.InsertDateTimeToolStripMenuItem = New ToolStripMenuItem("Insert Date/Time")
        Me.ToolStrip1 = New ToolStrip With {.Name = "ToolStrip1", .Dock = DockStyle.Top}
        Me.ToolStripButton1 = New ToolStripButton("Interview")
        Me.ToolStripButton3 = New ToolStripButton("Candidate")
        Me.ToolStripButton2 = New ToolStripButton("Remove")
        Me.ToolStripSeparator9 = New ToolStripSeparator()
        Me.ToolStripDropDownButton3 = New ToolStripDropDownButton("E-Mail")
        Me.ToolStripButton7 = New ToolStripButton("SMS")
        Me.ToolStripSeparator10 = New ToolStripSeparator()
        Me.ToolStripDropDownButton2 = New ToolStripDropDownButton("Summary")
        Me.ToolStripButton4 = New ToolStripButton("Print")
        Me.ToolStripSeparator11 = New ToolStripSeparator()
        Me.ToolStripDropDownButton1 = New ToolStripDropDownButton("View")
        Me.ToolStripButton5 = New ToolStripButton("Columns")
        Me.ToolStripDropDownButton6 = New ToolStripDropDownButton("Filter")
        Me.ToolStripSeparator12 = New ToolStripSeparator()
        Me.ToolStripDropDownButton5 = New ToolStripDropDownButton("Named Lists")
        Me.ToolStripButton6 = New ToolStripButton("From List")
        Me.ToolStripMenuItem1 = New ToolStripMenuItem("Auto Size Columns")
        Me.ToolStripMenuItem2 = New ToolStripMenuItem("Fill Columns")
        Me.ToolStripMenuItem3 = New ToolStripMenuItem("Short Summary")
        Me.ToolStripMenuItem4 = New ToolStripMenuItem("Full Summary")
        Me.ToolStripMenuItem5 = New ToolStripMenuItem("Word Summary")
        Me.ToClipboardToolStripMenuItem = New ToolStripMenuItem("To Clipboard")
        Me.CandidatesPresentedToolStripMenuItem = New ToolStripMenuItem("Candidates Presented")
        Me.ToolStripMenuItem6 = New ToolStripMenuItem("CVs To Client")
        Me.ToolStripMenuItem7 = New ToolStripMenuItem("E-Mail Candidates")
        Me.ToolStripMenuItem8 = New ToolStripMenuItem("E-Mail Client")
        Me.ToolStripMenuItem9 = New ToolStripMenuItem("Send Job Spec")
        Me.ToolStripMenuItem10 = New ToolStripMenuItem("New Named List")
        Me.ToolStripMenuItem11 = New ToolStripMenuItem("Add To Named List")
        Me.ToolStripMenuItem12 = New ToolStripMenuItem("Interested")
        Me.ToolStripMenuItem13 = New ToolStripMenuItem("Not Interested")
        Me.ToolStripMenuItem14 = New ToolStripMenuItem("Withdrawn")
        Me.ToolStripMenuItem15 = New ToolStripMenuItem("Rejected")
        Me.ToolStripMenuItem16 = New ToolStripMenuItem("Rejected Offer")
        Me.ToolStripMenuItem17 = New ToolStripMenuItem("Offered")
        Me.CancelFilterToolStripMenuItem = New ToolStripMenuItem("Cancel Filter")
        Me.ToolStrip2 = New ToolStrip With {.Name = "ToolStrip2"}
        Me.Panel1 = New Panel With {.Name = "Panel1", .Size = New Size(962, 239), .Dock = DockStyle.Bottom}
        Me.CheckBox2 = New CheckBox With {.Name = "CheckBox2", .Text = "Interested", .AutoSize = True, .Location = New Point(8, 9), .Tag = "0"}
        Me.CheckBox3 = New CheckBox With {.Name = "CheckBox3", .Text = "Not Interested", .AutoSize = True, .Location = New Point(106, 9), .Tag = "1"}
        Me.CheckBox10 = New CheckBox With {.Name = "CheckBox10", .Text = "To Be Arranged", .AutoSize = True, .Location = New Point(232, 9), .Tag = "9"}
        Me.CheckBox6 = New CheckBox With {.Name = "CheckBox6", .Text = "Offered", .AutoSize = True, .Location = New Point(358, 9), .Tag = "2"}
        Me.CheckBox8 = New CheckBox With {.Name = "CheckBox8", .Text = "Accepted", .AutoSize = True, .Location = New Point(435, 9), .Tag = "3"}
        Me.CheckBox7 = New CheckBox With {.Name = "CheckBox7", .Text = "Rejected Offer", .AutoSize = True, .Location = New Point(519, 9), .Tag = "6"}
        Me.CheckBox9 = New CheckBox With {.Name = "CheckBox9", .Text = "Rejected", .AutoSize = True, .Location = New Point(8, 32), .Tag = "5"}
        Me.CheckBox5 = New CheckBox With {.Name = "CheckBox5", .Text = "Withdrawn", .AutoSize = True, .Location = New Point(92, 32), .Tag = "4"}
        Me.CheckBox1 = New CheckBox With {.Name = "CheckBox1", .Text = "On Hold", .AutoSize = True, .Location = New Point(183, 32), .Tag = "12"}
        Me.CheckBox11 = New CheckBox With {.Name = "CheckBox11", .Text = "Is Source", .AutoSize = True, .Location = New Point(260, 32)}
        Me.CheckBox12 = New CheckBox With {.Name = "CheckBox12", .Text = "Replacement Needed", .AutoSize = True, .Location = New Point(351, 32)}
        Me.CheckBox4 = New CheckBox With {.Name = "CheckBox4", .Text = "CV Sent", .AutoSize = True, .Location = New Point(8, 55)}
        Me.TextBox1 = New TextBox With {.Name = "TextBox1", .Location = New Point(85, 54), .Size = New Size(90, 20)}
        Me.Button2 = New Button With {.Name = "Button2", .Text = "CV Sent Date", .Location = New Point(181, 54), .Size = New Size(95, 23)}
        Me.Button5 = New Button With {.Name = "Button5", .Text = "Clear CV Sent", .Location = New Point(282, 54), .Size = New Size(95, 23)}
        Me.LinkLabel2 = New LinkLabel With {.Name = "LinkLabel2", .Text = "CV Sent Today", .AutoSize = True, .Location = New Point(383, 57)}
        Me.TextBox2 = New TextBox With {.Name = "TextBox2", .Location = New Point(85, 83), .Size = New Size(90, 20)}
        Me.Button3 = New Button With {.Name = "Button3", .Text = "Start Date", .Location = New Point(181, 83), .Size = New Size(95, 23)}
        Me.Button1 = New Button With {.Name = "Button1", .Text = "Placed", .Location = New Point(282, 83), .Size = New Size(95, 23)}
        Me.Button4 = New Button With {.Name = "Button4", .Text = "Offer", .Location = New Point(383, 83), .Size = New Size(95, 23)}
        Me.Label2 = New Label With {.Name = "Label2", .Text = "Notes", .AutoSize = True, .Location = New Point(8, 115)}
        Me.LinkLabel1 = New LinkLabel With {.Name = "LinkLabel1", .Text = "Delete Interview", .AutoSize = True, .Location = New Point(515, 115)}
        Me.RichTextBox1 = New RichTextBox With {.Name = "RichTextBox1", .Location = New Point(8, 131), .Size = New Size(500, 100), .ContextMenuStrip = Me.ContextMenuStrip2}
        Me.DataGridView2 = New DataGridView With {.Name = "DataGridView2", .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .Location = New Point(514, 131), .Size = New Size(440, 100)}
        Me.DataGridView1 = New DataGridView With {.Name = "DataGridView1", .ContextMenuStrip = Me.ContextMenuStrip1, .AllowDrop = True, .Dock = DockStyle.Fill}
        Me.Panel1.Controls.AddRange(New Control() {Me.CheckBox2, Me.CheckBox3, Me.CheckBox10, Me.CheckBox6, Me.CheckBox8, Me.CheckBox7, Me.CheckBox9, Me.CheckBox5, Me.CheckBox1, Me.CheckBox11, Me.CheckBox12, Me.CheckBox4, Me.TextBox1, Me.Button2, Me.Button5, Me.LinkLabel2, Me.TextBox2, Me.Button3, Me.Button1, Me.Button4, Me.Label2, Me.LinkLabel1, Me.RichTextBox1, Me.DataGridView2})
        Me.Controls.AddRange(New Control() {Me.DataGridView1, Me.Panel1, Me.ToolStrip1})
        Me.ContextMenuStrip1.Items.AddRange(New ToolStripItem() {Me.CandidateDetailsToolStripMenuItem, Me.WorkNoToolStripMenuItem, Me.MobileNoToolStripMenuItem, Me.SubLocationToolStripMenuItem, Me.AddSelectedToNamedListToolStripMenuItem, Me.RefreshShortListToolStripMenuItem, Me.EMailClientToolStripMenuItem, Me.EMailCandidateToolStripMenuItem, Me.ShowConsolidatedNotesToolStripMenuItem, Me.ShowHelpDocumentToolStripMenuItem})
        Me.ContextMenuStrip2.Items.AddRange(New ToolStripItem() {Me.InsertDateTimeAtTopToolStripMenuItem, Me.InsertDateTimeToolStripMenuItem})
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton3, Me.ToolStripButton2, Me.ToolStripSeparator9, Me.ToolStripDropDownButton3, Me.ToolStripButton7, Me.ToolStripSeparator10, Me.ToolStripDropDownButton2, Me.ToolStripButton4, Me.ToolStripSeparator11, Me.ToolStripDropDownButton1, Me.ToolStripButton5, Me.ToolStripDropDownButton6, Me.ToolStripSeparator12, Me.ToolStripDropDownButton5, Me.ToolStripButton6})
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
        Me.ToolStripDropDownButton2.DropDownItems.AddRange(New ToolStripItem() {Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToClipboardToolStripMenuItem, Me.CandidatesPresentedToolStripMenuItem})
        Me.ToolStripDropDownButton3.DropDownItems.AddRange(New ToolStripItem() {Me.ToolStripMenuItem6, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ToolStripMenuItem9})
        Me.ToolStripDropDownButton5.DropDownItems.AddRange(New ToolStripItem() {Me.ToolStripMenuItem10, Me.ToolStripMenuItem11})
        Me.ToolStripDropDownButton6.DropDownItems.AddRange(New ToolStripItem() {Me.ToolStripMenuItem12, Me.ToolStripMenuItem13, Me.ToolStripMenuItem14, Me.ToolStripMenuItem15, Me.ToolStripMenuItem16, Me.ToolStripMenuItem17, Me.CancelFilterToolStripMenuItem})
        Me.ClientSize = New Size(960, 640)
        Me.Name = "ListCandidates3"
        Me.Text = "Shortlist"
    End Sub
End Class
