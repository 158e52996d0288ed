<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class TilesView
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.BackButton = New System.Windows.Forms.ToolStripButton()
        Me.ForwardButton = New System.Windows.Forms.ToolStripButton()
        Me.WeekLabel = New System.Windows.Forms.ToolStripLabel()
        Me.BookButton = New System.Windows.Forms.ToolStripButton()
        Me.RequestButton = New System.Windows.Forms.ToolStripButton()
        Me.FindButton = New System.Windows.Forms.ToolStripButton()
        Me.RefreshButton = New System.Windows.Forms.ToolStripButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackButton, Me.ForwardButton, Me.WeekLabel, Me.BookButton, Me.RequestButton, Me.FindButton, Me.RefreshButton})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1000, 25)
        '
        'BackButton
        '
        Me.BackButton.Image = My.Resources.Resources.arrow_back_161
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Text = "Week Back"
        '
        'ForwardButton
        '
        Me.ForwardButton.Image = My.Resources.Resources.arrow_forward_16
        Me.ForwardButton.Name = "ForwardButton"
        Me.ForwardButton.Text = "Week Forward"
        '
        'WeekLabel
        '
        Me.WeekLabel.Name = "WeekLabel"
        '
        'BookButton
        '
        Me.BookButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BookButton.Name = "BookButton"
        Me.BookButton.Text = "Book Selected Days"
        '
        'RequestButton
        '
        Me.RequestButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.RequestButton.Name = "RequestButton"
        Me.RequestButton.Text = "New Booking Request"
        '
        'FindButton
        '
        Me.FindButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.FindButton.Name = "FindButton"
        Me.FindButton.Text = "Find Temps"
        '
        'RefreshButton
        '
        Me.RefreshButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.RefreshButton.Name = "RefreshButton"
        Me.RefreshButton.Text = "Refresh"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 7
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 25)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1000, 575)
        '
        'TilesView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 600)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "TilesView"
        Me.Text = "ClientView"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents BackButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ForwardButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents WeekLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BookButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RequestButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FindButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RefreshButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
