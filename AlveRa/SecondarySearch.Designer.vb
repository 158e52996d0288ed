<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SecondarySearch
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
        Me.ComboBox1 = New ComboBox With {.Name = "ComboBox1", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(12, 12), .Size = New Size(140, 21)}
        Me.ComboBox2 = New ComboBox With {.Name = "ComboBox2", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(158, 12), .Size = New Size(60, 21)}
        Me.TextBox1 = New TextBox With {.Name = "TextBox1", .Location = New Point(224, 12), .Size = New Size(150, 20)}
        Me.Button3 = New Button With {.Name = "Button3", .Text = "Add", .Location = New Point(380, 11), .Size = New Size(60, 23)}
        Me.TextBox2 = New TextBox With {.Name = "TextBox2", .Multiline = True, .ScrollBars = ScrollBars.Vertical, .Location = New Point(12, 42), .Size = New Size(428, 130)}
        Me.Button1 = New Button With {.Name = "Button1", .Text = "OK", .Location = New Point(284, 187), .Size = New Size(75, 23)}
        Me.Button2 = New Button With {.Name = "Button2", .Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(365, 187), .Size = New Size(75, 23)}
        Me.AcceptButton = Me.Button1
        Me.CancelButton = Me.Button2
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(452, 222)
        Me.Controls.AddRange(New Control() {Me.ComboBox1, Me.ComboBox2, Me.TextBox1, Me.Button3, Me.TextBox2, Me.Button1, Me.Button2})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SecondarySearch"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Filter Contacts"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents ComboBox2 As ComboBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Button3 As Button
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
End Class
