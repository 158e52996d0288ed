' Drives the temp-staff booking screens: each test seeds rows, starts the application in a Using
' block, opens forms through ControllerObj and fills their controls, found by name with Ctl.
' Dialogs are answered through Dialogs.Handling or Answering, whose returned message texts are
' asserted, and results are read back with SQL through Query. NewBooking fills New Booking and
' returns the unsaved ContractForm that follows, and NewRate fills the RateBox a form opens. In
' these tests seeding happens before Start, and every check on stored rows reads what a save
' wrote.
Imports System.IO
Imports TempStaff2

' The week's summary, and what the booking form sends and opens: the Time Sheet Portal, the
' confirmation text, a new rate and its instance.
<Collection("Server")>
Public Class BookingFormTests
    ''' <summary>
    ''' The fixture is taken only to join the "Server" collection; nothing is kept from it.
    ''' </summary>
    Public Sub New(server As ServerFixture)
    End Sub

    ' A booking of the temp at the client from the Monday given to the Wednesday, made on New Booking; its form, not yet saved.
    Private Function NewBooking(operativeId As String, position As String, monday As Date) As ContractForm
        ControllerObj.ShowBookingForm()
        ' Opened returns the form that ShowBookingForm just opened.
        Dim form As NewBookingForm = Opened(Of NewBookingForm)()
        ' The operative is chosen by id, and the end date is two days after the start.
        Ctl(Of ComboBox)(form, "ComboBox2").SelectedValue = operativeId
        Ctl(Of TextBox)(form, "TextBox1").Text = position
        Ctl(Of DateTimePicker)(form, "DateTimePicker1").Value = monday
        Ctl(Of DateTimePicker)(form, "DateTimePicker2").Value = monday.AddDays(2)
        ' The create click must show no message box; the ContractForm it opens is returned
        ' unsaved.
        Assert.Empty(Dialogs.Answering(Sub() Ctl(Of Button)(form, "Button1").PerformClick()))
        Return Opened(Of ContractForm)()
    End Function

    ' Another user's booking stays out while all operatives are not shown.
    <Fact>
    Public Sub TheSummaryListsTheOperativesOfTheWeek()
        SeedBooking("OS1", "T3", 10D)
        Seed("Contacts", "ContactId", "T7", "Descriptor", 2, "DisplayName", "Olga Other")
        ' Olga's booking runs Monday to Friday of the week but belongs to user Bob, so only
        ' ownership can leave it off the summary.
        Seed("Contracts2", "ContractId", "OS2", "CompanyId", "CO1", "CompanyName", "Acme Ltd", "OperativeId", "T7", "Description", "Welder",
             "StartDate", Monday, "EndDate", Monday.AddDays(4), "Username", "Bob")
        Using Start()
            ' The summary must open without any message box.
            Assert.Empty(Dialogs.Answering(Sub() ControllerObj.ShowSummary()))
            Dim grid As DataGridView = Ctl(Of DataGridView)(Opened(Of OpSummary)(), "DataGridView1")
            ' Terry's row must also carry a start date, not just be listed.
            Assert.Contains(grid.Rows.Cast(Of DataGridViewRow), Function(r) r.Cells("DisplayName").Value.ToString = "Terry Hand" AndAlso r.Cells("startdate").Value IsNot Nothing)
            Assert.DoesNotContain(grid.Rows.Cast(Of DataGridViewRow), Function(r) r.Cells("DisplayName").Value.ToString = "Olga Other")
        End Using
    End Sub

    <Fact>
    Public Sub ABookingIsSentToTheTimeSheetPortal()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "tsp." & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        ' The users file lists the codes U1 and T1.
        File.WriteAllText(Path.Combine(folder, "users.json"), "[{""userCode"": ""U1""}, {""userCode"": ""T1""}]")
        Dim portal = ServerFixture.StartStandIn("TimeSheetPortal", "-out", Path.Combine(folder, "tsp.jsonl"), "-users", Path.Combine(folder, "users.json"))
        Try
            CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Services").Select("ServiceType = 50")(0)("ConnectionString") = portal.Address
            Seed("Addresses", "AddressId", "AD-CO1", "ContactId", "CO1", "Department", "Main", "Address1", "1 High Street", "Postcode", "SW1A 1AA")
            Using Start()
                ' T1 gets the Admin user name through the running application's data service.
                RSObjectModel.Application.DataService.Datasave.SQLNonQuery("Update Contacts Set UserName='Admin' Where ContactId='T1'")
                Dim form As ContractForm = NewBooking("T1", "Portal Porter", Monday.AddDays(14))
                ' The booking is saved first, then sent.
                Assert.Contains("Booking saved", Dialogs.Answering(Sub() Ctl(Of ToolStripButton)(form, "SaveButton").PerformClick()))
                Assert.Contains("Job successfully sent to Time Sheet Portal", Dialogs.Answering(Sub() Ctl(Of ToolStripButton)(form, "TSPButton").PerformClick()))
            End Using
            ' The last line of the output is the latest post, which must be a "jobs" message with
            ' approver codes ["C1"].
            Dim posted As String = File.ReadAllLines(Path.Combine(folder, "tsp.jsonl")).Last()
            Assert.Contains("""what"":""jobs""", posted)
            Assert.Contains("""assignedapprovercodes"":[""C1""]", posted)
        Finally
            ServerFixture.CleanUp({portal.Process}, folder)
        End Try
    End Sub

    <Fact>
    Public Sub ACancelledConfirmationTextLogsNothing()
        Using Start()
            ' Tests book different weeks: 7, 14 and 21 days on from Monday.
            Dim form As ContractForm = NewBooking("T1", "Texted Porter", Monday.AddDays(7))
            Dim booking As Contract = CType(Ctl(Of PropertyGrid)(form, "PropertyGrid1").SelectedObject, Contract)
            ' With TextOperative set and a shift given, saving opens QuickText; the handler closes
            ' every dialog unanswered, cancelling the text.
            booking.TextOperative = True
            booking.Shift = "Day"
            Dim asked As Boolean
            Dialogs.Handling(Sub(f)
                                 asked = asked OrElse TypeOf f Is QuickText
                                 f.Close()
                             End Sub, Sub() Ctl(Of ToolStripButton)(form, "SaveButton").PerformClick())
            Assert.True(asked)
            ' Nothing is logged for T1 with a subject ending in "sent by SMS".
            Assert.Empty(Query("Select * From LogItems Where ItemId='T1' AND Subject LIKE '%sent by SMS'").Rows)
        End Using
    End Sub

    <Fact>
    Public Sub ARateMadeOnTheBookingFormIsSavedAndItsInstanceEdited()
        SeedBooking("RB1", "T2", 12D)
        Using Start()
            ControllerObj.OpenContractForm("RB1")
            Dim form As ContractForm = Opened(Of ContractForm)()
            NewRate(form, "Weekend Rate", "14", "24")
            ' Rates are joined to RateInstances on RateId, and the first row for RB1 is checked.
            Dim rate As DataRow = Query("Select * From Rates INNER JOIN RateInstances ON Rates.RateId = RateInstances.RateId Where ContractId='RB1'").Rows(0)
            Assert.Equal(("Weekend Rate", 14D, 24D), (rate("RateName").ToString, CDec(rate("PayRate")), CDec(rate("ChargeRate"))))
            Dim grid As DataGridView = Ctl(Of DataGridView)(form, "DataGridView1")
            ' The visible grid columns must be exactly these, in this order.
            Assert.Equal({"RateName", "PayPlan", "PayRate", "ChargeRate", "Role", "StartDate", "EndDate"}, grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.Name))

            Dialogs.Handling(Sub(f)
                                 If Not TypeOf f Is EditRateInstance Then Return
                                 Ctl(Of DateTimePicker)(f, "DateTimePicker2").Value = Monday.AddDays(3)
                                 Ctl(Of Button)(f, "Button3").PerformClick()
                             End Sub, Sub() GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(0, 0)}))
            ' The expiry date is read from the stored instance.
            Assert.Equal(Monday.AddDays(3), CDate(Query("Select ExpiryDate From RateInstances Where ContractId='RB1'").Rows(0)(0)))

            ' The booking had no rate, so it takes the first new one's pay and charge; a second keeps them.
            NewRate(form, "Night Rate", "16", "26")
            Assert.Contains("Booking saved", Dialogs.Answering(Sub() Ctl(Of ToolStripButton)(form, "SaveButton").PerformClick()))
            ' The booking's CandidateProvider holds a RateId, so joining to Rates gives the rate's
            ' name.
            Dim booking As DataRow = Query("Select Contracts2.PayRate, Contracts2.ChargeRate, RateName From Contracts2 INNER JOIN Rates ON Contracts2.CandidateProvider = Rates.RateId Where ContractId='RB1'").Rows(0)
            Assert.Equal((14D, 24D, "Weekend Rate"), (CDec(booking(0)), CDec(booking(1)), booking(2).ToString))
        End Using
    End Sub

    ' The temp's open availability on a day booked stays while the new booking is unsaved, and goes with its save.
    <Fact>
    Public Sub TheTempsAvailabilityGoesOnlyWhenTheNewBookingIsSaved()
        ' Open availability for T1 on Monday plus 21 days only; the new booking starts that day
        ' and runs to Monday plus 23.
        Seed("Availability", "AvailabilityId", "AV1", "Designator", "Available", "OperativeId", "T1", "StartDate", Monday.AddDays(21), "EndDate", Monday.AddDays(21))
        Using Start()
            Dim form As ContractForm = NewBooking("T1", "Spare Porter", Monday.AddDays(21))
            ' While the booking is unsaved, the availability row is still stored.
            Assert.Equal(1, Query("Select * From Availability Where AvailabilityId='AV1'").Rows.Count)
            Assert.Contains("Booking saved", Dialogs.Answering(Sub() Ctl(Of ToolStripButton)(form, "SaveButton").PerformClick()))
            ' Saving the booking removes the availability row.
            Assert.Empty(Query("Select * From Availability Where AvailabilityId='AV1'").Rows)
        End Using
    End Sub

    ' The NI number lives in the Comments column; an existing booking's changed one is saved there.
    <Fact>
    Public Sub AChangedNINumberOfAnExistingBookingIsSaved()
        SeedBooking("NI1", "T2", 12D)
        Using Start()
            ControllerObj.OpenContractForm("NI1")
            Dim form As ContractForm = Opened(Of ContractForm)()
            CType(Ctl(Of PropertyGrid)(form, "PropertyGrid1").SelectedObject, Contract).SocialSecurityNo = "QQ123456C"
            Assert.Contains("Booking saved", Dialogs.Answering(Sub() Ctl(Of ToolStripButton)(form, "SaveButton").PerformClick()))
            ' The changed number is read back from the Comments column.
            Assert.Equal("QQ123456C", Query("Select Comments From Contracts2 Where ContractId='NI1'").Rows(0)(0).ToString)
        End Using
    End Sub

    ' An additional rate line is saved as a booking under the booking, and the line's rate goes to that
    ' new booking, not to the booking it was added on.
    <Fact>
    Public Sub AnAdditionalRateLineGetsItsOwnRateInstance()
        SeedBooking("AR1", "T2", 12D)
        Using Start()
            ControllerObj.OpenContractForm("AR1")
            Dim form As ContractForm = Opened(Of ContractForm)()
            ' The flag makes the handler fill only the first AdditionalRates dialog; any later one
            ' is left untouched.
            Dim added As Boolean
            Dialogs.Handling(Sub(f)
                                 If Not TypeOf f Is AdditionalRates OrElse added Then Return
                                 added = True
                                 Ctl(Of ComboBox)(f, "ComboBox1").Text = "Weekend"
                                 Ctl(Of TextBox)(f, "TextBox4").Text = "15"
                                 Ctl(Of TextBox)(f, "TextBox6").Text = "25"
                                 ' Button1 and then Button2 are clicked on the Weekend line of 15
                                 ' and 25.
                                 Ctl(Of Button)(f, "Button1").PerformClick()
                                 Ctl(Of Button)(f, "Button2").PerformClick()
                             End Sub, Sub() Ctl(Of ToolStripButton)(form, "AddRatesButton").PerformClick())
            ' The line is stored as a Contracts2 row whose ParentContract is AR1.
            Dim line As String = Query("Select ContractId From Contracts2 Where ParentContract='AR1'").Rows(0)(0).ToString
            ' Single requires exactly one rate instance for the new line.
            Dim rate As DataRow = Query("Select PayRate, ChargeRate From RateInstances Where ContractId='" & line & "'").Rows.Cast(Of DataRow).Single()
            Assert.Equal((15D, 25D), (CDec(rate(0)), CDec(rate(1))))
            ' The booking the line was added on gets no rate instance.
            Assert.Empty(Query("Select * From RateInstances Where ContractId='AR1'").Rows)
        End Using
    End Sub

    ' A rate typed into the booking form's New Rate box.
    Private Sub NewRate(form As ContractForm, name As String, pay As String, charge As String)
        ' Forms other than RateBox are ignored; the name, pay and charge are typed, then Button1
        ' is clicked.
        Dialogs.Handling(Sub(f)
                             If Not TypeOf f Is RateBox Then Return
                             Ctl(Of TextBox)(f, "TextBox1").Text = name
                             Ctl(Of TextBox)(f, "TextBox2").Text = pay
                             Ctl(Of TextBox)(f, "TextBox4").Text = charge
                             Ctl(Of Button)(f, "Button1").PerformClick()
                         End Sub, Sub() Ctl(Of ToolStripButton)(form, "NewRateButton").PerformClick())
    End Sub
End Class
