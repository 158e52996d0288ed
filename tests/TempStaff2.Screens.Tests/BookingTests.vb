' Drives the booking screens against the database shared by the "Server" test collection. Each
' test opens the main screen with Start inside a Using block, works forms through their named
' controls, and then checks both screen state and the rows Query reads back. Dialogs.Answering
' wraps an action and yields the message texts shown while it runs, so an empty result means no
' message box appeared. Bookings seeded with SeedBooking exist before Start opens anything, while
' request tiles are saved as PendingContract rows after Start and before the client view is shown.
' All dates are offsets from Monday, so every day a test uses falls in a known week.
Imports TempStaff2

' Booking a temp at a client, and seeing and changing the booking in the tile view and week view.
<Collection("Server")>
Public Class BookingTests
    ''' <summary>
    ''' xUnit injects the collection's shared server here; the instance keeps nothing from it.
    ''' </summary>
    Public Sub New(server As ServerFixture)
    End Sub

    ' The operative's calendar, open in a tab behind, shows the saved booking's days.
    <Fact>
    Public Sub NewBookingSavesTheTempsBookingAtTheClient()
        ' Using disposes what Start returned even when an assertion throws, so no test leaves its
        ' screen behind for the next.
        Using Start()
            ' The operative's calendar is opened before the booking exists, so its event count can
            ' be compared before and after the save.
            Dim calendar As Kobush.Windows.Forms.Calendar = Ctl(Of Kobush.Windows.Forms.Calendar)(ControllerObj.OperativeDblClick("T1", "Tom Temp", False), "Calendar1")
            ' A function, not a value: each call recounts the Acme Ltd events starting from Monday
            ' to Monday+2 inclusive.
            Dim shown = Function() calendar.CalendarEvents.Where(Function(a) a.Text = "Acme Ltd" AndAlso a.StartTime >= Monday AndAlso a.StartTime <= Monday.AddDays(2)).Count()
            Dim before As Integer = shown()
            ControllerObj.ShowBookingForm()
            Dim form As NewBookingForm = Opened(Of NewBookingForm)()
            ' T1 is the operative whose calendar is already open, so the saved booking should
            ' appear on that calendar.
            Ctl(Of ComboBox)(form, "ComboBox2").SelectedValue = "T1"
            Ctl(Of TextBox)(form, "TextBox1").Text = "Welder"
            Ctl(Of DateTimePicker)(form, "DateTimePicker1").Value = Monday
            Ctl(Of DateTimePicker)(form, "DateTimePicker2").Value = Monday.AddDays(2)
            ' Button1 must pass without any message; it leads on to the ContractForm that is
            ' fetched next.
            Assert.Empty(Dialogs.Answering(Sub() Ctl(Of Button)(form, "Button1").PerformClick()))
            Dim booking As ContractForm = Opened(Of ContractForm)()
            Assert.Contains("Booking saved", Dialogs.Answering(Sub() Ctl(Of ToolStripButton)(booking, "SaveButton").PerformClick()))

            ' Rows(0) throws when nothing was saved, so a missing contract fails here. The test
            ' never sets a client, yet the row must still carry C1.
            Dim saved As DataRow = Query("Select * From Contracts2 Where OperativeId='T1' AND Description='Welder'").Rows(0)
            Assert.Equal(Monday, CDate(saved("StartDate")))
            Assert.Equal(Monday.AddDays(2), CDate(saved("EndDate")))
            Assert.Equal("C1", saved("ClientId"))
            ' The Booked Availability row is found through the contract id just read, concatenated
            ' into the SQL text.
            Dim booked As DataTable = Query("Select * From Availability Where Designator='Booked' AND ContractId='" & saved("ContractId").ToString & "'")
            Assert.Equal(Monday.AddDays(2), CDate(booked.Rows(0)("EndDate")))
            ' Exactly one journal entry of event 36 names this contract, so saving must log once
            ' and not twice.
            Assert.Equal(1, Query("Select * From Journal Where Event=36 AND Text='" & saved("ContractId").ToString & "'").Rows.Count)
            ' Monday, Tuesday and Wednesday each add one event, so the count rises by 3.
            Assert.Equal(before + 3, shown())
        End Using
    End Sub

    ''' <summary>
    ''' An end date three days before the start must be refused with a message, adding no pending
    ''' request and opening no booking form.
    ''' </summary>
    <Fact>
    Public Sub ABookingCannotEndBeforeItStarts()
        Using Start()
            ControllerObj.ShowBookingForm()
            Dim form As NewBookingForm = Opened(Of NewBookingForm)()
            Ctl(Of DateTimePicker)(form, "DateTimePicker1").Value = Monday.AddDays(3)
            Ctl(Of DateTimePicker)(form, "DateTimePicker2").Value = Monday
            ' Counted after the dates are set but before the click, so any row the click inserts
            ' would change the count.
            Dim before As Integer = Query("Select * From PendingContracts").Rows.Count
            Assert.Contains("The booking cannot end before it starts", Dialogs.Answering(Sub() Ctl(Of Button)(form, "Button1").PerformClick()))
            Assert.Equal(before, Query("Select * From PendingContracts").Rows.Count)
            Assert.Null(Opened(Of ContractForm)())
        End Using
    End Sub

    ''' <summary>
    ''' The seeded booking TV1 and a one-day request for two painters on Wednesday must both appear
    ''' as tiles, and their text must appear in the view.
    ''' </summary>
    <Fact>
    Public Sub TheClientsTileViewShowsRequestsAndBookings()
        SeedBooking("TV1", "T2", 12D)
        Using Start()
            Assert.True(New PendingContract With {.PendingId = "PR-TV", .Position = "Painter", .StartDate = Monday.AddDays(2), .EndDate = Monday.AddDays(2),
                        .PositionsCount = 2, .Company = "Acme Ltd", .CompanyId = "CO1", .ClientId = "C1"}.Save())
            Assert.Empty(Dialogs.Answering(Sub() ControllerObj.ShowClientView("C1", "CO1", "Acme Ltd", Monday)))
            Dim tiles As List(Of ClientViewItem) = ControllerObj.ClientViewData.TilesDays
            Dim request As ClientViewItem = tiles.Single(Function(t) t.ContractId = "PR-TV")
            ' The tuples compare all four fields at once; TempsRequired is the request's
            ' PositionsCount of 2, and DayDate is its single day.
            Assert.Equal(("Pending", 3, 2, Monday.AddDays(2)), (request.TileType, request.AllocatedTo, request.TempsRequired, request.DayDate))
            ' The seeded booking runs Monday to Friday, so it yields one Booked tile per day: 5.
            Assert.Equal(5, tiles.Where(Function(t) t.ContractId = "TV1" AndAlso t.TileType = "Booked" AndAlso t.OperativeId = "T2").Count())
            Dim shown As New List(Of String)
            ' walk can call itself because the variable is already in scope inside its own lambda;
            ' it gathers the Text of every nested control, so the checks below hold whatever the
            ' layout.
            Dim walk As Action(Of Control) = Sub(c)
                                                  shown.Add(c.Text)
                                                  For Each child As Control In c.Controls
                                                      walk(child)
                                                  Next
                                              End Sub
            walk(ControllerObj.ClientViewObj)
            ' Tina Worker is the display name of T2, the operative on TV1.
            Assert.Contains(shown, Function(text) text.Contains("Tina Worker") AndAlso text.Contains("Filled"))
            Assert.Contains(shown, Function(text) text.Contains("Painter") AndAlso text.Contains("2 required"))
        End Using
    End Sub

    ''' <summary>
    ''' The request spans Monday to Friday but flags only Monday to Thursday. Picking one tile
    ''' selects the flagged days, and picking it again clears them.
    ''' </summary>
    <Fact>
    Public Sub PickingARequestTileSelectsItsDaysAndBookingNeedsAnOperative()
        Using Start()
            Assert.True(New PendingContract With {.PendingId = "PR-SEL", .Position = "Porter", .StartDate = Monday, .EndDate = Monday.AddDays(4),
                        .PositionsCount = 1, .Company = "Acme Ltd", .CompanyId = "CO1", .ClientId = "C1", .Mon = True, .Tue = True, .Wed = True, .Thu = True}.Save())
            Assert.Empty(Dialogs.Answering(Sub() ControllerObj.ShowClientView("C1", "CO1", "Acme Ltd", Monday)))
            Dim data As ClientViewData = ControllerObj.ClientViewData
            Dim first As ClientViewItem = data.TilesDays.First(Function(t) t.ContractId = "PR-SEL")
            ' One tile selects all four flagged days of its request, not just its own day.
            data.SetSelected(first)
            Assert.Equal(4, data.SelectedItems.Count)
            ' With no operative selected, booking must stop with a message and open no form.
            ControllerObj.OperativesModel.SelectedOperativeId = ""
            Assert.Contains("There is no Operative selected in the left panel", Dialogs.Answering(Sub() data.BookSelectedDays()))
            Assert.Null(Opened(Of ContractForm)())
            ' A second SetSelected on the same tile toggles the whole selection off.
            data.SetSelected(first)
            Assert.Empty(data.SelectedItems)
        End Using
    End Sub

    ' A selected request tile clicked again leaves the selection and shows its unselected colour.
    <Fact>
    Public Sub ARequestTileClickedOffLosesItsSelectedColour()
        Using Start()
            Assert.True(New PendingContract With {.PendingId = "PR-OFF", .Position = "Rigger", .StartDate = Monday, .EndDate = Monday,
                        .PositionsCount = 1, .Company = "Acme Ltd", .CompanyId = "CO1", .ClientId = "C1", .Mon = True}.Save())
            ControllerObj.ShowClientView("C1", "CO1", "Acme Ltd", Monday)
            Dim tile As ClientViewItem = ControllerObj.ClientViewData.TilesDays.First(Function(t) t.ContractId = "PR-OFF")
            ' Captured before any selection, so it is the tile's unselected colour.
            Dim unselected As Drawing.Color = tile.BackColor
            ControllerObj.ClientViewData.SetSelected(tile)
            ' The second call toggles the selection back off, and the colour must follow.
            ControllerObj.ClientViewData.SetSelected(tile)
            Assert.Equal(unselected, tile.BackColor)
        End Using
    End Sub

    ' A new booking's tab is shown in front of a booking tab already open.
    <Fact>
    Public Sub BookingSelectedDaysShowsTheNewBookingsTab()
        ' NT1 is opened as a booking tab first, so the new booking's tab must come in front of an
        ' existing one.
        SeedBooking("NT1", "T2", 12D)
        Using Start()
            ' Monday+5 is Saturday, which matches the single Sat flag, so the request has one
            ' selectable tile.
            Assert.True(New PendingContract With {.PendingId = "PR-TAB", .Position = "Fitter", .StartDate = Monday.AddDays(5), .EndDate = Monday.AddDays(5),
                        .PositionsCount = 1, .Company = "Acme Ltd", .CompanyId = "CO1", .ClientId = "C1", .Sat = True}.Save())
            ControllerObj.ShowClientView("C1", "CO1", "Acme Ltd", Monday)
            ControllerObj.OpenContractForm("NT1")
            Dim data As ClientViewData = ControllerObj.ClientViewData
            data.SetSelected(data.TilesDays.First(Function(t) t.ContractId = "PR-TAB"))
            ' Unlike the previous test, an operative is selected, so booking goes ahead with no
            ' message.
            ControllerObj.OperativesModel.SelectedOperativeId = "T3"
            Assert.Empty(Dialogs.Answering(Sub() data.BookSelectedDays()))
            ' Passes only if the tab in front holds the ContractForm that Opened finds after the
            ' booking.
            Assert.Same(Opened(Of ContractForm)(), ControllerObj.TabControl.SelectedTab.Control)
        End Using
    End Sub

    ' The Week View closed as its tab's close button closes it, then opened again, moves a week on
    ' and back, and the closed view leaves the user that the whole screen shares.
    <Fact>
    Public Sub TheWeekViewShowsTheBooking()
        SeedBooking("WV1", "T2", 12D)
        Using Start()
            ControllerObj.ShowPlan()
            ' The Week View tab is found through its TabCollection entry. The page is removed only
            ' when CloseTabPage allows closing, as the tab's close button does.
            Dim page As Crownwood.DotNetMagic.Controls.TabPage = ControllerObj.TabCollection.Single(Function(i) i.ItemId = "Week View").Tab
            If ControllerObj.CloseTabPage(page) Then ControllerObj.TabControl.TabPages.Remove(page)
            ' Reopening after a close must build the view again.
            ControllerObj.ShowPlan()
            ' Lets queued window messages run before the week is stepped.
            Application.DoEvents()
            ControllerObj.WeekForward()
            ControllerObj.WeekBack()
            ' Closing and reopening the view must not change the user the whole screen shares.
            Assert.Equal("Admin", ControllerObj.CurrentUser)
            Dim row As WeekViewObj = WeekViewModelObj.WeekViewData.Single(Function(w) w.ContractId = "WV1")
            Assert.Equal(("Acme Ltd", "Tina Worker", 12D), (row.Company, row.Operative, row.PayRate))
            ' GetCellDate maps a day column name to its date in the week ending Monday+6: Wed
            ' gives Monday+2.
            Assert.Equal(Monday.AddDays(2), New WorkWeek().GetCellDate("Wed", Monday.AddDays(6)))
            ' A column that is not a day, such as Company, gives Nothing.
            Assert.Equal(Nothing, New WorkWeek().GetCellDate("Company", Monday.AddDays(6)))
            ' The booked Monday is painted in the booked colour after a week forward and back.
            Dim grid As DataGridView = Ctl(Of DataGridView)(Opened(Of WeekViewForm)(), "DataGridView1")
            ' This stays the default Color unless the handler below paints the wanted cell.
            Dim painted As Drawing.Color
            ' RowIndex >= 0 skips the header row; only the Mon cell of the WV1 row is recorded.
            AddHandler grid.CellPainting, Sub(s, e) If e.RowIndex >= 0 AndAlso e.ColumnIndex = grid.Columns("Mon").Index AndAlso CType(grid.Rows(e.RowIndex).DataBoundItem, WeekViewObj).ContractId = "WV1" Then painted = e.CellStyle.BackColor
            ControllerObj.WeekForward()
            ControllerObj.WeekBack()
            ' Lets the paint messages from the week change run before the colour is checked.
            Application.DoEvents()
            Assert.Equal(Drawing.Color.FromArgb(255, 90, 147), painted)
        End Using
    End Sub

    ' The Week View opened on a week with no bookings for its user lays out its grid and names the
    ' week, as it does for a week with bookings.
    <Fact>
    Public Sub TheWeekViewOfAnEmptyWeekShowsItsLayout()
        ' No bookings belong to the user "Nobody", so the grid opens empty. Its headers and week
        ' caption must still be set.
        Using Start()
            ControllerObj.CurrentUser = "Nobody"
            ControllerObj.ShowPlan()
            Dim form As WeekViewForm = Opened(Of WeekViewForm)()
            ' The Role column is headed "Job".
            Assert.Equal("Job", Ctl(Of DataGridView)(form, "DataGridView1").Columns("Role").HeaderText)
            ' The caption runs from Monday to Sunday, both formatted dd MMM yyyy.
            Assert.Equal(Monday.ToString("dd MMM yyyy") & " to " & Monday.AddDays(6).ToString("dd MMM yyyy"), Ctl(Of ToolStripTextBox)(form, "ToolStripTextBox1").Text)
        End Using
    End Sub

    ''' <summary>
    ''' A rate that is not a number is refused with a message. Numeric pay and charge rates are
    ''' written to the contract.
    ''' </summary>
    <Fact>
    Public Sub ChangingRatesSavesThemToTheBooking()
        SeedBooking("RC1", "T2", 12D)
        Using Start()
            ControllerObj.ShowPlan()
            Application.DoEvents()
            ' RateChange edits the WeekViewObj row of RC1, and Using disposes the form before the
            ' database is read.
            Using change As New RateChange(WeekViewModelObj.WeekViewData.Single(Function(w) w.ContractId = "RC1"))
                change.Show()
                Ctl(Of TextBox)(change, "TextBox1").Text = "abc"
                Assert.Contains("Please enter the rates as amounts", Dialogs.Answering(Sub() Ctl(Of Button)(change, "Button1").PerformClick()))
                Ctl(Of TextBox)(change, "TextBox1").Text = "15.50"
                Ctl(Of TextBox)(change, "TextBox2").Text = "25.00"
                ' This second click runs without Answering; the values are checked in the database
                ' afterwards.
                Ctl(Of Button)(change, "Button1").PerformClick()
            End Using
            Dim saved As DataRow = Query("Select PayRate, ChargeRate From Contracts2 Where ContractId='RC1'").Rows(0)
            ' CDec turns the two column values into Decimal, so 15.5D and 25D compare exactly.
            Assert.Equal((15.5D, 25D), (CDec(saved(0)), CDec(saved(1))))
        End Using
    End Sub

    ''' <summary>
    ''' An end date changed on the booking form is saved and logged once under the operative.
    ''' </summary>
    <Fact>
    Public Sub ABookingsNewEndDateIsSavedAndLogged()
        SeedBooking("UP1", "T2", 12D)
        Using Start()
            ControllerObj.OpenContractForm("UP1")
            Dim form As ContractForm = Opened(Of ContractForm)()
            ' The edit goes straight into the PropertyGrid's Contract object, so the Save must
            ' pick it up from there.
            CType(Ctl(Of PropertyGrid)(form, "PropertyGrid1").SelectedObject, Contract).EndDate = Monday.AddDays(3)
            Assert.Contains("Booking saved", Dialogs.Answering(Sub() Ctl(Of ToolStripButton)(form, "SaveButton").PerformClick()))
            Assert.Equal(Monday.AddDays(3), CDate(Query("Select EndDate From Contracts2 Where ContractId='UP1'").Rows(0)(0)))
            ' Exactly one LogItems row for T2 has a subject starting "Contract End date changed".
            Assert.Equal(1, Query("Select * From LogItems Where ItemId='T2' AND Subject LIKE 'Contract End date changed%'").Rows.Count)
        End Using
    End Sub
End Class
