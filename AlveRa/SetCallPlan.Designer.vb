<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SetCallPlan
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
        Me.Label1 = New Label With {.Name = "Label1", .Text = "First call", .AutoSize = True, .Location = New Point(12, 15)}
        Me.DateTimePicker1 = New DateTimePicker With {.Name = "DateTimePicker1", .Format = DateTimePickerFormat.Custom, .CustomFormat = "dd MMM yyyy HH:mm", .Location = New Point(110, 12), .Size = New Size(140, 20)}
        Me.DateTimePicker1.CalendarFont = New Font("Arial", 8.25!) ' Mono draws no day numbers in its default font, DejaVu Sans
        Me.Label2 = New Label With {.Name = "Label2", .Text = "Days between calls", .AutoSize = True, .Location = New Point(12, 41)}
        Me.NumericUpDown1 = New NumericUpDown With {.Name = "NumericUpDown1", .Minimum = 1, .Maximum = 365, .Value = 7, .Location = New Point(110, 38), .Size = New Size(60, 20)}
        Me.Label3 = New Label With {.Name = "Label3", .Text = "Number of calls", .AutoSize = True, .Location = New Point(12, 67)}
        Me.NumericUpDown2 = New NumericUpDown With {.Name = "NumericUpDown2", .Minimum = 1, .Maximum = 52, .Value = 4, .Location = New Point(110, 64), .Size = New Size(60, 20)}
        Me.Label4 = New Label With {.Name = "Label4", .Text = "Text", .AutoSize = True, .Location = New Point(12, 93)}
        Me.TextBox1 = New TextBox With {.Name = "TextBox1", .Multiline = True, .Location = New Point(110, 90), .Size = New Size(190, 70)}
        Me.Button1 = New Button With {.Name = "Button1", .Text = "OK", .Location = New Point(144, 177), .Size = New Size(75, 23)}
        Me.Button2 = New Button With {.Name = "Button2", .Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(225, 177), .Size = New Size(75, 23)}
        Me.AcceptButton = Me.Button1
        Me.CancelButton = Me.Button2
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(312, 212)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.DateTimePicker1, Me.Label2, Me.NumericUpDown1, Me.Label3, Me.NumericUpDown2, Me.Label4, Me.TextBox1, Me.Button1, Me.Button2})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SetCallPlan"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Call Plan"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents Label2 As Label
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents Label3 As Label
    Friend WithEvents NumericUpDown2 As NumericUpDown
    Friend WithEvents Label4 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
End Class
