<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Certifications
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.components = New System.ComponentModel.Container()
        Me.BindingSource1 = New BindingSource(Me.components)
        Me.DataGridView1 = New DataGridView With {.Name = "DataGridView1", .Location = New Point(12, 12), .Size = New Size(508, 278), .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        Me.Button2 = New Button With {.Name = "Button2", .Text = "Close", .DialogResult = DialogResult.Cancel, .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right, .Location = New Point(445, 297), .Size = New Size(75, 23)}
        Me.CancelButton = Me.Button2
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(532, 332)
        Me.Controls.AddRange(New Control() {Me.DataGridView1, Me.Button2})
        Me.Name = "Certifications"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Certificates and Clearances"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents BindingSource1 As BindingSource
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Button2 As Button
End Class
