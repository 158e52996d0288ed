''' <summary>
''' Asks for one filter value, picked from the list the caller sets or typed.
''' </summary>
Public Class FilterSelection
    Private selectedValue1 As String = ""

    Public ReadOnly Property SelectedValue As String
        Get
            Return selectedValue1
        End Get
    End Property

    Public Sub SetLabel(text As String)
        Label1.Text = text
        Me.Text = "Filter by " & text
    End Sub

    Public Sub SetDropDownItems(items As DataView, column As String)
        ComboBox1.DisplayMember = column
        ComboBox1.DataSource = items
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If String.IsNullOrWhiteSpace(ComboBox1.Text) Then Exit Sub
        selectedValue1 = ComboBox1.Text.Trim
        DialogResult = DialogResult.OK
    End Sub
End Class
