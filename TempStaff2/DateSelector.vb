Public Class DateSelector
    Private daySelected1 As Date
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        'defining start date for perming date change/end/start etc
        MonthCalendar1.SelectionRange.Start = Date.Today 'assigning future date only
        MonthCalendar1.SelectionRange.End = Date.Parse("1 jan 2025")
    End Sub
    ''' <summary>
    ''' Holds the default Date until a day is clicked, so read it only after the dialog returns OK.
    ''' </summary>
    Public ReadOnly Property DaySelected() As Date
        Get
            Return daySelected1
        End Get
    End Property
    Private Sub MonthCalendar1_DateSelected(sender As Object, e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateSelected
        ' MaxSelectionCount is 1, so Start is the single picked day.
        daySelected1 = e.Start
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
