<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class EnterSkills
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
        Me.Column1 = New DataGridViewTextBoxColumn With {.Name = "Column1", .HeaderText = "Skill", .DataPropertyName = "Skill", .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill}
        Me.Column2 = New DataGridViewComboBoxColumn With {.Name = "Column2", .HeaderText = "Sector", .DataPropertyName = "SectorId", .DisplayMember = "Sector", .ValueMember = "SectorId", .Width = 160}
        Me.DataGridView1 = New DataGridView With {.Name = "DataGridView1", .Location = New Point(12, 12), .Size = New Size(428, 378), .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right, .AutoGenerateColumns = False}
        Me.DataGridView1.Columns.AddRange(New DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.Button2 = New Button With {.Name = "Button2", .Text = "Close", .DialogResult = DialogResult.Cancel, .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right, .Location = New Point(365, 397), .Size = New Size(75, 23)}
        Me.CancelButton = Me.Button2
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(452, 432)
        Me.Controls.AddRange(New Control() {Me.DataGridView1, Me.Button2})
        Me.Name = "EnterSkills"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Skills"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents BindingSource1 As BindingSource
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewComboBoxColumn
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Button2 As Button
End Class
