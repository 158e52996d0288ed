''' <summary>
''' Asks for the details of a reference period: its start and end dates, preset to the months picked
''' in the grid, and notes. The period may not end before it starts.
''' </summary>
Public Class RefDetails
    Public Property StartDate As Date
    Public Property EndDate As Date
    Public Property Notes As String = ""

    Public Sub New(ByVal start As Date, ByVal finish As Date)
        InitializeComponent()
        StartDate = start
        EndDate = finish
        DateTimePicker1.Value = start
        DateTimePicker2.Value = finish
    End Sub

    Public Shared Function ValidPeriod(ByVal start As Date, ByVal finish As Date) As Boolean
        Return start.Date <= finish.Date
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Not ValidPeriod(DateTimePicker1.Value, DateTimePicker2.Value) Then
            MessageBox.Show("The end date may not be before the start date")
            Exit Sub
        End If
        StartDate = DateTimePicker1.Value.Date
        EndDate = DateTimePicker2.Value.Date
        Notes = TextBox1.Text
        DialogResult = DialogResult.OK
    End Sub
End Class
