<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LanguageLevel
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
        Me.Label1 = New Label With {.Name = "Label1", .AutoSize = True, .Location = New Point(12, 15)}
        Me.ComboBox1 = New ComboBox With {.Name = "ComboBox1", .Location = New Point(110, 12), .Size = New Size(150, 21)}
        Me.Button1 = New Button With {.Name = "Button1", .Text = "OK", .Location = New Point(104, 62), .Size = New Size(75, 23)}
        Me.Button2 = New Button With {.Name = "Button2", .Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(185, 62), .Size = New Size(75, 23)}
        Me.AcceptButton = Me.Button1
        Me.CancelButton = Me.Button2
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(272, 97)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.ComboBox1, Me.Button1, Me.Button2})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LanguageLevel"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Language Level"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
End Class
