' Tests Edit Days on a seeded booking that runs Monday to Friday. AddDays opens EditBooking
' through the booking form's EditDaysButton, picks a range in the next week, confirms it, and then
' answers the message that follows with Yes or No. The tests then read the Availability runs or
' the Contracts2 dates. Only Yes keeps a picked day past the booking's end, and it takes a Save on
' the booking form to write the new end date to Contracts2.
Imports TempStaff2

' A booking's days picked again on Edit Days, from the booking form; days past the booking's end
' move the booking's dates when the user says Yes and are not kept on No.
<Collection("Server")>
Public Class EditDaysTests
    ''' <summary>
    ''' xUnit injects the collection's shared server; nothing is kept.
    ''' </summary>
    Public Sub New(server As ServerFixture)
    End Sub

    <Fact>
    Public Sub AddingADayKeepsEveryBookedDay()
        SeedBooking("ED1", "T2", 12D)
        ' A separate Booked day next Monday (Monday+7) belongs to the same contract, so the edit
        ' has to keep a run it did not create.
        Seed("Availability", "AvailabilityId", "AED1-1", "Designator", "Booked", "ContactId", "C1", "OperativeId", "T2", "ContractId", "ED1",
             "CompanyId", "CO1", "StartDate", Monday.AddDays(7), "EndDate", Monday.AddDays(7), "AllocatedTo", 1, "PositionsCount", 0)
        Using Start()
            ControllerObj.OpenContractForm("ED1")
            Dim form As ContractForm = Opened(Of ContractForm)()
            AddDays(form, "Yes")
            ' Each Availability row becomes a (start, end) tuple ordered by StartDate, so the
            ' comparison below depends on order.
            Dim runs = Query("Select StartDate, EndDate From Availability Where ContractId='ED1' Order By StartDate").Rows.Cast(Of DataRow).Select(Function(r) (CDate(r(0)), CDate(r(1))))
            ' Expected runs: the seeded Monday to Friday, next Monday, and the picked next
            ' Wednesday (Monday+9) as its own one-day run.
            Assert.Equal({(Monday, Monday.AddDays(4)), (Monday.AddDays(7), Monday.AddDays(7)), (Monday.AddDays(9), Monday.AddDays(9))}, runs)
        End Using
    End Sub

    <Fact>
    Public Sub DaysPickedPastTheEndMoveTheBookingsDatesOnYes()
        SeedBooking("EX1", "T2", 12D)
        Using Start()
            ControllerObj.OpenContractForm("EX1")
            Dim form As ContractForm = Opened(Of ContractForm)()
            AddDays(form, "Yes")
            ' Yes alone changes the form; only this Save writes the new dates to Contracts2.
            Assert.Contains("Booking saved", Dialogs.Answering(Sub() Ctl(Of ToolStripButton)(form, "SaveButton").PerformClick()))
            Dim row As DataRow = Query("Select StartDate, EndDate From Contracts2 Where ContractId='EX1'").Rows(0)
            ' The start stays Monday, and the end moves out to the picked Wednesday, Monday+9.
            Assert.Equal((Monday, Monday.AddDays(9)), (CDate(row(0)), CDate(row(1))))
        End Using
    End Sub

    <Fact>
    Public Sub DaysPickedPastTheEndAreNotKeptOnNo()
        SeedBooking("EN1", "T2", 12D)
        Using Start()
            ControllerObj.OpenContractForm("EN1")
            AddDays(Opened(Of ContractForm)(), "No")
            ' On No, the contract's earliest and latest Availability days are still the seeded
            ' Monday and Friday.
            Dim row As DataRow = Query("Select Min(StartDate), Max(EndDate) From Availability Where ContractId='EN1'").Rows(0)
            Assert.Equal((Monday, Monday.AddDays(4)), (CDate(row(0)), CDate(row(1))))
        End Using
    End Sub

    ' Edit Days from the booking form with the next week's Wednesday picked, the question
    ' whether the booking's dates should follow answered with the given button.
    Private Sub AddDays(form As ContractForm, answer As String)
        ' The handler runs for each form that opens while EditDaysButton is clicked.
        Dialogs.Handling(Sub(f)
                             If TypeOf f Is EditBooking Then
                                 ' Monday+9, next week's Wednesday, falls past the seeded end of
                                 ' Monday+4.
                                 Ctl(Of DevExpress.XtraScheduler.DateNavigator)(f, "DateNavigator1").SelectedRanges.Add(New DevExpress.XtraEditors.Controls.DateRange With {.StartDate = Monday.AddDays(9), .EndDate = Monday.AddDays(10)})
                                 Ctl(Of Button)(f, "Button1").PerformClick()
                             ElseIf MessageText(f) IsNot Nothing Then
                                 f.Controls.OfType(Of Button).First(Function(b) b.Text = answer).PerformClick()
                             End If
                         End Sub, Sub() Ctl(Of ToolStripButton)(form, "EditDaysButton").PerformClick())
    End Sub
End Class
