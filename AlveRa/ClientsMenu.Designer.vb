<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ClientsMenu
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.TreeView1 = New System.Windows.Forms.TreeView With {.Name = "TreeView1", .Dock = DockStyle.Fill, .BorderStyle = BorderStyle.None, .Font = New Font("Segoe UI", 9.75!), .FullRowSelect = True, .HideSelection = False, .ItemHeight = 24, .ShowLines = False, .TabIndex = 0}
        Me.SuspendLayout()
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(220, 400)
        Me.Controls.AddRange(New Control() {Me.TreeView1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "ClientsMenu"
        Me.Text = "Clients"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
End Class
