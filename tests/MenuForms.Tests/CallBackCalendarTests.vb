' The Call Backs list's calendar, where a picked day moves the selected call-backs, shows under the notes.
<Collection("Server")>
Public Class CallBackCalendarTests
    <Fact>
    Public Sub TheCalendarShowsUnderTheNotesInTheCallBacksList()
        RSObjectModel.Application.LoginName = "Admin"
        InDocumentArea(Sub()
                           RRdata.DisplayForms.ShowForm(GetType(CallBacks), "Call Backs")
                           Dim list = Application.OpenForms.OfType(Of CallBackList).Single
                           Dim panel = list.SplitContainer1.Panel2
                           Assert.True(panel.ClientRectangle.Contains(list.MonthCalendar1.Bounds))
                           Assert.False(list.TextBox1.Bounds.IntersectsWith(list.MonthCalendar1.Bounds))
                       End Sub)
    End Sub
End Class
