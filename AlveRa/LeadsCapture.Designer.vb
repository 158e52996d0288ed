<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LeadsCapture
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
        Me.Label1 = New Label With {.Name = "Label1", .Text = "Company", .AutoSize = True, .Location = New Point(12, 15)}
        Me.TextBox1 = New TextBox With {.Name = "TextBox1", .Location = New Point(90, 12), .Size = New Size(260, 20)}
        Me.Label2 = New Label With {.Name = "Label2", .Text = "Client", .AutoSize = True, .Location = New Point(12, 41)}
        Me.TextBox2 = New TextBox With {.Name = "TextBox2", .ReadOnly = True, .Location = New Point(90, 38), .Size = New Size(260, 20)}
        Me.Label3 = New Label With {.Name = "Label3", .Text = "Position", .AutoSize = True, .Location = New Point(12, 67)}
        Me.TextBox3 = New TextBox With {.Name = "TextBox3", .Location = New Point(90, 64), .Size = New Size(260, 20)}
        Me.Label4 = New Label With {.Name = "Label4", .Text = "Status", .AutoSize = True, .Location = New Point(12, 93)}
        Me.ComboBox1 = New ComboBox With {.Name = "ComboBox1", .Location = New Point(90, 90), .Size = New Size(130, 21)}
        Me.Label5 = New Label With {.Name = "Label5", .Text = "Next contact", .AutoSize = True, .Location = New Point(12, 119)}
        Me.DateTimePicker1 = New DateTimePicker With {.Name = "DateTimePicker1", .Format = DateTimePickerFormat.Custom, .CustomFormat = "dd MMM yyyy", .Location = New Point(90, 116), .Size = New Size(120, 20)}
        Me.DateTimePicker1.CalendarFont = New Font("Arial", 8.25!) ' Mono draws no day numbers in its default font, DejaVu Sans
        Me.Label6 = New Label With {.Name = "Label6", .Text = "Notes", .AutoSize = True, .Location = New Point(12, 145)}
        Me.TextBox4 = New TextBox With {.Name = "TextBox4", .Multiline = True, .ScrollBars = ScrollBars.Vertical, .Location = New Point(90, 142), .Size = New Size(260, 70)}
        Me.Button1 = New Button With {.Name = "Button1", .Text = "OK", .Location = New Point(194, 227), .Size = New Size(75, 23)}
        Me.Button2 = New Button With {.Name = "Button2", .Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(275, 227), .Size = New Size(75, 23)}
        Me.AcceptButton = Me.Button1
        Me.CancelButton = Me.Button2
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(362, 262)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.TextBox1, Me.Label2, Me.TextBox2, Me.Label3, Me.TextBox3, Me.Label4, Me.ComboBox1, Me.Label5, Me.DateTimePicker1, Me.Label6, Me.TextBox4, Me.Button1, Me.Button2})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LeadsCapture"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "New Lead"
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
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents Label6 As Label
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
End Class
