''' <summary>
''' Asks for the details of a reference period: its start and end dates, preset to the months picked
''' in the grid, and notes.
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

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        StartDate = DateTimePicker1.Value.Date
        EndDate = DateTimePicker2.Value.Date
        Notes = TextBox1.Text
        DialogResult = DialogResult.OK
    End Sub
End Class
