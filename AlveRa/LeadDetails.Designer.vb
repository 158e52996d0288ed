<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LeadDetails
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel With {.ColumnCount = 2, .Dock = System.Windows.Forms.DockStyle.Fill, .Name = "TableLayoutPanel1", .RowCount = 12}
        Me.LabelCompany = New System.Windows.Forms.Label With {.Anchor = System.Windows.Forms.AnchorStyles.Left, .AutoSize = True, .Text = "Company"}
        Me.TextBoxCompany = New System.Windows.Forms.TextBox With {.Dock = System.Windows.Forms.DockStyle.Fill, .Name = "TextBoxCompany", .TabIndex = 1}
        Me.LabelPosition = New System.Windows.Forms.Label With {.Anchor = System.Windows.Forms.AnchorStyles.Left, .AutoSize = True, .Text = "Position"}
        Me.TextBoxPosition = New System.Windows.Forms.TextBox With {.Dock = System.Windows.Forms.DockStyle.Fill, .Name = "TextBoxPosition", .TabIndex = 2}
        Me.LabelHiringClient = New System.Windows.Forms.Label With {.Anchor = System.Windows.Forms.AnchorStyles.Left, .AutoSize = True, .Text = "Client"}
        Me.TextBoxHiringClient = New System.Windows.Forms.TextBox With {.Dock = System.Windows.Forms.DockStyle.Fill, .Name = "TextBoxHiringClient", .TabIndex = 3}
        Me.LabelHRManager = New System.Windows.Forms.Label With {.Anchor = System.Windows.Forms.AnchorStyles.Left, .AutoSize = True, .Text = "HR Manager"}
        Me.TextBoxHRManager = New System.Windows.Forms.TextBox With {.Dock = System.Windows.Forms.DockStyle.Fill, .Name = "TextBoxHRManager", .TabIndex = 4}
        Me.LabelLocation = New System.Windows.Forms.Label With {.Anchor = System.Windows.Forms.AnchorStyles.Left, .AutoSize = True, .Text = "Location"}
        Me.TextBoxLocation = New System.Windows.Forms.TextBox With {.Dock = System.Windows.Forms.DockStyle.Fill, .Name = "TextBoxLocation", .TabIndex = 5}
        Me.LabelSector = New System.Windows.Forms.Label With {.Anchor = System.Windows.Forms.AnchorStyles.Left, .AutoSize = True, .Text = "Sector"}
        Me.TextBoxSector = New System.Windows.Forms.TextBox With {.Dock = System.Windows.Forms.DockStyle.Fill, .Name = "TextBoxSector", .TabIndex = 6}
        Me.LabelStatus = New System.Windows.Forms.Label With {.Anchor = System.Windows.Forms.AnchorStyles.Left, .AutoSize = True, .Text = "Status"}
        Me.ComboBoxStatus = New System.Windows.Forms.ComboBox With {.Dock = System.Windows.Forms.DockStyle.Fill, .Name = "ComboBoxStatus", .TabIndex = 7}
        Me.LabelOutcome = New System.Windows.Forms.Label With {.Anchor = System.Windows.Forms.AnchorStyles.Left, .AutoSize = True, .Text = "Outcome"}
        Me.ComboBoxOutcome = New System.Windows.Forms.ComboBox With {.Dock = System.Windows.Forms.DockStyle.Fill, .Name = "ComboBoxOutcome", .TabIndex = 8}
        Me.LabelNextContactDate = New System.Windows.Forms.Label With {.Anchor = System.Windows.Forms.AnchorStyles.Left, .AutoSize = True, .Text = "Next Contact"}
        Me.DateTimePickerNextContactDate = New System.Windows.Forms.DateTimePicker With {.Dock = System.Windows.Forms.DockStyle.Fill, .CustomFormat = "dd MMM yyyy", .Format = System.Windows.Forms.DateTimePickerFormat.Custom, .Name = "DateTimePickerNextContactDate", .TabIndex = 9}
        Me.DateTimePickerNextContactDate.CalendarFont = New System.Drawing.Font("Arial", 8.25!) ' Mono draws no day numbers in its default font, DejaVu Sans
        Me.LabelSalary = New System.Windows.Forms.Label With {.Anchor = System.Windows.Forms.AnchorStyles.Left, .AutoSize = True, .Text = "Salary"}
        Me.TextBoxSalary = New System.Windows.Forms.TextBox With {.Dock = System.Windows.Forms.DockStyle.Fill, .Name = "TextBoxSalary", .TabIndex = 10}
        Me.LabelClosed = New System.Windows.Forms.Label With {.Anchor = System.Windows.Forms.AnchorStyles.Left, .AutoSize = True, .Text = "Closed"}
        Me.CheckBoxClosed = New System.Windows.Forms.CheckBox With {.AutoSize = True, .Name = "CheckBoxClosed", .TabIndex = 11}
        Me.LabelNotes = New System.Windows.Forms.Label With {.Anchor = System.Windows.Forms.AnchorStyles.Left, .AutoSize = True, .Text = "Notes"}
        Me.TextBoxNotes = New System.Windows.Forms.TextBox With {.Dock = System.Windows.Forms.DockStyle.Fill, .Multiline = True, .ScrollBars = System.Windows.Forms.ScrollBars.Vertical, .Name = "TextBoxNotes", .TabIndex = 12}
        Me.Button1 = New System.Windows.Forms.Button With {.Name = "Button1", .TabIndex = 13, .Text = "Save"}
        Me.Button2 = New System.Windows.Forms.Button With {.Name = "Button2", .TabIndex = 14, .Text = "Cancel"}
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel With {.AutoSize = True, .Dock = System.Windows.Forms.DockStyle.Bottom, .FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft, .Name = "FlowLayoutPanel1"}
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1: a label and an editor per row, the notes filling the rest
        '
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.LabelCompany, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxCompany, 1, 0)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.LabelPosition, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxPosition, 1, 1)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.LabelHiringClient, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxHiringClient, 1, 2)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.LabelHRManager, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxHRManager, 1, 3)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.LabelLocation, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxLocation, 1, 4)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.LabelSector, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxSector, 1, 5)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.LabelStatus, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.ComboBoxStatus, 1, 6)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.LabelOutcome, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.ComboBoxOutcome, 1, 7)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.LabelNextContactDate, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.DateTimePickerNextContactDate, 1, 8)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.LabelSalary, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxSalary, 1, 9)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.LabelClosed, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.CheckBoxClosed, 1, 10)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.LabelNotes, 0, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxNotes, 1, 11)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FlowLayoutPanel1.Controls.Add(Me.Button1)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button2)
        '
        'LeadDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 480)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "LeadDetails"
        Me.Text = "Lead"
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelCompany As System.Windows.Forms.Label
    Friend WithEvents TextBoxCompany As System.Windows.Forms.TextBox
    Friend WithEvents LabelPosition As System.Windows.Forms.Label
    Friend WithEvents TextBoxPosition As System.Windows.Forms.TextBox
    Friend WithEvents LabelHiringClient As System.Windows.Forms.Label
    Friend WithEvents TextBoxHiringClient As System.Windows.Forms.TextBox
    Friend WithEvents LabelHRManager As System.Windows.Forms.Label
    Friend WithEvents TextBoxHRManager As System.Windows.Forms.TextBox
    Friend WithEvents LabelLocation As System.Windows.Forms.Label
    Friend WithEvents TextBoxLocation As System.Windows.Forms.TextBox
    Friend WithEvents LabelSector As System.Windows.Forms.Label
    Friend WithEvents TextBoxSector As System.Windows.Forms.TextBox
    Friend WithEvents LabelStatus As System.Windows.Forms.Label
    Friend WithEvents ComboBoxStatus As System.Windows.Forms.ComboBox
    Friend WithEvents LabelOutcome As System.Windows.Forms.Label
    Friend WithEvents ComboBoxOutcome As System.Windows.Forms.ComboBox
    Friend WithEvents LabelNextContactDate As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerNextContactDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelSalary As System.Windows.Forms.Label
    Friend WithEvents TextBoxSalary As System.Windows.Forms.TextBox
    Friend WithEvents LabelClosed As System.Windows.Forms.Label
    Friend WithEvents CheckBoxClosed As System.Windows.Forms.CheckBox
    Friend WithEvents LabelNotes As System.Windows.Forms.Label
    Friend WithEvents TextBoxNotes As System.Windows.Forms.TextBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
End Class
