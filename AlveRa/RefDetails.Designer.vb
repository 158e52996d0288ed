<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RefDetails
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
        Me.Label1 = New Label With {.Name = "Label1", .Text = "From", .AutoSize = True, .Location = New Point(12, 15)}
        Me.DateTimePicker1 = New DateTimePicker With {.Name = "DateTimePicker1", .Format = DateTimePickerFormat.Custom, .CustomFormat = "dd MMM yyyy", .Location = New Point(70, 12), .Size = New Size(120, 20)}
        Me.DateTimePicker1.CalendarFont = New Font("Arial", 8.25!) ' Mono draws no day numbers in its default font, DejaVu Sans
        Me.Label2 = New Label With {.Name = "Label2", .Text = "To", .AutoSize = True, .Location = New Point(12, 41)}
        Me.DateTimePicker2 = New DateTimePicker With {.Name = "DateTimePicker2", .Format = DateTimePickerFormat.Custom, .CustomFormat = "dd MMM yyyy", .Location = New Point(70, 38), .Size = New Size(120, 20)}
        Me.DateTimePicker2.CalendarFont = New Font("Arial", 8.25!) ' Mono draws no day numbers in its default font, DejaVu Sans
        Me.Label3 = New Label With {.Name = "Label3", .Text = "Notes", .AutoSize = True, .Location = New Point(12, 67)}
        Me.TextBox1 = New TextBox With {.Name = "TextBox1", .Multiline = True, .ScrollBars = ScrollBars.Vertical, .Location = New Point(70, 64), .Size = New Size(250, 90)}
        Me.Button1 = New Button With {.Name = "Button1", .Text = "OK", .Location = New Point(164, 166), .Size = New Size(75, 23)}
        Me.Button2 = New Button With {.Name = "Button2", .Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(245, 166), .Size = New Size(75, 23)}
        Me.AcceptButton = Me.Button1
        Me.CancelButton = Me.Button2
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(332, 201)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.DateTimePicker1, Me.Label2, Me.DateTimePicker2, Me.Label3, Me.TextBox1, Me.Button1, Me.Button2})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RefDetails"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Reference Period"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents Label2 As Label
    Friend WithEvents DateTimePicker2 As DateTimePicker
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
End Class
