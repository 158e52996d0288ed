<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Availability2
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NavigateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MonthForwardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MonthBackToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClearSelectedDayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AvailableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AvailableAMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AvailablePMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AvailableNTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AvailableLDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AvailableALLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AvailableNIGHTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.UnavailableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PublicHolidayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HolidayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SickToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CancelBookingOnSelectedDayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnterNewEndDateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Location = New System.Drawing.Point(18, 43)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(848, 429)
        Me.Panel1.TabIndex = 2
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NavigateToolStripMenuItem, Me.ToolStripSeparator3, Me.ClearSelectedDayToolStripMenuItem, Me.AvailableToolStripMenuItem, Me.AvailableAMToolStripMenuItem, Me.AvailablePMToolStripMenuItem, Me.AvailableNTToolStripMenuItem, Me.AvailableLDToolStripMenuItem, Me.AvailableALLToolStripMenuItem, Me.AvailableNIGHTToolStripMenuItem, Me.ToolStripSeparator1, Me.UnavailableToolStripMenuItem, Me.PublicHolidayToolStripMenuItem, Me.HolidayToolStripMenuItem, Me.SickToolStripMenuItem, Me.ToolStripSeparator2, Me.CancelBookingOnSelectedDayToolStripMenuItem, Me.ToolStripMenuItem1, Me.EnterNewEndDateToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(358, 534)
        '
        'NavigateToolStripMenuItem
        '
        Me.NavigateToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MonthForwardToolStripMenuItem, Me.MonthBackToolStripMenuItem})
        Me.NavigateToolStripMenuItem.Image = My.Resources.Resources.Calendar_scheduleHS
        Me.NavigateToolStripMenuItem.Name = "NavigateToolStripMenuItem"
        Me.NavigateToolStripMenuItem.Size = New System.Drawing.Size(357, 32)
        Me.NavigateToolStripMenuItem.Text = "Navigate"
        '
        'MonthForwardToolStripMenuItem
        '
        Me.MonthForwardToolStripMenuItem.Image = My.Resources.Resources.NavForward
        Me.MonthForwardToolStripMenuItem.Name = "MonthForwardToolStripMenuItem"
        Me.MonthForwardToolStripMenuItem.Size = New System.Drawing.Size(234, 34)
        Me.MonthForwardToolStripMenuItem.Text = "Month forward"
        '
        'MonthBackToolStripMenuItem
        '
        Me.MonthBackToolStripMenuItem.Image = My.Resources.Resources.NavBack
        Me.MonthBackToolStripMenuItem.Name = "MonthBackToolStripMenuItem"
        Me.MonthBackToolStripMenuItem.Size = New System.Drawing.Size(234, 34)
        Me.MonthBackToolStripMenuItem.Text = "Month back"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(354, 6)
        '
        'ClearSelectedDayToolStripMenuItem
        '
        Me.ClearSelectedDayToolStripMenuItem.Image = My.Resources.Resources.delete_16
        Me.ClearSelectedDayToolStripMenuItem.Name = "ClearSelectedDayToolStripMenuItem"
        Me.ClearSelectedDayToolStripMenuItem.Size = New System.Drawing.Size(357, 32)
        Me.ClearSelectedDayToolStripMenuItem.Text = "Clear Availability (Not Bookings)"
        '
        'AvailableToolStripMenuItem
        '
        Me.AvailableToolStripMenuItem.Image = My.Resources.Resources.TaskHS
        Me.AvailableToolStripMenuItem.Name = "AvailableToolStripMenuItem"
        Me.AvailableToolStripMenuItem.Size = New System.Drawing.Size(357, 32)
        Me.AvailableToolStripMenuItem.Text = "Available"
        '
        'AvailableAMToolStripMenuItem
        '
        Me.AvailableAMToolStripMenuItem.Image = My.Resources.Resources.TaskHS
        Me.AvailableAMToolStripMenuItem.Name = "AvailableAMToolStripMenuItem"
        Me.AvailableAMToolStripMenuItem.Size = New System.Drawing.Size(357, 32)
        Me.AvailableAMToolStripMenuItem.Text = "Available-AM"
        '
        'AvailablePMToolStripMenuItem
        '
        Me.AvailablePMToolStripMenuItem.Image = My.Resources.Resources.TaskHS
        Me.AvailablePMToolStripMenuItem.Name = "AvailablePMToolStripMenuItem"
        Me.AvailablePMToolStripMenuItem.Size = New System.Drawing.Size(357, 32)
        Me.AvailablePMToolStripMenuItem.Text = "Available-PM"
        '
        'AvailableNTToolStripMenuItem
        '
        Me.AvailableNTToolStripMenuItem.Image = My.Resources.Resources.TaskHS
        Me.AvailableNTToolStripMenuItem.Name = "AvailableNTToolStripMenuItem"
        Me.AvailableNTToolStripMenuItem.Size = New System.Drawing.Size(357, 32)
        Me.AvailableNTToolStripMenuItem.Text = "Available-NT"
        '
        'AvailableLDToolStripMenuItem
        '
        Me.AvailableLDToolStripMenuItem.Image = My.Resources.Resources.TaskHS
        Me.AvailableLDToolStripMenuItem.Name = "AvailableLDToolStripMenuItem"
        Me.AvailableLDToolStripMenuItem.Size = New System.Drawing.Size(357, 32)
        Me.AvailableLDToolStripMenuItem.Text = "Available-LD"
        '
        'AvailableALLToolStripMenuItem
        '
        Me.AvailableALLToolStripMenuItem.Image = My.Resources.Resources.TaskHS
        Me.AvailableALLToolStripMenuItem.Name = "AvailableALLToolStripMenuItem"
        Me.AvailableALLToolStripMenuItem.Size = New System.Drawing.Size(357, 32)
        Me.AvailableALLToolStripMenuItem.Text = "Available-ALL"
        '
        'AvailableNIGHTToolStripMenuItem
        '
        Me.AvailableNIGHTToolStripMenuItem.Image = My.Resources.Resources.TaskHS
        Me.AvailableNIGHTToolStripMenuItem.Name = "AvailableNIGHTToolStripMenuItem"
        Me.AvailableNIGHTToolStripMenuItem.Size = New System.Drawing.Size(357, 32)
        Me.AvailableNIGHTToolStripMenuItem.Text = "Available-NIGHT"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(354, 6)
        '
        'UnavailableToolStripMenuItem
        '
        Me.UnavailableToolStripMenuItem.Name = "UnavailableToolStripMenuItem"
        Me.UnavailableToolStripMenuItem.Size = New System.Drawing.Size(357, 32)
        Me.UnavailableToolStripMenuItem.Text = "Unavailable"
        '
        'PublicHolidayToolStripMenuItem
        '
        Me.PublicHolidayToolStripMenuItem.Name = "PublicHolidayToolStripMenuItem"
        Me.PublicHolidayToolStripMenuItem.Size = New System.Drawing.Size(357, 32)
        Me.PublicHolidayToolStripMenuItem.Text = "Public Holiday"
        '
        'HolidayToolStripMenuItem
        '
        Me.HolidayToolStripMenuItem.Name = "HolidayToolStripMenuItem"
        Me.HolidayToolStripMenuItem.Size = New System.Drawing.Size(357, 32)
        Me.HolidayToolStripMenuItem.Text = "Holiday"
        '
        'SickToolStripMenuItem
        '
        Me.SickToolStripMenuItem.Image = My.Resources.Resources.add_16
        Me.SickToolStripMenuItem.Name = "SickToolStripMenuItem"
        Me.SickToolStripMenuItem.Size = New System.Drawing.Size(357, 32)
        Me.SickToolStripMenuItem.Text = "Sick"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(354, 6)
        '
        'CancelBookingOnSelectedDayToolStripMenuItem
        '
        Me.CancelBookingOnSelectedDayToolStripMenuItem.Image = My.Resources.Resources.delete_16
        Me.CancelBookingOnSelectedDayToolStripMenuItem.Name = "CancelBookingOnSelectedDayToolStripMenuItem"
        Me.CancelBookingOnSelectedDayToolStripMenuItem.Size = New System.Drawing.Size(357, 32)
        Me.CancelBookingOnSelectedDayToolStripMenuItem.Text = "Cancel Booking On Selected Day"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = My.Resources.Resources.Calendar_scheduleHS
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(357, 32)
        Me.ToolStripMenuItem1.Text = "Make this the last day of Booking"
        '
        'EnterNewEndDateToolStripMenuItem
        '
        Me.EnterNewEndDateToolStripMenuItem.Image = My.Resources.Resources.Calendar_scheduleHS
        Me.EnterNewEndDateToolStripMenuItem.Name = "EnterNewEndDateToolStripMenuItem"
        Me.EnterNewEndDateToolStripMenuItem.Size = New System.Drawing.Size(357, 32)
        Me.EnterNewEndDateToolStripMenuItem.Text = "Enter new End date"
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Image = My.Resources.Resources.arrow_back_161
        Me.Button1.Location = New System.Drawing.Point(20, 5)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(45, 34)
        Me.Button1.TabIndex = 3
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button2.Image = My.Resources.Resources.arrow_forward_16
        Me.Button2.Location = New System.Drawing.Point(82, 5)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(45, 34)
        Me.Button2.TabIndex = 4
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.Image = My.Resources.Resources.Delete
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(687, 5)
        Me.Button3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(178, 34)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "    Delete Booking"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Availability2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 491)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Panel1)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "Availability2"
        Me.Text = "Availability"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ClearSelectedDayToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AvailableToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AvailableAMToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AvailablePMToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UnavailableToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PublicHolidayToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HolidayToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SickToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CancelBookingOnSelectedDayToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AvailableNTToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents AvailableLDToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AvailableALLToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AvailableNIGHTToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents EnterNewEndDateToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NavigateToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MonthForwardToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MonthBackToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
End Class
