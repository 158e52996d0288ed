' Covers shifts, company statuses, the temp search, unfilled requests, work records, the accounts
' export, the availability list, and deletion from the operatives and clients lists. Every test
' but one runs inside Start's Using block against the shared "Server" database. Private handlers
' are reached through reflection and called directly. Seeded rows and the fixed Monday give each
' assertion known numbers, such as 8 + 6.5 = 14.5 worked hours.
Imports System.IO
Imports TempStaff2

' The shifts, search, unfilled bookings, availability, work record and accounts export screens, and the operatives list.
<Collection("Server")>
Public Class ScreensTests
    ''' <summary>
    ''' Kept for its Folder, under which the accounts export writes its sheet.
    ''' </summary>
    Private ReadOnly server As ServerFixture

    Public Sub New(server As ServerFixture)
        Me.server = server
    End Sub

    <Fact>
    Public Sub ANewShiftIsSaved()
        Using Start()
            ControllerObj.ShowShifts()
            Dim form As ShiftList = Opened(Of ShiftList)()
            ControllerObj.NewShift()
            ' Last() is taken as the row NewShift added; the row is named before the Save.
            ControllerObj.Shifts.Rows.Cast(Of DataRow).Last()("Text") = "Night"
            Ctl(Of ToolStripButton)(form, "SaveButton").PerformClick()
            ' The shift must reach the Shifts table, and the screen's own table must still hold it
            ' afterwards.
            Assert.Equal(1, Query("Select * From Shifts Where Text='Night'").Rows.Count)
            Assert.Contains(ControllerObj.Shifts.Rows.Cast(Of DataRow), Function(r) r("Text").ToString = "Night")
        End Using
    End Sub

    ' Update Company Statuses: only a company with D2D work in the last two weeks is Using.
    <Fact>
    Public Sub OnlyACompanyWithRecentWorkIsMarkedUsing()
        ' Item3 is the offset in days of each company's only work: CS1 worked 3 days ago but is
        ' Lapsed, and CS2 worked 60 days ago but is Using, so both must flip.
        For Each c In {("CS1", "Lapsed", -3), ("CS2", "Using", -60)}
            Seed("Companies", "CompanyId", c.Item1, "CompanyName", c.Item1 & " Ltd", "CompanyStatus", c.Item2)
            Seed("Contracts2", "ContractId", "K" & c.Item1, "CompanyId", c.Item1, "ContractType", "D2D", "StartDate", Date.Today.AddDays(-90))
            Seed("TimeRegister", "RegisterId", "R" & c.Item1, "ContractId", "K" & c.Item1, "StartTime", Date.Today.AddDays(c.Item3), "UnitsWorked", 8)
        Next
        Using Start()
            ' The update must show exactly one message.
            Assert.Equal({"Company Statuses updated"}, Dialogs.Answering(Sub() ControllerObj.SetCompanyStatus()))
        End Using
        ' Read after the Using block ends; ordered by CompanyId, so CS1's status comes first.
        Dim status = Query("Select CompanyId, CompanyStatus From Companies Where CompanyId IN ('CS1', 'CS2') Order By CompanyId").Rows.Cast(Of DataRow).Select(Function(r) r(1).ToString)
        Assert.Equal({"Using", "Lapsed"}, status)
    End Sub

    <Fact>
    Public Sub TempsAreFoundBySkillAndWithinTheRadiusOfThePostcode()
        Using Start()
            Dim search As New ComposePreSearch(ControllerObj)
            Dim wanted As New PreSearchObj With {.PrimarySkill = "Welding", .Status = "", .Postcode = "ZZ1 1AA", .Radius = "30"}
            Dim text As String = search.CreateSearchString(wanted)
            ' The search string joins the criteria that are set with AND; the empty Status adds
            ' nothing.
            Assert.Equal("Proximity1 AND PrimarySkill1", text)
            ' Only T1 has the skill within 30 of the postcode.
            Assert.Equal({"T1"}, search.PerformSearch(text).Rows.Cast(Of DataRow).Select(Function(r) r("ContactId").ToString))
            ' Cleared before reuse so the earlier criteria cannot carry over into the second
            ' search.
            search.Clear()
            wanted.Postcode = ""
            ' Without a postcode, both T1 and T2 match on skill; OrderBy makes the check
            ' independent of row order.
            Assert.Equal({"T1", "T2"}, search.PerformSearch(search.CreateSearchString(wanted)).Rows.Cast(Of DataRow).Select(Function(r) r("ContactId").ToString).OrderBy(Function(id) id))
        End Using
    End Sub

    <Fact>
    Public Sub UnfilledBookingsListTheOpenPositionsOfTheWeek()
        Using Start()
            Assert.True(New PendingContract With {.PendingId = "PR-UN", .Position = "Scaffolder", .StartDate = Monday.AddDays(3), .EndDate = Monday.AddDays(3),
                        .PositionsCount = 3, .Company = "Acme Ltd", .CompanyId = "CO1", .ClientId = "C1"}.Save())
            ControllerObj.ShowUnFilled()
            Dim grid As DataGridView = Ctl(Of DataGridView)(Opened(Of UnFilledBookings)(), "DataGridView1")
            Dim row As DataRowView = CType(grid.DataSource, BindingSource).Cast(Of DataRowView).Single(Function(r) r("Position").ToString = "Scaffolder")
            ' Three positions with none filled show UnFilled 3, with Jane Client as the client
            ' shown for C1.
            Assert.Equal(("Acme Ltd", "Jane Client", 3), (row("Company").ToString, row("Client").ToString, CInt(row("UnFilled"))))
        End Using
    End Sub

    <Fact>
    Public Sub ATempsWorkRecordTotalsTheHoursOfEachWeek()
        SeedBooking("WR1", "T3", 10D)
        ' Monday's 8 hours and Tuesday's 6.5 fall in one week, so Single() expects one week row
        ' totalling 14.5.
        Seed("TimeRegister", "RegisterId", "TR-WR1", "OperativeId", "T3", "ContractId", "WR1", "StartTime", Monday, "UnitsWorked", 8D, "AllocateTimeTo", 0)
        Seed("TimeRegister", "RegisterId", "TR-WR2", "OperativeId", "T3", "ContractId", "WR1", "StartTime", Monday.AddDays(1), "UnitsWorked", 6.5D, "AllocateTimeTo", 0)
        Using Start()
            ControllerObj.ShowWorkRecord("T3", "Terry Hand")
            Dim record As TempRecControl = Opened(Of TempRecord)().Controls.OfType(Of TempRecControl).Single()
            ' StartsWith allows more text after the operative's name in the label.
            Assert.StartsWith("Terry Hand", Ctl(Of Label)(record, "Label1").Text)
            Dim week As DataRowView = CType(Ctl(Of DataGridView)(record, "DataGridView1").DataSource, DataView).Cast(Of DataRowView).Single()
            Assert.Equal(("Acme Ltd", "Welder", 14.5D, "Hours"), (week("Company").ToString, week("Role").ToString, CDec(week("Worked")), week("Units").ToString))
        End Using
    End Sub

    <Fact>
    Public Sub TheAccountsExportWritesTheWeeksHoursToTheSheet()
        SeedBooking("AC1", "T2", 11D)
        ' Tuesday 7.5 plus Wednesday 8 gives the 15.5 expected in Hours1.
        For Each t In {("TR-AC1", 1, 7.5D), ("TR-AC2", 2, 8D)}
            Seed("TimeRegister", "RegisterId", t.Item1, "OperativeId", "T2", "ContractId", "AC1", "StartTime", Monday.AddDays(t.Item2),
                 "UnitsWorked", t.Item3, "PayRate", 11D, "ChargeRate", 21D, "AllocateTimeTo", 0)
        Next
        Dim output As String = Path.Combine(server.Folder, "excel")
        ' The export's output folder is set through EXCEL_OUTPUT before Start, inside the
        ' fixture's folder.
        Environment.SetEnvironmentVariable("EXCEL_OUTPUT", output)
        RSObjectModel.Application.FileServer = New DBFiles
        Using Start()
            ControllerObj.ShowAccounts()
            Dim form As Accounts = Opened(Of Accounts)()
            ' The export must pass without any message.
            Assert.Empty(Dialogs.Answering(Sub() Ctl(Of ToolStripButton)(form, "ExportButton").PerformClick()))
            Dim line As AccountsCYVEVIA = CType(Ctl(Of BindingSource)(form, "BindingSource1").DataSource, List(Of AccountsCYVEVIA)).Single(Function(a) a.ContractId = "AC1")
            Assert.Equal(("Tina Worker", "Jane Client", 15.5D), (line.Candidate, line.Client, line.Hours1))
            ' The sheet is read only after a fixed 1.5-second wait.
            Threading.Thread.Sleep(1500)
            ' Single() fails unless exactly one CSV was written.
            Dim sheet As String = File.ReadAllText(Directory.GetFiles(output, "*.csv").Single())
            Assert.Contains(",Tina Worker,100,501,Jane Client,", sheet)
            ' Hours and the pay and charge rates appear with two decimals: 15.50, 11.00 and 21.00.
            Assert.Contains(",15.50,11.00,21.00,", sheet)
        End Using
    End Sub

    ' A booking whose availability runs to the week end but works Monday to Friday shows its company on
    ' the weekdays only.
    <Fact>
    Public Sub AvailabilityShowsABookingOnItsWorkingDaysOnly()
        SeedBooking("AV1", "T3", 10D)
        ' The seeded availability row AAV1 is stretched to Sunday, Monday+6, written as
        ' yyyy-MM-dd.
        Query("Update Availability Set EndDate='" & Monday.AddDays(6).ToString("yyyy-MM-dd") & "' Where AvailabilityId='AAV1'")
        Using Start()
            ControllerObj.OpenAvailability()
            Dim row As DataRowView = Ctl(Of BindingSource)(Opened(Of OpAvailability)(), "BindingSource1").Cast(Of DataRowView).Single(Function(r) r("ContactId").ToString = "T3")
            ' Monday and Friday show the company, while Saturday and Sunday must not, even though
            ' availability covers them.
            Assert.Equal({True, True, False, False}, {"Mon", "Fri", "Sat", "Sun"}.Select(Function(d) row(d).ToString = "Acme Ltd"))
        End Using
    End Sub

    ' A week picked in the list heads its day columns with that week's dates.
    <Fact>
    Public Sub AvailabilityHeadsAPickedWeekWithItsDates()
        Using Start()
            ControllerObj.OpenAvailability()
            Dim form As OpAvailability = Opened(Of OpAvailability)()
            ' The picker form gets next Monday, Monday+7, before Button1 confirms it.
            Handling(Sub(f)
                         Ctl(Of MonthCalendar)(f, "MonthCalendar1").SetDate(Monday.AddDays(7))
                         Ctl(Of Button)(f, "Button1").PerformClick()
                     End Sub, Sub() Ctl(Of ToolStripButton)(form, "ToolStripButton1").PerformClick())
            ' The Mon column header becomes "Mon/" plus the picked Monday's two-digit day.
            Assert.Equal("Mon/" & Monday.AddDays(7).ToString("dd"), Ctl(Of DataGridView)(form, "DataGridView1").Columns("Mon").HeaderText)
        End Using
    End Sub

    ' A surname or job title typed in the search boxes that no operative has (a wildcard or bracket
    ' in it searched for as itself) leaves the list empty; a double-click on the empty list opens nothing.
    <Fact>
    Public Sub ADoubleClickOnAnEmptyAvailabilityListDoesNothing()
        Using Start()
            ' T3 is given surname Hand and job Welder, so each search below would match T3 if its
            ' wildcard or bracket were read as a pattern.
            Query("Update Contacts Set LastName='Hand', JobTitle='Welder' Where ContactId='T3'")
            ControllerObj.OpenAvailability()
            Dim form As OpAvailability = Opened(Of OpAvailability)()
            Dim grid As DataGridView = Ctl(Of DataGridView)(form, "DataGridView1")
            For Each box In {("ToolStripTextBox2", "Hand*"), ("ToolStripTextBox3", "Weld[")}
                Ctl(Of ToolStripTextBox)(form, box.Item1).Text = box.Item2
                ' Calls the box's private KeyUp handler directly, passing Keys.Y as an ordinary
                ' key.
                form.GetType().GetMethod(box.Item1 & "_KeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {Nothing, New KeyEventArgs(Keys.Y)})
                Assert.Equal(0, grid.Rows.Count)
            Next
            ' Raises a double-click on the empty grid; the test passes if nothing throws.
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {EventArgs.Empty})
        End Using
    End Sub

    ' The Delete key on a middle operative, just dragged in, removes that one from the list and the
    ' HotLists, though the handler's AcceptChanges resets the sorted list and the SelectionChanged
    ' handler reads the current row's item (GridDeleteKey); no blank row stays to be clicked, and the
    ' held operative is the current row's (taken again on UserDeletedRow).
    <Fact>
    Public Sub TheDeleteKeyRemovesTheSelectedOperative()
        ' Tobi Mid sorts between Tina Worker and Tom Temp, so after T4 is added the list reads
        ' Terry, Tina, Tobi, Tom, and row 2 is the middle one.
        Seed("Contacts", "ContactId", "T4", "Descriptor", 2, "DisplayName", "Tobi Mid")
        Seed("Candidates", "ContactId", "T4", "PayRollNo", "PT4")
        Using main As TempsMain = Start()
            ControllerObj.AddToOperatives("T4")
            Dim grid As DataGridView = Ctl(Of DataGridView)(main, "DataGridView1")
            grid.CurrentCell = grid.Rows(2).Cells("DisplayName")
            ' 0x100 is the Windows key-down message, with Delete as its key. True means the filter
            ' handled it.
            Assert.True(New GridDeleteKey().PreFilterMessage(Message.Create(grid.Handle, &H100, New IntPtr(Keys.Delete), IntPtr.Zero)))
            Assert.Equal({"Terry Hand", "Tina Worker", "Tom Temp"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("DisplayName").Value)))
            Assert.Empty(Query("Select * From HotLists Where ObjectId='T4'").Rows)
            ' The held operative must be whichever row is current after the delete.
            Assert.Equal(CStr(grid.CurrentRow.Cells("ContactId").Value), ControllerObj.OperativesModel.SelectedOperativeId)
            ' Visiting every remaining row checks that no blank row is left to throw when clicked.
            For Each row As DataGridViewRow In grid.Rows
                grid.CurrentCell = row.Cells("DisplayName")
            Next
        End Using
    End Sub

    ' Of two selected clients, the row the grid deletes (UserDeletingRow, raised first for the other
    ' of them than the first in SelectedRows, as .NET's grid does) is the client taken off the list.
    <Fact>
    Public Sub DeletingASelectedClientRowTakesThatClientOffTheList()
        For Each c In {("C8", "Bay Builders"), ("C9", "Cove Carpentry")}
            Seed("Contacts", "ContactId", c.Item1, "Descriptor", 1, "DisplayName", c.Item2 & " Contact", "Company", c.Item2)
            ' C8 and C9 join Admin's Temp Clients list next to C1, which is already on it.
            Seed("Collections", "ListItemId", "L" & c.Item1, "ListName", "Temp Clients", "ObjectId", c.Item1, "ItemType", 0, "Username", "Admin")
        Next
        Using main As TempsMain = Start()
            Dim grid As DataGridView = Ctl(Of DataGridView)(Ctl(Of SplitContainer)(main, "SplitContainer2").Panel2.Controls.OfType(Of CustomerList).Single(), "DataGridView1")
            grid.ClearSelection()
            For Each row As DataGridViewRow In grid.Rows
                row.Selected = {"Bay Builders", "Cove Carpentry"}.Contains(CStr(row.Cells("Company").Value))
            Next
            ' SelectedRows(1) is the row the grid deletes; SelectedRows(0) is the one that must
            ' stay.
            Dim deleted As DataGridViewRow = grid.SelectedRows(1)
            Dim kept As String = CStr(grid.SelectedRows(0).Cells("ContactId").Value)
            Dim e As New DataGridViewRowCancelEventArgs(deleted)
            ' OnUserDeletingRow raises UserDeletingRow directly, as a user's delete would.
            GetType(DataGridView).GetMethod("OnUserDeletingRow", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {e})
            Assert.False(e.Cancel)
            ' Only C1 and the kept client remain on the list.
            Assert.Equal({"C1", kept}, Query("Select ObjectId From Collections Where ListName='Temp Clients' Order By ObjectId").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
        End Using
    End Sub

    ' A wildcard or bracket typed in the clients' search box is searched for as itself.
    <Fact>
    Public Sub TheClientSearchTakesWildcardsAndBracketsAsTyped()
        Using main As TempsMain = Start()
            Dim list As CustomerList = Ctl(Of SplitContainer)(main, "SplitContainer2").Panel2.Controls.OfType(Of CustomerList).Single()
            ' Matches no client, because the wildcard and bracket are searched for as literal
            ' characters.
            Ctl(Of ToolStripTextBox)(list, "ToolStripTextBox1").Text = "Acme*["
            GetType(CustomerList).GetMethod("ToolStripTextBox1_KeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list, {Nothing, Nothing})
            Assert.Equal(0, Ctl(Of BindingSource)(list, "BindingSource1").Count)
        End Using
    End Sub

    ' Operatives > Delete Calendar Booking asks, as the calendar's own button does, about the booking
    ' on the day pressed in the calendar on screen: No keeps it, Yes removes its rows. Another
    ' operative's calendar, open behind it with its booked day pressed, keeps its booking.
    <Fact>
    Public Sub DeleteCalendarBookingRemovesTheBookingOnThePressedDay()
        Seed("Contacts", "ContactId", "T5", "Descriptor", 2, "DisplayName", "Dee Cal")
        Seed("Contacts", "ContactId", "T6", "Descriptor", 2, "DisplayName", "Eve Cal")
        SeedBooking("DC1", "T5", 11D)
        SeedBooking("DC2", "T6", 12D)
        ' A rate instance for DC1 gives the Yes answer a RateInstances row to remove.
        Seed("RateInstances", "RateInstanceId", "RDC1", "ContractId", "DC1", "RateId", "RDC", "StartDate", Monday, "ExpiryDate", Monday.AddDays(4), "PayRate", 11, "ChargeRate", 21)
        Using main As TempsMain = Start()
            Dim press = Sub(calendar As DataGridView)
                            ' Late-bound through Object, this finds the calendar cell whose
                            ' StartTime is Tuesday, Monday+1, a booked day.
                            Dim day As Object = calendar.Rows.Cast(Of DataGridViewRow).SelectMany(Function(r) r.Cells.Cast(Of Object)).First(Function(c) c.StartTime = Monday.AddDays(1))
                            Dim cell As Drawing.Rectangle = calendar.GetCellDisplayRectangle(day.ColumnIndex, day.RowIndex, False)
                            ' Presses the left button 5 pixels inside that cell's top-left corner.
                            GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(calendar, {New MouseEventArgs(MouseButtons.Left, 1, cell.X + 5, cell.Y + 5, 0)})
                        End Sub
            ' T6's booked day is pressed first, in a calendar that then goes behind T5's.
            press(Ctl(Of DataGridView)(ControllerObj.OperativeDblClick("T6", "Eve Cal", False), "Calendar1"))
            Dim grid As DataGridView = Ctl(Of DataGridView)(ControllerObj.OperativeDblClick("T5", "Dee Cal", False), "Calendar1")
            Application.DoEvents()
            Dim item As ToolStripItem = CType(Ctl(Of MenuStrip)(main, "MenuStrip1").Items.Cast(Of ToolStripItem).First(Function(m) m.Text = "Operatives"), ToolStripMenuItem).DropDownItems.Cast(Of ToolStripItem).First(Function(m) m.Text = "Delete Calendar Booking")
            ' No runs first and must leave DC1; Yes then removes it, so the count goes 1 and then
            ' 0.
            For Each answer In {"No", "Yes"}
                press(grid)
                Dim asked As New List(Of String)
                Dialogs.Handling(Sub(f)
                                     ' Forms without message text are ignored; only the question
                                     ' is recorded and answered.
                                     If MessageText(f) Is Nothing Then Return
                                     asked.Add(MessageText(f))
                                     f.Controls.OfType(Of Button).First(Function(b) b.Text = answer).PerformClick()
                                 End Sub, Sub() item.PerformClick())
                ' Each pass asks exactly one question, naming the booking's company.
                Assert.Equal({"Are you sure you want to delete the booking with Acme Ltd?"}, asked)
                Assert.Equal(If(answer = "No", 1, 0), Query("Select * From Contracts2 Where ContractId='DC1'").Rows.Count)
            Next
            Assert.Empty(Query("Select * From Availability Where ContractId='DC1'").Rows)
            Assert.Empty(Query("Select * From RateInstances Where ContractId='DC1'").Rows)
            ' The other operative's booking DC2 survives, though its day was pressed too.
            Assert.Single(Query("Select * From Contracts2 Where ContractId='DC2'").Rows)
        End Using
    End Sub
End Class
