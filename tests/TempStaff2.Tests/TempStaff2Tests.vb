' The constructor calls AddInHost.Start, which returns at once after its first run, so every test
' shares one host window, tab controller and main menu; the HostCleanup class fixture closes them.
' Tests that need a fresh module close it with CloseModule and reopen it with OpenModule. They
' seed their own rows through raw SQL, which the week view and WeekViewModel then read. Messages
' the program raises are collected by Dialogs.Answering and asserted empty unless a test expects
' them.
Imports System.IO
Imports TempStaff2

' TempStaff2 joined to the program: the start loads it, its menu item and Ctrl+B open its tab, the
' week view shows the week's bookings, the tab closes, and a screen's tab closes by the close button.
<Collection("Server")>
Public Class TempStaff2Tests
    Implements IClassFixture(Of HostCleanup)
    ''' <summary>
    ''' Kept for its Folder, where the add-in loading test writes a fake DLL.
    ''' </summary>
    Private ReadOnly server As ServerFixture
    ''' <summary>
    ''' The current week's Sunday; bookings are placed by day offsets from it.
    ''' </summary>
    Private ReadOnly weekEnding As Date = New WorkWeek().GetWeekEnding(Date.Today)

    Public Sub New(server As ServerFixture, cleanup As HostCleanup)
        Me.server = server
        AddInHost.Start()
    End Sub

    ''' <summary>
    ''' Makes an operative contact whose id is id plus P, and a contract for it that works Monday
    ''' and Tuesday at pay 11 and charge 15. For example, WV1 gives contact WV1P and contract WV1.
    ''' The finish value goes into the SQL unquoted, so callers pass Day's quoted date or NULL.
    ''' </summary>
    Private Sub AddBooking(id As String, company As String, user As String, start As Date, finish As String)
        RRdata.DataSave.SQLNonQuery(String.Format("INSERT INTO Contacts (ContactId, DisplayName, LastName) VALUES ('{0}P', 'Temp {0}', '{0}')", id))
        RRdata.DataSave.SQLNonQuery(String.Format("INSERT INTO Contracts2 (ContractId, CompanyName, OperativeId, Description, Username, StartDate, EndDate, WorkMon, WorkTue, PayRate, ChargeRate) " &
            "VALUES ('{0}', '{1}', '{0}P', 'Driver', '{2}', '{3:yyyy-MM-dd}T00:00:00', {4}, 1, 1, 11, 15)", id, company, user, start, finish))
    End Sub

    ''' <summary>
    ''' A quoted yyyy-MM-dd SQL literal, used for AddBooking's finish.
    ''' </summary>
    Private Shared Function Day(d As Date) As String
        Return "'" & d.ToString("yyyy-MM-dd") & "'"
    End Function

    ''' <summary>
    ''' Checks that closing showed no message and left no Temp Staff2 tab, so the next OpenModule
    ''' builds a new screen.
    ''' </summary>
    Private Sub CloseModule()
        Assert.Empty(AddInHost.CloseModule())
        Assert.Empty(AddInHost.ModuleTabs)
    End Sub

    Private Function Click(main As TempsMain, menu As String, item As String) As List(Of String)
        Dim strip As MenuStrip = AddInHost.Find(Of MenuStrip)(main)
        ' Finds the top-level item by its text and then its drop-down item by text; First throws
        ' if either is missing.
        Dim entry As ToolStripItem = CType(strip.Items.Cast(Of ToolStripItem).First(Function(m) m.Text = menu), ToolStripMenuItem).DropDownItems.Cast(Of ToolStripItem).First(Function(m) m.Text = item)
        ' The click and a message pump run inside Answering, so messages shown while the screen
        ' opens are returned.
        Return Dialogs.Answering(Sub()
                                     entry.PerformClick()
                                     Application.DoEvents()
                                 End Sub)
    End Function

    <Fact>
    Public Sub TheStartLoadsTheConfiguredAddInAndItsMenuItem()
        ' The folder is relative; LoadAddIns makes the repository root current before loading.
        Assert.Equal("TempStaff2/bin/Debug/net48/", CType(RSObjectModel.Application.Settings, Settings).AddInsFolder)
        Dim before As Integer = AddInHost.MenuItems.Count
        Assert.Empty(AddInHost.LoadAddIns("TempStaff2"))
        ' Other tests may already have loaded the add-in, so the count is compared with its value
        ' before this load rather than with one.
        Assert.Equal(before + 1, AddInHost.MenuItems.Count)
    End Sub

    <Fact>
    Public Sub AnAddInThatCannotLoadIsReportedAndAMissingOneSkipped()
        Dim settings = CType(RSObjectModel.Application.Settings, Settings)
        Dim folder As String = Path.Combine(server.Folder, "addins")
        Directory.CreateDirectory(folder)
        ' A text file named as a DLL stands for an add-in that cannot load; Missing has no file at
        ' all.
        File.WriteAllText(Path.Combine(folder, "Broken.dll"), "not an assembly")
        Dim configured As String = settings.AddInsFolder
        settings.AddInsFolder = folder
        Try
            Dim messages = AddInHost.LoadAddIns("Missing", "Broken")
            ' Missing is skipped without a message, so only Broken is reported.
            Assert.Single(messages)
            Assert.StartsWith("Add-in Broken not loaded", messages(0))
        Finally
            ' Restored so later loads use the real add-ins folder.
            settings.AddInsFolder = configured
        End Try
    End Sub

    <Fact>
    Public Sub TheMenuItemOpensTheModuleInATab()
        ' Closing first makes OpenModule go through the menu item's click.
        CloseModule()
        Dim main As TempsMain = AddInHost.OpenModule()
        Dim tab As RSObjectModel.Tab = Assert.Single(AddInHost.ModuleTabs)
        ' The new tab is selected, its document's type is TempStaff2, and its page hosts the
        ' returned screen itself.
        Assert.Equal("TempStaff2", tab.Document.RSType)
        Assert.Same(tab.TabPage, AddInHost.Tabs.SelectedTab)
        Assert.Same(main, tab.TabPage.Control)
        Assert.NotNull(GlobalVariables.ControllerObj)
    End Sub

    <Fact>
    Public Sub CtrlBOpensTheModuleOrBringsTheOpenOneForward()
        CloseModule()
        ' With the module closed, ShowTempStaff2 opens exactly one tab.
        Assert.Empty(Dialogs.Answering(Sub() AddInHost.Controller.ShowTempStaff2()))
        Dim tab As RSObjectModel.Tab = Assert.Single(AddInHost.ModuleTabs)

        Dim other As RSObjectModel.Document = RSObjectModel.Application.Documents.New("Other", "Other", "")
        other.Inspector = New Panel
        ' The host shows each added document, so the new page takes the selection away from the
        ' module.
        Assert.Empty(Dialogs.Answering(Sub() RSObjectModel.Application.Documents.Add(other)))
        Assert.NotSame(tab.TabPage, AddInHost.Tabs.SelectedTab)
        ' A second call reselects the existing tab instead of opening another.
        Assert.Empty(Dialogs.Answering(Sub() AddInHost.Controller.ShowTempStaff2()))
        Assert.Same(tab, Assert.Single(AddInHost.ModuleTabs))
        Assert.Same(tab.TabPage, AddInHost.Tabs.SelectedTab)
    End Sub

    <Fact>
    Public Sub ClosingTheTabClosesTheModuleAndItsScreens()
        Dim main As TempsMain = AddInHost.OpenModule()
        ' Week View gives the module a child screen, which closing must dispose as well.
        Assert.Empty(Click(main, "Week", "Week View"))
        Dim doc As RSObjectModel.Document = AddInHost.ModuleTabs.First.Document
        CloseModule()
        Assert.DoesNotContain(doc, RSObjectModel.Application.Documents.Cast(Of RSObjectModel.Document))
        Assert.True(main.IsDisposed)
    End Sub

    ' Week View and Summary open; a left click on the close button at the right end of the screens' tab strip.
    <Fact>
    Public Sub TheCloseButtonClosesTheSelectedScreen()
        Dim main As TempsMain = AddInHost.OpenModule()
        Assert.Empty(Click(main, "Week", "Week View"))
        Assert.Empty(Click(main, "Week", "Summary"))
        Dim tabs = AddInHost.Find(Of Crownwood.DotNetMagic.Controls.TabControl)(main)
        ' Summary was opened last, so it is the selected screen.
        Dim summary = tabs.SelectedTab
        ' A point 10 pixels from the right edge and 10 pixels down, where the strip's close button
        ' is.
        Dim press As New MouseEventArgs(MouseButtons.Left, 1, tabs.Width - 10, 10, 0)
        Assert.Empty(Dialogs.Answering(Sub()
                                           For Each handler In {"OnMouseDown", "OnMouseUp"}
                                               ' OnMouseDown and OnMouseUp are protected members of
                                               ' Control, so they are invoked by reflection, in
                                               ' that order, to make one full click.
                                               GetType(Control).GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(tabs, {press})
                                           Next
                                       End Sub))
        Assert.False(tabs.TabPages.Contains(summary))
        ' The screen that is selected after the close is shown.
        Assert.True(tabs.SelectedTab.Control.Visible)
    End Sub

    <Fact>
    Public Sub ClosingTheTabWithAnOperativeSelectedClosesItAndItOpensAgain()
        ' Descriptor 2 and a type-4 hot list row for Admin, like the seeded temps, put this
        ' contact in the module's operative grid.
        RRdata.DataSave.SQLNonQuery("INSERT INTO Contacts (ContactId, DisplayName, LastName, Descriptor) VALUES ('CS1P', 'Temp CS1', 'CS1', 2)")
        RRdata.DataSave.SQLNonQuery("INSERT INTO HotLists (HotListId, ObjectId, Username, Type) VALUES ('CS1H', 'CS1P', 'Admin', 4)")
        CloseModule()
        Dim main As TempsMain = AddInHost.OpenModule()
        ' Several grids share the name DataGridView1; the operative grid is the one with a
        ' MobileTel column.
        Dim grid = main.Controls.Find("DataGridView1", True).Cast(Of DataGridView).First(Function(g) g.Columns.Contains("MobileTel"))
        grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("DisplayName").Value) = "Temp CS1").Selected = True
        CloseModule()
        Assert.True(main.IsDisposed)
        ' Reopening gives a new screen, not the disposed one.
        Assert.NotSame(main, AddInHost.OpenModule())
    End Sub

    <Fact>
    Public Sub TheWeekViewShowsTheBookingsOfTheWeek()
        ' WV1 runs from this Monday (weekEnding-6) to Friday (weekEnding-2); WV2 ends on the
        ' previous Sunday (weekEnding-7).
        AddBooking("WV1", "Week View Ltd", "Admin", weekEnding.AddDays(-6), Day(weekEnding.AddDays(-2)))
        AddBooking("WV2", "Last Week Ltd", "Admin", weekEnding.AddDays(-20), Day(weekEnding.AddDays(-7)))
        ' 7.5 units on weekEnding-5, the Tuesday, which the view should show in the Tue column.
        RRdata.DataSave.SQLNonQuery(String.Format("INSERT INTO TimeRegister (RegisterId, OperativeId, ContractId, StartTime, UnitsWorked) VALUES ('WVT', 'WV1P', 'WV1', '{0:yyyy-MM-dd}T00:00:00', 7.5)", weekEnding.AddDays(-5)))
        CloseModule()
        Dim main As TempsMain = AddInHost.OpenModule()

        Assert.Empty(Click(main, "Week", "Week View"))
        Dim grid As DataGridView = AddInHost.Find(Of DataGridView)(AddInHost.Find(Of WeekViewForm)(main))
        ' Rows are keyed by company; ToDictionary throws if two rows share one.
        Dim rows = grid.Rows.Cast(Of DataGridViewRow).ToDictionary(Function(r) CStr(r.Cells("Company").Value))
        Assert.Equal(7.5D, CDec(rows("Week View Ltd").Cells("Tue").Value))
        Assert.False(rows.ContainsKey("Last Week Ltd"))
    End Sub

    <Fact>
    Public Sub AWeekHoldsTheBookingsThatOverlapItForTheUser()
        ' This week runs from weekEnding-6 to weekEnding. WR1 has no end, WR2 ends far in the
        ' past, WR3 ends on this Monday and WR4 starts on this Sunday. WR5 ended last Sunday, WR6
        ' starts next Monday, and WR7 belongs to another user.
        AddBooking("WR1", "Open Ended Ltd", "Admin", weekEnding.AddDays(-30), "NULL")
        AddBooking("WR2", "No End Ltd", "Admin", weekEnding.AddDays(-30), "'2000-01-01'")
        AddBooking("WR3", "Ends Monday Ltd", "Admin", weekEnding.AddDays(-30), Day(weekEnding.AddDays(-6)))
        AddBooking("WR4", "Starts Sunday Ltd", "Admin", weekEnding, "NULL")
        AddBooking("WR5", "Ended Sunday Ltd", "Admin", weekEnding.AddDays(-30), Day(weekEnding.AddDays(-7)))
        AddBooking("WR6", "Next Week Ltd", "Admin", weekEnding.AddDays(1), "NULL")
        AddBooking("WR7", "Other User Ltd", "Someone", weekEnding.AddDays(-6), "NULL")
        Dim model As New WeekViewModel
        model.GetData("Admin", weekEnding, "")
        Dim shown = model.WeekViewData.Select(Function(b) b.Company).ToList
        ' Subset allows rows from earlier tests. The four listed bookings must all be present,
        ' including WR2 despite its past end date.
        Assert.Subset(shown.ToHashSet, {"Open Ended Ltd", "No End Ltd", "Ends Monday Ltd", "Starts Sunday Ltd"}.ToHashSet)
        Assert.DoesNotContain("Ended Sunday Ltd", shown)
        Assert.DoesNotContain("Next Week Ltd", shown)
        Assert.DoesNotContain("Other User Ltd", shown)

        ' With AllUsers set, another user's booking is included too.
        model.AllUsers = True
        model.GetData("Admin", weekEnding, "")
        Assert.Contains("Other User Ltd", model.WeekViewData.Select(Function(b) b.Company))
    End Sub

    <Fact>
    Public Sub TheWorkWeekRunsMondayToSundayAndOnlyDayColumnsHaveDates()
        Dim week As New WorkWeek
        Assert.Equal(weekEnding, week.GetWeekEnding(weekEnding))
        ' The Sunday and the Monday six days before it give the same week ending.
        Assert.Equal(weekEnding, week.GetWeekEnding(weekEnding.AddDays(-6)))
        Assert.Equal(weekEnding.AddDays(-6), week.GetCellDate("Mon", weekEnding))
        Assert.Equal(weekEnding, week.GetCellDate("Sun", weekEnding))
        ' Columns that are not days, such as Total and Company, get Nothing instead of a date.
        Assert.Equal(Nothing, week.GetCellDate("Total", weekEnding))
        Assert.Equal(Nothing, week.GetCellDate("Company", weekEnding))
    End Sub
End Class
