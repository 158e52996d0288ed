<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class EditTels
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
        Me.Label1 = New Label With {.Name = "Label1", .Text = "Work", .AutoSize = True, .Location = New Point(12, 15)}
        Me.TextBox1 = New TextBox With {.Name = "TextBox1", .Location = New Point(70, 12), .Size = New Size(220, 20)}
        Me.Label2 = New Label With {.Name = "Label2", .Text = "Direct", .AutoSize = True, .Location = New Point(12, 41)}
        Me.TextBox2 = New TextBox With {.Name = "TextBox2", .Location = New Point(70, 38), .Size = New Size(220, 20)}
        Me.Label3 = New Label With {.Name = "Label3", .Text = "Mobile", .AutoSize = True, .Location = New Point(12, 67)}
        Me.TextBox3 = New TextBox With {.Name = "TextBox3", .Location = New Point(70, 64), .Size = New Size(220, 20)}
        Me.Label4 = New Label With {.Name = "Label4", .Text = "Home", .AutoSize = True, .Location = New Point(12, 93)}
        Me.TextBox4 = New TextBox With {.Name = "TextBox4", .Location = New Point(70, 90), .Size = New Size(220, 20)}
        Me.Button1 = New Button With {.Name = "Button1", .Text = "OK", .Location = New Point(134, 122), .Size = New Size(75, 23)}
        Me.Button2 = New Button With {.Name = "Button2", .Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(215, 122), .Size = New Size(75, 23)}
        Me.AcceptButton = Me.Button1
        Me.CancelButton = Me.Button2
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(302, 157)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.TextBox1, Me.Label2, Me.TextBox2, Me.Label3, Me.TextBox3, Me.Label4, Me.TextBox4, Me.Button1, Me.Button2})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditTels"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Telephone Numbers"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
End Class
