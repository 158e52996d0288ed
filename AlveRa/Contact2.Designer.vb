<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Contact2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.KryptonSplitContainer1 = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.OutlookPanelEx3 = New Owf.Controls.OutlookPanelEx()
        Me.KryptonSplitContainer2 = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.OutlookPanelEx1 = New Owf.Controls.OutlookPanelEx()
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl()
        Me.SuspendLayout()
        Me.KryptonSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonSplitContainer1.Name = "KryptonSplitContainer1"
        Me.KryptonSplitContainer1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.KryptonSplitContainer1.Panel1.Controls.Add(Me.OutlookPanelEx3)
        Me.KryptonSplitContainer1.Panel2.Controls.Add(Me.KryptonSplitContainer2)
        Me.KryptonSplitContainer1.Size = New System.Drawing.Size(1180, 729)
        Me.KryptonSplitContainer1.SplitterDistance = 150
        Me.OutlookPanelEx3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.OutlookPanelEx3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OutlookPanelEx3.HeaderColor1 = System.Drawing.Color.WhiteSmoke
        Me.OutlookPanelEx3.HeaderColor2 = System.Drawing.Color.WhiteSmoke
        Me.OutlookPanelEx3.HeaderHeight = 35
        Me.OutlookPanelEx3.Name = "OutlookPanelEx3"
        Me.KryptonSplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonSplitContainer2.Name = "KryptonSplitContainer2"
        Me.KryptonSplitContainer2.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.KryptonSplitContainer2.Panel1.Controls.Add(Me.OutlookPanelEx1)
        Me.KryptonSplitContainer2.Panel2.Controls.Add(Me.TabControl1)
        Me.KryptonSplitContainer2.Size = New System.Drawing.Size(1026, 729)
        Me.KryptonSplitContainer2.SplitterDistance = 610
        Me.OutlookPanelEx1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.OutlookPanelEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OutlookPanelEx1.HeaderColor1 = System.Drawing.Color.WhiteSmoke
        Me.OutlookPanelEx1.HeaderColor2 = System.Drawing.Color.WhiteSmoke
        Me.OutlookPanelEx1.HeaderHeight = 20
        Me.OutlookPanelEx1.HeaderText = "Personal"
        Me.OutlookPanelEx1.Name = "OutlookPanelEx1"
        Me.TabControl1.Appearance = Crownwood.DotNetMagic.Controls.VisualAppearance.MultiDocument
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Style = Crownwood.DotNetMagic.Common.VisualStyle.IDE
        Me.TabControl1.TextTips = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1180, 729)
        Me.Controls.Add(Me.KryptonSplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Contact2"
        Me.Text = "Contact2"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents KryptonSplitContainer1 As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Private WithEvents KryptonSplitContainer2 As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents OutlookPanelEx3 As Owf.Controls.OutlookPanelEx
    Friend WithEvents OutlookPanelEx1 As Owf.Controls.OutlookPanelEx
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
End Class
