<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class V2Details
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel With {.ColumnCount = 2, .Dock = System.Windows.Forms.DockStyle.Fill, .Name = "TableLayoutPanel1", .RowCount = 5}
        Me.Label1 = New System.Windows.Forms.Label With {.Anchor = System.Windows.Forms.AnchorStyles.Left, .AutoSize = True, .Text = "Status"}
        Me.ComboBox1 = New System.Windows.Forms.ComboBox With {.Dock = System.Windows.Forms.DockStyle.Fill, .Name = "ComboBox1", .TabIndex = 1}
        Me.Label2 = New System.Windows.Forms.Label With {.Anchor = System.Windows.Forms.AnchorStyles.Left, .AutoSize = True, .Text = "Location"}
        Me.TextBox1 = New System.Windows.Forms.TextBox With {.Dock = System.Windows.Forms.DockStyle.Fill, .Name = "TextBox1", .TabIndex = 2}
        Me.Label3 = New System.Windows.Forms.Label With {.Anchor = System.Windows.Forms.AnchorStyles.Left, .AutoSize = True, .Text = "Sector"}
        Me.TextBox2 = New System.Windows.Forms.TextBox With {.Dock = System.Windows.Forms.DockStyle.Fill, .Name = "TextBox2", .TabIndex = 3}
        Me.Label4 = New System.Windows.Forms.Label With {.Anchor = System.Windows.Forms.AnchorStyles.Left, .AutoSize = True, .Text = "Salary"}
        Me.TextBox3 = New System.Windows.Forms.TextBox With {.Dock = System.Windows.Forms.DockStyle.Fill, .Name = "TextBox3", .TabIndex = 4}
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox With {.BorderStyle = System.Windows.Forms.BorderStyle.None, .DetectUrls = True, .Dock = System.Windows.Forms.DockStyle.Fill, .Name = "RichTextBox1", .TabIndex = 5}
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1: four labelled fields, the vacancy text below them
        '
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ComboBox1, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBox1, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBox2, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBox3, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.RichTextBox1, 0, 4)
        Me.TableLayoutPanel1.SetColumnSpan(Me.RichTextBox1, 2)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'V2Details
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(500, 360)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "V2Details"
        Me.Text = "Details"
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
End Class
