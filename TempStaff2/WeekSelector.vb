''' <summary>
''' Dialog for picking a date on a calendar. The caller reads dateSelected, which is today until a
''' date is chosen, once the dialog returns OK.
''' </summary>
Public Class WeekSelector


    Public dateSelected As Date = Date.Today

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub MonthCalendar1_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        ' Start is the first day of the chosen range.
        dateSelected = e.Start
    End Sub


    Public Sub SetHeaderLabel(ByVal text As String)
        Label1.Text = text
    End Sub
End Class
