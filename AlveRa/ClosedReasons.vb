''' <summary>
''' Asks why a vacancy is closed. The reasons offered are "Placed by us" and the vacancy progress
''' stages (Status rows of type 11); one may also be typed. Reason stays "Placed by us" after
''' Cancel.
''' </summary>
Public Class ClosedReasons
    Private Const PlacedByUs As String = "Placed by us"

    Public Property Reason As String = PlacedByUs
    Public Property Notes As String = ""

    Private Sub ClosedReasons_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboBox1.Items.Add(PlacedByUs)
        For Each stage As DataRow In CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Status").Select("StatusType = 11", "StatusValue ASC")
            If Not ComboBox1.Items.Contains(stage("StatusValue").ToString) Then ComboBox1.Items.Add(stage("StatusValue").ToString)
        Next
        ComboBox1.Text = Reason
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If String.IsNullOrWhiteSpace(ComboBox1.Text) Then
            MessageBox.Show("Please give the reason for closing the vacancy")
            Exit Sub
        End If
        Reason = ComboBox1.Text.Trim
        Notes = TextBox1.Text
        DialogResult = DialogResult.OK
    End Sub
End Class
