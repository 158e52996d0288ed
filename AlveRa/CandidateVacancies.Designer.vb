<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CandidateVacancies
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
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SetStatusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MessageSentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PendingDecisionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotInterestedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NoResponseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FeedbackRequestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FeedbackReminderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OOOCallBackToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.VerbalPresentationPendingDecisionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmailPresentationPendingDecisionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddedToClientListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 239)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(483, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(468, 17)
        Me.ToolStripStatusLabel2.Spring = True
        Me.ToolStripStatusLabel2.Text = "Drag in Vacancies. Right click to change Status."
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton3, Me.ToolStripButton2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(483, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = My.Resources.Resources.add_16
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(118, 22)
        Me.ToolStripButton1.Text = "Add to Client List"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Image = My.Resources.Resources.add_16
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(121, 22)
        Me.ToolStripButton3.Text = "Add to Longlisted"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Image = My.Resources.Resources.delete_16
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(116, 22)
        Me.ToolStripButton2.Text = "Remove Vacancy"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 25)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(483, 214)
        Me.DataGridView1.TabIndex = 2
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetStatusToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(181, 48)
        '
        'SetStatusToolStripMenuItem
        '
        Me.SetStatusToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MessageSentToolStripMenuItem, Me.PendingDecisionToolStripMenuItem, Me.NotInterestedToolStripMenuItem, Me.NoResponseToolStripMenuItem, Me.FeedbackRequestToolStripMenuItem, Me.FeedbackReminderToolStripMenuItem, Me.VerbalPresentationPendingDecisionToolStripMenuItem, Me.EmailPresentationPendingDecisionToolStripMenuItem, Me.AddedToClientListToolStripMenuItem, Me.OOOCallBackToolStripMenuItem})
        Me.SetStatusToolStripMenuItem.Name = "SetStatusToolStripMenuItem"
        Me.SetStatusToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.SetStatusToolStripMenuItem.Text = "Set Status"
        '
        'MessageSentToolStripMenuItem
        '
        Me.MessageSentToolStripMenuItem.Name = "MessageSentToolStripMenuItem"
        Me.MessageSentToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.MessageSentToolStripMenuItem.Text = "Added"
        '
        'PendingDecisionToolStripMenuItem
        '
        Me.PendingDecisionToolStripMenuItem.Name = "PendingDecisionToolStripMenuItem"
        Me.PendingDecisionToolStripMenuItem.Size = New System.Drawing.Size(278, 22)
        Me.PendingDecisionToolStripMenuItem.Text = "Contacted - Pending Response"
        '
        'NotInterestedToolStripMenuItem
        '
        Me.NotInterestedToolStripMenuItem.Name = "NotInterestedToolStripMenuItem"
        Me.NotInterestedToolStripMenuItem.Size = New System.Drawing.Size(278, 22)
        Me.NotInterestedToolStripMenuItem.Text = "Repeat Contact - Pending Response"
        '
        'NoResponseToolStripMenuItem
        '
        Me.NoResponseToolStripMenuItem.Name = "NoResponseToolStripMenuItem"
        Me.NoResponseToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.NoResponseToolStripMenuItem.Text = "No Response"
        '
        'FeedbackRequestToolStripMenuItem
        '
        Me.FeedbackRequestToolStripMenuItem.Name = "FeedbackRequestToolStripMenuItem"
        Me.FeedbackRequestToolStripMenuItem.Size = New System.Drawing.Size(278, 22)
        Me.FeedbackRequestToolStripMenuItem.Text = "Not Interested"
        '
        'FeedbackReminderToolStripMenuItem
        '
        Me.FeedbackReminderToolStripMenuItem.Name = "FeedbackReminderToolStripMenuItem"
        Me.FeedbackReminderToolStripMenuItem.Size = New System.Drawing.Size(278, 22)
        Me.FeedbackReminderToolStripMenuItem.Text = "Booked for Presentation"
        '
        'OOOCallBackToolStripMenuItem
        '
        Me.OOOCallBackToolStripMenuItem.Name = "OOOCallBackToolStripMenuItem"
        Me.OOOCallBackToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.OOOCallBackToolStripMenuItem.Text = "O.O.O Call Back"
        '
        'VerbalPresentationPendingDecisionToolStripMenuItem
        '
        Me.VerbalPresentationPendingDecisionToolStripMenuItem.Name = "VerbalPresentationPendingDecisionToolStripMenuItem"
        Me.VerbalPresentationPendingDecisionToolStripMenuItem.Size = New System.Drawing.Size(278, 22)
        Me.VerbalPresentationPendingDecisionToolStripMenuItem.Text = "Verbal Presentation - Pending Decision"
        '
        'EmailPresentationPendingDecisionToolStripMenuItem
        '
        Me.EmailPresentationPendingDecisionToolStripMenuItem.Name = "EmailPresentationPendingDecisionToolStripMenuItem"
        Me.EmailPresentationPendingDecisionToolStripMenuItem.Size = New System.Drawing.Size(278, 22)
        Me.EmailPresentationPendingDecisionToolStripMenuItem.Text = "Email Presentation - Pending Decision"
        '
        'AddedToClientListToolStripMenuItem
        '
        Me.AddedToClientListToolStripMenuItem.Name = "AddedToClientListToolStripMenuItem"
        Me.AddedToClientListToolStripMenuItem.Size = New System.Drawing.Size(278, 22)
        Me.AddedToClientListToolStripMenuItem.Text = "Added to Client List"
        '
        'CandidateVacancies
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(483, 261)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "CandidateVacancies"
        Me.Text = "CandidateVacancies"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents BindingSource1 As BindingSource
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents ToolStripButton2 As ToolStripButton
    Friend WithEvents ToolStripStatusLabel2 As ToolStripStatusLabel
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents SetStatusToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MessageSentToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PendingDecisionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NotInterestedToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripButton3 As ToolStripButton
    Friend WithEvents NoResponseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FeedbackRequestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FeedbackReminderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OOOCallBackToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerbalPresentationPendingDecisionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EmailPresentationPendingDecisionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AddedToClientListToolStripMenuItem As ToolStripMenuItem
End Class
