' The diary jobs: an entry made in the week view, a call-back set on a contact and listed, the Today page.
<Collection("Server")>
Public Class DiaryTests
    ''' <summary>
    ''' xUnit builds a new instance for every test, so this constructor sets all three login values
    ''' to Admin before each one. The fixture is taken but not kept.
    ''' </summary>
    Public Sub New(server As ServerFixture)
        RRdata.sLogInName = "Admin"
        RRdata.userId = "U1"
        RSObjectModel.Application.LoginName = "Admin"
    End Sub

    ' Right-click Wednesday > New Diary Entry, then OK in the entry dialog with a subject and a time.
    <Fact>
    Public Sub AWeekEntryIsSavedAndShownInTheWeekAndTheDay()
        ' (DayOfWeek + 6) Mod 7 counts the days since Monday, so Sunday gives 6 and Monday 0. On a
        ' Friday it is 4, and AddDays(2 - 4) lands on this week's Wednesday.
        Dim wednesday As Date = Date.Today.AddDays(2 - (CInt(Date.Today.DayOfWeek) + 6) Mod 7)
        InDocumentArea(Sub()
                           Dim diary = CType(RRdata.DisplayForms.ShowForm(GetType(IDEDiary), "Diary"), IDEDiary)
                           ' Week view: the test goes on to use weekForm.
                           diary.ShowForm(1)
                           ' NewEntry(2) opens the entry dialog for the day two after Monday, and
                           ' Entering fills it and presses OK.
                           Dialogs.Handling(Entering("Interview prep", "14:00"), Sub() diary.weekForm.NewEntry(2))
                           ' The day's list holds exactly one item; after its first column come
                           ' the time and the subject.
                           Assert.Equal({"14:00", "Interview prep"}, diary.weekForm.ListView4.Items.Cast(Of ListViewItem).Single.SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Select(Function(s) s.Text))
                           Application.DoEvents() ' the day view's redraw
                           ' The day view puts the 14:00 entry in TextBox14.
                           diary.DisplayDay(wednesday)
                           Assert.Equal("Interview prep", diary.dayForm1.TextBox14.Text)
                           Assert.True(diary.dayForm1.TextBox14.Visible)
                           ' Closing the diary must ask nothing and report nothing.
                           Assert.Empty(Dialogs.Answering(Sub() diary.Close()))
                       End Sub)
        Dim saved As DataRow = RRdata.DataServer.SQLQuery("Select ItemDate, Time, Username, Type From DiaryTable Where Subject = 'Interview prep'").Rows(0)
        ' An entry made in the week view stores its time twice: in ItemDate as date plus 14 hours,
        ' and as the text "14:00" in Time. Type is 0.
        Assert.Equal({wednesday.AddHours(14), "14:00", "Admin", "0"}, {CDate(saved(0)), saved(1), saved(2), saved(3).ToString})
    End Sub

    ' Day View: a click on today's 11:30 slot, a subject typed and Enter.
    <Fact>
    Public Sub ASubjectTypedIntoADaySlotIsStored()
        InDocumentArea(Sub()
                           Dim diary = CType(RRdata.DisplayForms.ShowForm(GetType(IDEDiary), "Diary"), IDEDiary)
                           TypedIntoTheHalfPastElevenSlot(diary, "Payroll run")
                           Dim saved As DataRow = RRdata.DataServer.SQLQuery("Select ItemDate, Time, Username, Type From DiaryTable Where Subject = 'Payroll run'").Rows(0)
                           ' An entry typed into a day slot keeps ItemDate at midnight, and its
                           ' time is only in Time, unlike the week-view entry.
                           Assert.Equal({Date.Today, "11:30", "Admin", "0"}, {CDate(saved(0)), saved(1), saved(2), saved(3).ToString})
                           ' The entry goes again, so the week test finds no other entry on today.
                           RRdata.DiaryData.DiaryTable.Select("Subject = 'Payroll run'")(0).Delete()
                           ' Save carries the delete to the server.
                           RRdata.DiaryData.Save()
                           Assert.Empty(ClosedThroughItsTab(diary))
                       End Sub)
    End Sub

    ' Day View: right-click the date header > Event for this day, then OK in the entry dialog with a subject and the time 09:00.
    <Fact>
    Public Sub AnEventForThisDayWithATimeIsOnTheBanner()
        InDocumentArea(Sub()
                           Dim diary = CType(RRdata.DisplayForms.ShowForm(GetType(IDEDiary), "Diary"), IDEDiary)
                           ' The entry is made for this day with a time of 09:00, yet it must show
                           ' on the banner label lbEvent.
                           Dialogs.Handling(Entering("Staff party", "09:00"), Sub() diary.dayForm1.NewEntry("", 1))
                           Assert.True(diary.dayForm1.lbEvent.Visible)
                           Assert.Equal("Staff party", diary.dayForm1.lbEvent.Text)
                           RRdata.DiaryData.DiaryTable.Select("Subject = 'Staff party'")(0).Delete() ' not to be in the week test's day
                           RRdata.DiaryData.Save()
                           Assert.Empty(ClosedThroughItsTab(diary))
                       End Sub)
    End Sub

    ' Day View: a stored entry double-clicked, its Time emptied and left (OK refuses), then Cancel.
    <Fact>
    Public Sub AnEntrysEmptiedTimeIsNotStoredAndCancelKeepsItInItsSlot()
        ' seen gathers the text of any message box shown, and shown holds the slot's text and the
        ' stored Time for checking after the document area closes.
        Dim seen As New List(Of String)
        Dim shown As Object() = Nothing
        InDocumentArea(Sub()
                           Dim diary = CType(RRdata.DisplayForms.ShowForm(GetType(IDEDiary), "Diary"), IDEDiary)
                           TypedIntoTheHalfPastElevenSlot(diary, "Time off")
                           ' The handler may run more than once for the same entry dialog. The
                           ' flag makes the first run empty the time and validate, and a later run
                           ' press OK (Button1) and then Cancel (Button2).
                           Dim emptied As Boolean
                           Dialogs.Handling(Sub(box)
                                                ' Any message box is recorded and closed, so no
                                                ' message can block the test, and an empty seen
                                                ' proves the OK refusal showed none.
                                                If Dialogs.MessageText(box) IsNot Nothing Then seen.Add(Dialogs.MessageText(box)) : box.Close() : Return
                                                Dim entry = TryCast(box, DiaryEntry)
                                                If entry Is Nothing OrElse Not entry.Visible Then Return
                                                If emptied Then entry.Button1.PerformClick() : entry.Button2.PerformClick() : Return
                                                entry.ComboBox1.Text = ""
                                                entry.ValidateChildren()
                                                emptied = True
                                            End Sub, Sub() Raiser("OnMouseDown").Invoke(diary.dayForm1.TextBox9, {New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)}))
                           Application.DoEvents() ' the day view's redraw
                           ' After Cancel, the slot must still show the subject, and the server
                           ' must still hold "11:30".
                           shown = {diary.dayForm1.TextBox9.Text, RRdata.DataServer.SQLQuery("Select Time From DiaryTable Where Subject = 'Time off'").Rows(0)(0)}
                           RRdata.DiaryData.DiaryTable.Select("Subject = 'Time off'")(0).Delete()
                           RRdata.DiaryData.Save()
                           ' Messages shown while closing the diary count as well.
                           seen.AddRange(ClosedThroughItsTab(diary))
                       End Sub)
        Assert.Equal({"Time off", "11:30"}, shown)
        Assert.Empty(seen)
    End Sub

    ' Set Call Back on a candidate of the Contacts explorer, then Call Backs > Candidates lists it today.
    <Fact>
    Public Sub ACallBackSetOnACandidateIsListedInCallBacks()
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, DisplayName, LastName, MobileTel) Values ('CB1', 2, 'Cal Back', 'Back', '0777')")
        Using form = Shown(New C3CallBack("CB1"))
            ' The call-back is set for 15:00 today.
            form.DateTimePicker1.Value = Date.Today.AddHours(15)
            form.CheckBox4.Checked = False
            ' Saving the call-back must show no message.
            Assert.Empty(Dialogs.Answering(Sub() form.Button1.PerformClick()))
        End Using
        InDocumentArea(Sub()
                           Dim calls = CType(RRdata.DisplayForms.ShowForm(GetType(CallBacks), "Call Backs"), CallBacks)
                           ' The candidates' call-backs are chosen, and the list window opened
                           ' with them must include the new one.
                           Assert.Empty(Dialogs.Answering(Sub() calls.Controller.SelectCandidates()))
                           Dim list = Application.OpenForms.OfType(Of CallBackList).Single
                           Assert.Equal({"Cal Back"}, list.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("DisplayName").Value.ToString))
                       End Sub)
        Dim saved As DataRow = RRdata.DataServer.SQLQuery("Select Type, Time, Username, Subject From DiaryTable Where ContactId = 'CB1'").Rows(0)
        ' The saved row has Type 3, the same type as the call-backs inserted straight into
        ' DiaryTable by the tests below. Its Subject is the display name followed by " Call Back
        ' on ".
        Assert.Equal({"3", "15:00", "Admin", "Cal Back Call Back on "}, saved.ItemArray.Select(Function(v) v.ToString))
    End Sub

    ' Call Backs > +30 Days lists two call-backs; with the second current, This Week reloads to the one of today.
    <Fact>
    Public Sub ACallBackListReloadedToFewerRowsFromItsLastRowShowsTheRest()
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, DisplayName, LastName) Values ('CW1', 1, 'Wee Kin', 'Kin'), ('CW2', 1, 'Lay Ter', 'Ter')")
        ' One call-back is today and one is ten days on: both fall within 30 days, but only
        ' today's falls within this week. Both are at 10:00.
        RRdata.DataSave.SQLNonQuery(String.Format("Insert Into DiaryTable (DiaryItemId, ContactId, Type, Username, Text, ItemDate) Values ('DW1', 'CW1', 3, 'Admin', 'Ring today', '{0:yyyy-MM-dd} 10:00:00'), ('DW2', 'CW2', 3, 'Admin', 'Ring later', '{1:yyyy-MM-dd} 10:00:00')", Date.Today, Date.Today.AddDays(10)))
        InDocumentArea(Sub()
                           Dim calls = ClientCallBacks(Sub(c) c.ThirtyDays())
                           Dim list = Application.OpenForms.OfType(Of CallBackList).Single
                           ' The current cell is put on the second row, which This Week's reload
                           ' takes away.
                           list.DataGridView1.CurrentCell = list.DataGridView1.Rows(1).Cells("DisplayName")
                           Assert.Empty(Dialogs.Answering(Sub() calls.Controller.ThisWeek()))
                           Assert.Equal({"Wee Kin"}, list.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("DisplayName").Value.ToString))
                           list.DataGridView1.Rows(0).Selected = True
                           ' Selecting the remaining row shows that row's Text in TextBox1.
                           Assert.Equal("Ring today", list.TextBox1.Text)
                       End Sub)
    End Sub

    ' Call Backs > Clients > Today, two call-backs selected from the bottom up, then Delete answered Yes: both leave the list and the diary.
    <Fact>
    Public Sub TwoSelectedCallBacksAreDeletedFromTheListAndTheDiary()
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, DisplayName, LastName) Values ('CX1', 1, 'Del One', 'One'), ('CX2', 1, 'Del Two', 'Two')")
        ' Both call-backs are today, at 08:00 and 08:30.
        RRdata.DataSave.SQLNonQuery(String.Format("Insert Into DiaryTable (DiaryItemId, ContactId, Type, Username, Text, ItemDate) Values ('DX1', 'CX1', 3, 'Admin', 'Ring', '{0:yyyy-MM-dd} 08:00:00'), ('DX2', 'CX2', 3, 'Admin', 'Ring', '{0:yyyy-MM-dd} 08:30:00')", Date.Today))
        InDocumentArea(Sub()
                           Dim calls = ClientCallBacks(Sub(c) c.Today())
                           Dim list = Application.OpenForms.OfType(Of CallBackList).Single
                           Dim names = Function() list.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("DisplayName").Value)).ToList()
                           ' Rows are visited from the bottom up, so the later row is selected
                           ' first. Every row not starting "Del " is deselected.
                           For Each r As DataGridViewRow In list.DataGridView1.Rows.Cast(Of DataGridViewRow).Reverse()
                               r.Selected = r.Cells("DisplayName").Value.ToString.StartsWith("Del ")
                           Next
                           ' Every dialog shown is answered Yes, the delete confirmation among
                           ' them.
                           Dialogs.Handling(Sub(box) box.DialogResult = DialogResult.Yes, Sub() calls.Controller.DeleteItem())
                           Assert.DoesNotContain("Del One", names())
                           Assert.DoesNotContain("Del Two", names())
                       End Sub)
        ' Find returns Nothing once the rows have left the in-memory diary table, and the next
        ' check does the same for the server.
        Assert.All({"DX1", "DX2"}, Sub(id) Assert.Null(RRdata.DiaryData.DiaryTable.Rows.Find(id)))
        Assert.Equal(0, RRdata.DataServer.SQLQuery("Select DiaryItemId From DiaryTable Where DiaryItemId In ('DX1', 'DX2')").Rows.Count)
    End Sub

    ' Call Backs > Clients > Overdue, then a click on the first row's Called cell: that call-back is marked called, the next stays uncalled.
    <Fact>
    Public Sub ACalledClickUnderOverdueMarksTheClickedCallBack()
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, DisplayName, LastName) Values ('CO1', 1, 'Ov One', 'One'), ('CO2', 1, 'Ov Two', 'Two')")
        ' Both call-backs were due yesterday at 08:00 and 09:00 and are not yet completed, so
        ' Overdue lists them.
        RRdata.DataSave.SQLNonQuery(String.Format("Insert Into DiaryTable (DiaryItemId, ContactId, Type, Username, Text, ItemDate, TaskCompleted) Values ('DO1', 'CO1', 3, 'Admin', 'Ring', '{0:yyyy-MM-dd} 08:00:00', 0), ('DO2', 'CO2', 3, 'Admin', 'Ring', '{0:yyyy-MM-dd} 09:00:00', 0)", Date.Today.AddDays(-1)))
        InDocumentArea(Sub()
                           ClientCallBacks(Sub(c) c.Overdue())
                           Dim list = Application.OpenForms.OfType(Of CallBackList).Single
                           ' The Called cell is the TaskCompleted column's cell.
                           Dim called = list.DataGridView1.Columns("TaskCompleted").Index
                           ' The non-public CellClick handler is called on row 0, which the checks
                           ' below show to be DO1, the 08:00 call-back.
                           Assert.Empty(Dialogs.Answering(Sub() GetType(CallBackList).GetMethod("DataGridView1_CellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list, {list.DataGridView1, New DataGridViewCellEventArgs(called, 0)})))
                       End Sub)
        ' The in-memory rows and the server must agree: DO1 done, DO2 not.
        Assert.Equal({True, False}, {"DO1", "DO2"}.Select(Function(id) CBool(RRdata.DiaryData.DiaryTable.Rows.Find(id)("TaskCompleted"))))
        Assert.Equal({True, False}, RRdata.DataServer.SQLQuery("Select TaskCompleted From DiaryTable Where DiaryItemId In ('DO1', 'DO2') Order By DiaryItemId").Rows.Cast(Of DataRow).Select(Function(r) CBool(r(0))))
        ' The rows are removed so they are not listed as overdue in later tests.
        RRdata.DataSave.SQLNonQuery("Delete From DiaryTable Where DiaryItemId In ('DO1', 'DO2')")
    End Sub

    ' Call Backs > Candidates > List All, then Move to Today answered Yes: the candidates' earlier call-backs are today's, each logged.
    <Fact>
    Public Sub MoveToTodayMovesTheCandidatesEarlierCallBacks()
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, DisplayName, LastName) Values ('CM1', 2, 'Mo Ved', 'Ved'), ('CM2', 2, 'Lay Ted', 'Ted')")
        ' The two call-backs were due yesterday at 09:00 and five days ago at 11:00.
        RRdata.DataSave.SQLNonQuery(String.Format("Insert Into DiaryTable (DiaryItemId, ContactId, Type, Username, Text, ItemDate) Values ('DM1', 'CM1', 3, 'Admin', 'Ring', '{0:yyyy-MM-dd} 09:00:00'), ('DM2', 'CM2', 3, 'Admin', 'Ring', '{1:yyyy-MM-dd} 11:00:00')", Date.Today.AddDays(-1), Date.Today.AddDays(-5)))
        InDocumentArea(Sub()
                           Dim calls = CType(RRdata.DisplayForms.ShowForm(GetType(CallBacks), "Call Backs"), CallBacks)
                           ' All three steps run under one handler, so the Yes also answers the
                           ' move's confirmation.
                           Dialogs.Handling(Sub(box) box.DialogResult = DialogResult.Yes, Sub()
                                                                                            calls.Controller.SelectCandidates()
                                                                                            calls.Controller.ListAll()
                                                                                            calls.Controller.MoveCallBacks()
                                                                                        End Sub)
                       End Sub)
        ' Both are moved to today at 10:00, whatever their old time was.
        Assert.Equal({Date.Today.AddHours(10), Date.Today.AddHours(10)}, RRdata.DataServer.SQLQuery("Select ItemDate From DiaryTable Where DiaryItemId In ('DM1', 'DM2')").Rows.Cast(Of DataRow).Select(Function(r) CDate(r(0))))
        ' Each moved call-back writes its own log item for its contact.
        Assert.Equal(2, RRdata.DataServer.SQLQuery("Select LogItemId From LogItems Where ItemId In ('CM1', 'CM2') And Subject Like 'Call Back moved from%'").Rows.Count)
        RRdata.DataSave.SQLNonQuery("Delete From DiaryTable Where DiaryItemId In ('DM1', 'DM2')") ' not to be listed among today's by the tests after
    End Sub

    ' Call Backs > Clients > +30 Days, then Next Day on a call-back of a Friday or a Saturday: it moves to the Monday after.
    <Theory>
    <InlineData(DayOfWeek.Friday)>
    <InlineData(DayOfWeek.Saturday)>
    Public Sub NextDayOnAFridayOrSaturdayCallBackMovesItToMonday(day As DayOfWeek)
        ' The day offset is the next occurrence of the given weekday, today included. On a
        ' Wednesday (3), Friday (5) gives (5 - 3 + 7) Mod 7 = 2; on a Friday, Friday gives 0.
        Dim dated = Date.Today.AddDays((day - Date.Today.DayOfWeek + 7) Mod 7)
        ' The weekday's name goes into the ids, such as CNFriday, so the two theory rows do not
        ' collide.
        RRdata.DataSave.SQLNonQuery($"Insert Into Contacts (ContactId, Descriptor, DisplayName, LastName) Values ('CN{day}', 1, 'Nex {day}', '{day}')")
        RRdata.DataSave.SQLNonQuery($"Insert Into DiaryTable (DiaryItemId, ContactId, Type, Username, Text, ItemDate) Values ('DN{day}', 'CN{day}', 3, 'Admin', 'Ring', '{dated:yyyy-MM-dd} 09:00:00')")
        InDocumentArea(Sub()
                           ClientCallBacks(Sub(c) c.ThirtyDays())
                           Dim list = Application.OpenForms.OfType(Of CallBackList).Single
                           For Each r As DataGridViewRow In list.DataGridView1.Rows
                               r.Selected = r.Cells("DisplayName").Value.ToString = "Nex " & day.ToString
                           Next
                           ' ToolStripMenuItem1 is Next Day on the selected row.
                           Assert.Empty(Dialogs.Answering(Sub() list.ToolStripMenuItem1.PerformClick()))
                       End Sub)
        Dim moved = CDate(RRdata.DataServer.SQLQuery($"Select ItemDate From DiaryTable Where DiaryItemId = 'DN{day}'").Rows(0)(0))
        ' The row is deleted before the assertion, so a failing check still leaves no row behind.
        RRdata.DataSave.SQLNonQuery($"Delete From DiaryTable Where DiaryItemId = 'DN{day}'") ' not to be listed by the tests after
        ' 8 - day is 3 for Friday and 2 for Saturday; either lands on Monday. The time becomes
        ' 10:00 instead of 09:00.
        Assert.Equal(dated.AddDays(8 - day).AddHours(10), moved)
    End Sub

    ' Call Backs > Clients > Today, then Show Company on a call-back of a client of a company the user owns: the company opens,
    ' with or without personal views only.
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub ShowCompanyOnACallBackOpensItsCompany(personalViews As Boolean)
        ' The id is "SCFalse" or "SCTrue", so the two theory rows insert separate rows.
        Dim id = "SC" & personalViews.ToString
        RRdata.DataSave.SQLNonQuery($"Insert Into Companies (CompanyId, CompanyName, Owner) Values ('{id}', 'Firm {id}', 'Admin')")
        RRdata.DataSave.SQLNonQuery($"Insert Into Contacts (ContactId, Descriptor, DisplayName, LastName, Company, CompanyId) Values ('C{id}', 1, 'Show {id}', '{id}', 'Firm {id}', '{id}')")
        RRdata.DataSave.SQLNonQuery($"Insert Into DiaryTable (DiaryItemId, ContactId, Type, Username, Text, ItemDate) Values ('D{id}', 'C{id}', 3, 'Admin', 'Ring', '{Date.Today:yyyy-MM-dd} 07:00:00')")
        Dim opened As New List(Of String)
        ' The handler records "ItemType ItemId" for every item opened through the object model.
        Dim opening As RSObjectModel.Application.ItemEventHandler = Sub(source, ByRef item) opened.Add(item.ItemType & " " & item.ItemId)
        AddHandler RSObjectModel.Application.OnOpen, opening
        ' The theory runs the same steps with personal views only off and then on.
        RRdata.PersonalViewsOnly = personalViews
        Try
            InDocumentArea(Sub()
                               ClientCallBacks(Sub(c) c.Today())
                               Dim list = Application.OpenForms.OfType(Of CallBackList).Single
                               Dim row = list.DataGridView1.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells("DisplayName").Value.ToString = "Show " & id)
                               list.DataGridView1.CurrentCell = row.Cells("DisplayName")
                               Assert.Empty(Dialogs.Answering(Sub() list.ShowCompanyToolStripMenuItem.PerformClick()))
                           End Sub)
            ' Exactly one item must be opened, and it is the contact's company.
            Assert.Equal({"Companies " & id}, opened)
        Finally
            ' The handler and the flag are undone even when a check fails, so later tests neither
            ' add to this list nor inherit personal views.
            RemoveHandler RSObjectModel.Application.OnOpen, opening
            RRdata.PersonalViewsOnly = False
            RRdata.DataSave.SQLNonQuery($"Delete From DiaryTable Where DiaryItemId = 'D{id}'") ' not to be listed among today's by the tests after
        End Try
    End Sub

    ' Today on the tool strip: today's diary in the day view beside the clients added today.
    <Fact>
    Public Sub TheTodayPageShowsTodaysDiaryAndTheClientsAddedToday()
        RSObjectModel.Application.UIStyle = "Office 2003"
        ' LastUser 'U1' matches the RRdata.userId set in the constructor, and RegDate is now, so
        ' the contact counts as added today by this user.
        RRdata.DataSave.SQLNonQuery(String.Format("Insert Into Contacts (ContactId, Descriptor, DisplayName, LastName, LastUser, RegDate) Values ('TD1', 1, 'Tod Day', 'Day', 'U1', '{0:yyyy-MM-dd HH:mm:ss}')", Date.Now))
        InDocumentArea(Sub()
                           Dim note As DataRow = RRdata.DiaryData.GetNewEntry
                           note("Type") = 0
                           note("Username") = "Admin"
                           note("ItemDate") = Date.Today
                           note("Time") = "10:00"
                           note("Subject") = "Team meeting"
                           ' The entry lives only in the in-memory diary table, and the Today page
                           ' must show it from there.
                           RRdata.DiaryData.DiaryTable.Rows.Add(note)
                           Dim today = CType(RRdata.DisplayForms.ShowForm(GetType(StartForm), "Today Page"), StartForm)
                           ' Inside searches the page's whole control tree for the nested day
                           ' view.
                           Dim day As DayForm = Inside(Of DayForm)(today)
                           Assert.Equal("Team meeting", day.TextBox6.Text)
                           ' The recent contacts' second column holds the display name.
                           Assert.Equal({"Tod Day"}, Inside(Of RecentContacts2)(today).ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
                       End Sub)
    End Sub

    ' Week View: an entry on Thursday dragged onto Friday's list.
    <Fact>
    Public Sub AWeekEntryDroppedOnAnotherDayMovesToThatDay()
        ' The same count of days since Monday as for Wednesday, plus four, gives this week's
        ' Friday.
        Dim friday As Date = Date.Today.AddDays(4 - (CInt(Date.Today.DayOfWeek) + 6) Mod 7)
        InDocumentArea(Sub()
                           Dim entry As DataRow = RRdata.DiaryData.GetNewEntry
                           entry("Type") = 0
                           entry("Username") = "Admin"
                           ' The entry starts on Thursday at 15:00.
                           entry("ItemDate") = friday.AddDays(-1).AddHours(15)
                           entry("Time") = "15:00"
                           entry("Subject") = "Moved visit"
                           RRdata.DiaryData.DiaryTable.Rows.Add(entry)
                           Dim diary = CType(RRdata.DisplayForms.ShowForm(GetType(IDEDiary), "Diary"), IDEDiary)
                           diary.ShowForm(1)
                           ' Dropping data whose text is the entry's DiaryItemId onto Friday's
                           ' list, ListView6, is what moves that entry.
                           Raiser("OnDragDrop").Invoke(diary.weekForm.ListView6, {New DragEventArgs(New DataObject(DataFormats.Text, entry("DiaryItemId").ToString), 0, 0, 0, DragDropEffects.All, DragDropEffects.Copy)})
                           ' The drop sets ItemDate to Friday at midnight, leaving the time of day
                           ' only in Time.
                           Assert.Equal(friday, CDate(entry("ItemDate")))
                           Assert.Contains("Moved visit", diary.weekForm.ListView6.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text))
                           entry.Delete()
                           RRdata.DiaryData.Save()
                           Assert.Empty(ClosedThroughItsTab(diary))
                       End Sub)
    End Sub

    ' Week View, then Today on the diary's tool strip.
    <Fact>
    Public Sub TodayFromTheWeekViewShowsTheDay()
        InDocumentArea(Sub()
                           Dim diary = CType(RRdata.DisplayForms.ShowForm(GetType(IDEDiary), "Diary"), IDEDiary)
                           diary.ShowForm(1)
                           ' The diary's Today button must bring up the Day tab from the week
                           ' view.
                           diary.ToolStripButton16.PerformClick()
                           Assert.Equal("Day", diary.TabControl1.SelectedTab.Title)
                           Assert.Empty(ClosedThroughItsTab(diary))
                       End Sub)
    End Sub

    ' Day View: Delete Event on the administrator's banner event, chosen by another user, leaves it.
    <Fact>
    Public Sub OnlyTheAdministratorDeletesTheAdministratorsBannerEvent()
        InDocumentArea(Sub()
                           Dim banner As DataRow = RRdata.DiaryData.GetNewEntry
                           ' Type 1 marks the entry as a banner event, the kind shown on lbEvent.
                           banner("Type") = 1
                           banner("Username") = "Admin"
                           banner("ItemDate") = Date.Today
                           banner("Subject") = "Office shuts at four"
                           RRdata.DiaryData.DiaryTable.Rows.Add(banner)
                           Dim diary = CType(RRdata.DisplayForms.ShowForm(GetType(IDEDiary), "Diary"), IDEDiary)
                           diary.DisplayDay(Date.Today)
                           Dim day = diary.dayForm1
                           Assert.Equal("Office shuts at four", day.lbEvent.Text)
                           Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                           ' Raising the context menu's Popup builds its items before the first
                           ' one, Delete Event, is used.
                           GetType(ContextMenu).GetMethod("OnPopup", flags).Invoke(day.ContextMenu1, {EventArgs.Empty})
                           RRdata.sLogInName = "Sue"
                           Try
                               ' The item's handler runs while another user is logged in, and the
                               ' Finally restores Admin.
                               GetType(DayForm).GetMethod("EventItems", flags).Invoke(day, {day.ContextMenu1.MenuItems(0), EventArgs.Empty})
                           Finally
                               RRdata.sLogInName = "Admin"
                           End Try
                           ' The row is neither deleted nor detached, so the other user could not
                           ' remove it.
                           Assert.DoesNotContain(banner.RowState, {DataRowState.Deleted, DataRowState.Detached})
                           banner.Delete()
                           RRdata.DiaryData.Save()
                           Assert.Empty(ClosedThroughItsTab(diary))
                       End Sub)
    End Sub

    ' Day View: a subject typed into today's 11:30 slot without Enter, then the next day shown: the typed entry is stored and
    ' the day's other entry keeps its subject.
    <Fact>
    Public Sub ASubjectTypedWithoutEnterIsStoredWhenTheDayChanges()
        InDocumentArea(Sub()
                           Dim dentist As DataRow = RRdata.DiaryData.GetNewEntry
                           dentist("Type") = 0
                           dentist("Username") = "Admin"
                           dentist("ItemDate") = Date.Today.AddHours(9)
                           dentist("Time") = "09:00"
                           dentist("Subject") = "Dentist"
                           RRdata.DiaryData.DiaryTable.Rows.Add(dentist)
                           Dim diary = CType(RRdata.DisplayForms.ShowForm(GetType(IDEDiary), "Diary"), IDEDiary)
                           diary.DisplayDay(Date.Today)
                           ' The point (100, 210) on PictureBox2 picks the 11:30 slot, as the
                           ' helper below does.
                           Raiser("OnMouseDown").Invoke(diary.dayForm1.PictureBox2, {New MouseEventArgs(MouseButtons.Left, 1, 100, 210, 0)})
                           diary.dayForm1.TextBox9.Text = "Payroll"
                           ' Setting Text in code clears Modified, so it is set as typing would
                           ' set it.
                           diary.dayForm1.TextBox9.Modified = True
                           ' A key press with no Enter leaves the subject typed but not yet
                           ' stored.
                           Raiser("OnKeyDown").Invoke(diary.dayForm1.TextBox9, {New KeyEventArgs(Keys.P)})
                           ' Showing another day has to store the typed subject.
                           diary.DisplayDay(Date.Today.AddDays(1))
                           Dim typed = RRdata.DiaryData.DiaryTable.Select("Subject = 'Payroll'")
                           ' Values are read before the rows are deleted, and the assertion comes
                           ' after the cleanup, so a failure leaves no rows behind. It expects one
                           ' stored row at 11:30 and Dentist unchanged.
                           Dim shown = {dentist("Subject"), typed.Length, typed.FirstOrDefault()?("Time")}
                           For Each row In typed.Union({dentist})
                               row.Delete()
                           Next
                           RRdata.DiaryData.Save()
                           Assert.Empty(ClosedThroughItsTab(diary))
                           Assert.Equal({"Dentist", 1, "11:30"}, shown)
                       End Sub)
    End Sub

    ' Call Backs opened on the clients' call-backs, then the period picked.
    Private Shared Function ClientCallBacks(period As Action(Of SalesController)) As CallBacks
        ' Opens Call Backs, selects the clients' call-backs and then runs the given period, with
        ' no message allowed at any step.
        Dim calls = CType(RRdata.DisplayForms.ShowForm(GetType(CallBacks), "Call Backs"), CallBacks)
        Assert.Empty(Dialogs.Answering(Sub()
                                           calls.Controller.SelectClients()
                                           period(calls.Controller)
                                       End Sub))
        Return calls
    End Function

    ''' <summary>
    ''' Depth first: a child that is itself a T is returned, and otherwise its own children are
    ''' searched before the next sibling. Nothing is returned when no control matches.
    ''' </summary>
    Private Shared Function Inside(Of T As Control)(parent As Control) As T
        For Each c As Control In parent.Controls
            Dim found As T = If(TryCast(c, T), Inside(Of T)(c))
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ' A control's protected event raiser, such as OnKeyDown, which the control's window messages call.
    Private Shared Function Raiser(name As String) As Reflection.MethodInfo
        ' Looks the protected raiser up on Control, so it works for any control passed to Invoke.
        Return GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
    End Function

    ' Day View: a click on today's 11:30 slot, the subject typed and Enter, then the day view's redraw.
    Private Shared Sub TypedIntoTheHalfPastElevenSlot(diary As IDEDiary, subject As String)
        ' A single click at (100, 210) on the day's picture picks the 11:30 slot and puts TextBox9
        ' ready for typing.
        Raiser("OnMouseDown").Invoke(diary.dayForm1.PictureBox2, {New MouseEventArgs(MouseButtons.Left, 1, 100, 210, 0)})
        diary.dayForm1.TextBox9.Text = subject
        ' The first character's code is cast to a Keys value: for "Payroll run", 'P' is 80, which
        ' is Keys.P. The key press marks the box as typed into before Enter stores it.
        Raiser("OnKeyDown").Invoke(diary.dayForm1.TextBox9, {New KeyEventArgs(CType(AscW(subject(0)), Keys))})
        Raiser("OnKeyDown").Invoke(diary.dayForm1.TextBox9, {New KeyEventArgs(Keys.Enter)})
        Application.DoEvents()
    End Sub

    ' OK in the diary's entry dialog, once it shows, with the given subject and time.
    Private Shared Function Entering(subject As String, time As String) As Action(Of Form)
        Return Sub(box)
                   ' Other dialogs, and an entry dialog not yet visible, are passed over.
                   Dim entry = TryCast(box, DiaryEntry)
                   If entry Is Nothing OrElse Not entry.Visible Then Return
                   entry.TextBox3.Text = subject
                   entry.ComboBox1.Text = time
                   ' ValidateChildren runs the boxes' validation, as leaving them would, before OK
                   ' is pressed.
                   entry.ValidateChildren()
                   entry.Button1.PerformClick()
               End Sub
    End Function

    ' Closes the diary as its tab's close button does, and returns the messages shown.
    Private Shared Function ClosedThroughItsTab(diary As IDEDiary) As List(Of String)
        ' The diary is hosted on a DotNetMagic tab page, and closing that page is what the tab's
        ' close button does.
        Dim page = CType(diary.Parent, Crownwood.DotNetMagic.Controls.TabPage)
        ' Assigning to the function's name sets its return value, here the messages shown while
        ' closing.
        ClosedThroughItsTab = Dialogs.Answering(Sub() Workspace.Controller.CloseTabPage(page))
        ' The page is disposed only after the close returns.
        page.Dispose()
    End Function
End Class
