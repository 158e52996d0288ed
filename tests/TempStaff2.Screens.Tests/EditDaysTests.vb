Imports TempStaff2

' A booking's days picked again on Edit Days, from the booking form.
<Collection("Server")>
Public Class EditDaysTests
    Public Sub New(server As ServerFixture)
    End Sub

    <Fact>
    Public Sub AddingADayKeepsEveryBookedDay()
        SeedBooking("ED1", "T2", 12D)
        Seed("Availability", "AvailabilityId", "AED1-1", "Designator", "Booked", "ContactId", "C1", "OperativeId", "T2", "ContractId", "ED1",
             "CompanyId", "CO1", "StartDate", Monday.AddDays(7), "EndDate", Monday.AddDays(7), "AllocatedTo", 1, "PositionsCount", 0)
        Using Start()
            ControllerObj.OpenContractForm("ED1")
            Dim form As ContractForm = Opened(Of ContractForm)()
            Dialogs.Handling(Sub(f)
                                 If MessageText(f) IsNot Nothing Then f.Close()
                                 If Not TypeOf f Is EditBooking Then Return
                                 Ctl(Of DevExpress.XtraScheduler.DateNavigator)(f, "DateNavigator1").SelectedRanges.Add(New DevExpress.XtraEditors.Controls.DateRange With {.StartDate = Monday.AddDays(9), .EndDate = Monday.AddDays(10)})
                                 Ctl(Of Button)(f, "Button1").PerformClick()
                             End Sub, Sub() Ctl(Of ToolStripButton)(form, "EditDaysButton").PerformClick())
            Dim runs = Query("Select StartDate, EndDate From Availability Where ContractId='ED1' Order By StartDate").Rows.Cast(Of DataRow).Select(Function(r) (CDate(r(0)), CDate(r(1))))
            Assert.Equal({(Monday, Monday.AddDays(4)), (Monday.AddDays(7), Monday.AddDays(7)), (Monday.AddDays(9), Monday.AddDays(9))}, runs)
        End Using
    End Sub
End Class
