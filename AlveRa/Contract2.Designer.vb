<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Contract2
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
        Me.Label1 = New Label With {.Name = "Label1", .AutoSize = True, .Location = New Point(12, 12)}
        Me.Label2 = New Label With {.Name = "Label2", .Text = "Start", .AutoSize = True, .Location = New Point(12, 41)}
        Me.DateTimePicker1 = New DateTimePicker With {.Name = "DateTimePicker1", .Format = DateTimePickerFormat.Custom, .CustomFormat = "dd MMM yyyy", .Location = New Point(90, 38), .Size = New Size(120, 20)}
        Me.DateTimePicker1.CalendarFont = New Font("Arial", 8.25!) ' Mono draws no day numbers in its default font, DejaVu Sans
        Me.Label3 = New Label With {.Name = "Label3", .Text = "End", .AutoSize = True, .Location = New Point(12, 67)}
        Me.DateTimePicker2 = New DateTimePicker With {.Name = "DateTimePicker2", .Format = DateTimePickerFormat.Custom, .CustomFormat = "dd MMM yyyy", .Location = New Point(90, 64), .Size = New Size(120, 20)}
        Me.DateTimePicker2.CalendarFont = New Font("Arial", 8.25!) ' Mono draws no day numbers in its default font, DejaVu Sans
        Me.Label4 = New Label With {.Name = "Label4", .Text = "Pay rate", .AutoSize = True, .Location = New Point(12, 93)}
        Me.TextBox1 = New TextBox With {.Name = "TextBox1", .Location = New Point(90, 90), .Size = New Size(80, 20)}
        Me.Label5 = New Label With {.Name = "Label5", .Text = "Charge rate", .AutoSize = True, .Location = New Point(12, 119)}
        Me.TextBox2 = New TextBox With {.Name = "TextBox2", .Location = New Point(90, 116), .Size = New Size(80, 20)}
        Me.Label6 = New Label With {.Name = "Label6", .Text = "Notes", .AutoSize = True, .Location = New Point(12, 145)}
        Me.TextBox3 = New TextBox With {.Name = "TextBox3", .Multiline = True, .Location = New Point(90, 142), .Size = New Size(230, 50)}
        Me.Button1 = New Button With {.Name = "Button1", .Text = "OK", .Location = New Point(164, 207), .Size = New Size(75, 23)}
        Me.Button2 = New Button With {.Name = "Button2", .Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(245, 207), .Size = New Size(75, 23)}
        Me.AcceptButton = Me.Button1
        Me.CancelButton = Me.Button2
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(332, 242)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.Label2, Me.DateTimePicker1, Me.Label3, Me.DateTimePicker2, Me.Label4, Me.TextBox1, Me.Label5, Me.TextBox2, Me.Label6, Me.TextBox3, Me.Button1, Me.Button2})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Contract2"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "New Contract"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents Label3 As Label
    Friend WithEvents DateTimePicker2 As DateTimePicker
    Friend WithEvents Label4 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
End Class
