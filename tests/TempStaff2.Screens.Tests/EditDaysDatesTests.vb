Imports TempStaff2

' Days picked on Edit Days past the booking's end move the booking's dates when the user says Yes.
<Collection("Server")>
Public Class EditDaysDatesTests
    Public Sub New(server As ServerFixture)
    End Sub

    <Fact>
    Public Sub DaysPickedPastTheEndMoveTheBookingsDatesOnYes()
        SeedBooking("EX1", "T2", 12D)
        Using Start()
            ControllerObj.OpenContractForm("EX1")
            Dim form As ContractForm = Opened(Of ContractForm)()
            Dialogs.Handling(Sub(f)
                                 If TypeOf f Is EditBooking Then
                                     Ctl(Of DevExpress.XtraScheduler.DateNavigator)(f, "DateNavigator1").SelectedRanges.Add(New DevExpress.XtraEditors.Controls.DateRange With {.StartDate = Monday.AddDays(9), .EndDate = Monday.AddDays(10)})
                                     Ctl(Of Button)(f, "Button1").PerformClick()
                                 ElseIf MessageText(f) IsNot Nothing Then
                                     f.Controls.OfType(Of Button).First(Function(b) b.Text = "Yes").PerformClick()
                                 End If
                             End Sub, Sub() Ctl(Of ToolStripButton)(form, "EditDaysButton").PerformClick())
            Assert.Contains("Booking saved", Dialogs.Answering(Sub() Ctl(Of ToolStripButton)(form, "SaveButton").PerformClick()))
            Dim row As DataRow = Query("Select StartDate, EndDate From Contracts2 Where ContractId='EX1'").Rows(0)
            Assert.Equal((Monday, Monday.AddDays(9)), (CDate(row(0)), CDate(row(1))))
        End Using
    End Sub
End Class
