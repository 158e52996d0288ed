''' <summary>
''' The add-in's main screen, shown as the Temp Staff2 document's inspector: the commands on the
''' menu bar, the operatives and clients lists on the left and the controller's tabs on the right.
''' It creates the Controller and its models before any screen opens.
''' </summary>
Public Class TempsMain
    Private Controller1 As Controller
    Private Customers As CustomerList
    Private ListsMenu As ToolStripMenuItem
    ''' <summary>
    ''' This is the area around a left press on a row; a move that leaves it starts a drag.
    ''' Rectangle.Empty means no drag is pending.
    ''' </summary>
    Private dragStart As Rectangle = Rectangle.Empty

    Public Sub New()
        InitializeComponent()
        Controller1 = New Controller
        ' ControllerObj must be set before any tab is built, because RatesList and ShiftList read
        ' it in their constructors.
        ControllerObj = Controller1
        Controller1.WeekEnding = Controller1.GetWeekEnding(Date.Today)
        Controller1.TabControl = TabControl1
        Controller1.OperativesModel = New OperativesModel(Controller1)
        Controller1.CustomersModel = New CustomerModel(Controller1)
        ' TempDetails hooks the controller's ShowOperativeDetails event in its constructor, so it
        ' is created only after Controller1 exists.
        Controller1.OperativeDetails = New TempDetails(Controller1) With {.Dock = DockStyle.Bottom, .Height = 110}
        SplitContainer2.Panel1.Controls.Add(Controller1.OperativeDetails)
        ' A Form can be added to another control's Controls only with TopLevel False. Dock Fill
        ' then makes the customer list fill the lower panel.
        Customers = New CustomerList(Controller1) With {.TopLevel = False, .FormBorderStyle = FormBorderStyle.None, .Dock = DockStyle.Fill}
        SplitContainer2.Panel2.Controls.Add(Customers)
        ' A child form stays hidden until Show is called.
        Customers.Show()
        AddMenus()
    End Sub

    Private Sub TempsMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BindingSource1.DataSource = Controller1.OperativesModel.dtOperatives
        ' The operatives are sorted by name whatever order the model's table holds them in.
        BindingSource1.Sort = "DisplayName ASC"
        DataGridView1.DataSource = BindingSource1
        For Each col As DataGridViewColumn In DataGridView1.Columns
            ' Only the name and mobile columns stay visible; ContactId stays bound and is read
            ' from the row.
            col.Visible = col.Name = "DisplayName" OrElse col.Name = "MobileTel"
        Next
        ' Mono's grid fills its width again only on a layout, not when columns are hidden.
        DataGridView1.PerformLayout()
        ShowWeek()
    End Sub

    ''' <summary>
    ''' Opens an operative's availability calendar for 005's ShowCalendar, which shows it modally.
    ''' </summary>
    Public Function InvokeCalendar(Id As String, name As String) As Availability2
        Return New Availability2(Id, name)
    End Function

    ''' <summary>
    ''' Asks every open tab to close down; the screen can always close.
    ''' </summary>
    Public Function CloseQuery() As Boolean
        ' The controller's tabs are closed first, then the embedded customer list. The result is
        ' True whatever those calls do.
        Controller1.CloseForms()
        Customers.CloseForm()
        Return True
    End Function

    Private Sub AddMenus()
        ' Each entry pairs menu text with a command. AddMenu wraps every command in Run, so an
        ' error is shown and the week label is refreshed afterwards.
        AddMenu("Week", ("Week View", Sub() Controller1.ShowPlan()), ("Availability", Sub() Controller1.OpenAvailability()),
                ("Summary", Sub() Controller1.ShowSummary()), ("UnFilled", Sub() Controller1.ShowUnFilled()),
                ("Accounts", Sub() Controller1.ShowAccounts()), ("Export to Excel", Sub() Controller1.OutputToClipBoard()),
                ("-", Nothing), ("Week Back", Sub() Controller1.WeekBack()), ("Week Forward", Sub() Controller1.WeekForward()),
                ("Select Week...", AddressOf SelectWeek))
        ' Show All Operatives has no command, so AddMenu adds it as a plain item, and it is wired
        ' below.
        Dim allOps As ToolStripMenuItem = AddMenu("Operatives", ("Quick Search", Sub() Controller1.QuickSearch()),
                ("Refresh List", Sub() Controller1.OperativesModel.Refresh()), ("Show All Operatives", Nothing),
                ("-", Nothing), ("Calendar Back", Sub() Controller1.CalendarViewBack()),
                ("Calendar Forward", Sub() Controller1.CalendarViewForward()),
                ("Delete Calendar Booking", Sub() Controller1.CalendarDeleteContract()))
        ' Index 2 is the third entry, Show All Operatives; this index must change if entries are
        ' added above it.
        With CType(allOps.DropDownItems(2), ToolStripMenuItem)
            .CheckOnClick = True
            ' The check state is copied to the controller directly, not through Run.
            AddHandler .CheckedChanged, Sub(s, e) Controller1.ShowAllAvailableOperatives = CType(s, ToolStripMenuItem).Checked
        End With
        AddMenu("Bookings", ("New Booking", Sub() Controller1.ShowBookingForm()), ("New Booking Request", Sub() Controller1.NewPendingBooking()),
                ("Open Booking...", AddressOf OpenBooking), ("-", Nothing), ("Shifts", Sub() Controller1.ShowShifts()),
                ("New Shift", Sub() Controller1.NewShift()), ("Delete Shift", Sub() Controller1.DeleteShift()), ("-", Nothing),
                ("My Rates", Sub() Controller1.ShowAllRates(False)), ("Public Rates", Sub() Controller1.ShowAllRates(True)),
                ("New Rate", Sub() Controller1.NewRate()), ("Delete Rate", Sub() Controller1.DeleteRateRecord()), ("-", Nothing),
                ("Update Company Statuses", Sub() Controller1.SetCompanyStatus()))
        AddMenu("Compliance", ("DBS 1 Year", Sub() Controller1.CRBCheck("DBS1")), ("DBS 3 Years", Sub() Controller1.CRBCheck("DBS3")),
                ("Barred List", Sub() Controller1.L99Check()), ("Visa Expiry", Sub() Controller1.VisaExpiry()),
                ("Visa Check", Sub() Controller1.VisaCheck()))
        ' Lists starts empty; FillListsMenu rebuilds it on each opening, so added or deleted lists
        ' appear.
        ListsMenu = AddMenu("Lists")
        AddHandler ListsMenu.DropDownOpening, AddressOf FillListsMenu
    End Sub

    ''' <summary>
    ''' An entry with no action is a separator when its text is "-", else a plain item the caller
    ''' wires itself.
    ''' </summary>
    Private Function AddMenu(text As String, ParamArray entries() As (Text As String, Command As Action)) As ToolStripMenuItem
        Dim menu As New ToolStripMenuItem(text)
        For Each entry In entries
            If entry.Command IsNot Nothing Then
                ' Each item captures its own command, so a click runs that entry's action.
                Dim command As Action = entry.Command
                menu.DropDownItems.Add(entry.Text, Nothing, Sub(s, e) Run(command))
            ElseIf entry.Text = "-" Then
                menu.DropDownItems.Add(New ToolStripSeparator)
            Else
                menu.DropDownItems.Add(entry.Text)
            End If
        Next
        ' Each menu goes just before the strip's last item. With only one item on the strip, Week
        ' goes at index 0 and Operatives at 1, so the menus keep their order and that item stays
        ' last.
        MenuStrip1.Items.Insert(MenuStrip1.Items.Count - 1, menu)
        Return menu
    End Function

    ''' <summary>
    ''' Runs a menu command, showing any error instead of letting it end the host program.
    ''' </summary>
    Private Sub Run(command As Action)
        Try
            command()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        ' The label is refreshed after every command, failed or not, so it follows any change a
        ' command made to the week.
        ShowWeek()
    End Sub

    Private Sub ShowWeek()
        WeekLabel.Text = "Week ending " & Controller1.WeekEnding.ToString("dd MMM yyyy")
    End Sub

    Private Sub SelectWeek()
        Using ws As New WeekSelector
            ws.SetHeaderLabel("Select a day in the week")
            ' Cancel leaves the week as it was.
            If ws.ShowDialog() = DialogResult.OK Then Controller1.SetWeekending(ws.dateSelected)
        End Using
    End Sub

    Private Sub OpenBooking()
        ' InputBox gives an empty string on Cancel, so Cancel, like a blank entry, opens nothing.
        Dim id As String = InputBox("Enter the booking number", "Open Booking").Trim
        If id <> "" Then Controller1.OpenContractForm(id)
    End Sub

    Private Sub FillListsMenu(sender As Object, e As EventArgs)
        ' The fixed commands are added again before the lists, since the whole drop-down is
        ' cleared.
        ListsMenu.DropDownItems.Clear()
        ListsMenu.DropDownItems.Add("New List...", Nothing, Sub(s, a) Run(AddressOf NewList))
        ListsMenu.DropDownItems.Add("Remove Selected Item", Nothing, Sub(s, a) Run(Sub() Controller1.RemoveSelectedItem()))
        ListsMenu.DropDownItems.Add("Refresh List", Nothing, Sub(s, a) Run(Sub() Controller1.RefreshList()))
        ListsMenu.DropDownItems.Add("Delete List", Nothing, Sub(s, a) Run(Sub() Controller1.DeleteTempsList()))
        ListsMenu.DropDownItems.Add(New ToolStripSeparator)
        ' GetLists runs before Lists is read, so the names come from the latest load.
        Controller1.GetLists()
        For Each name As String In Controller1.Lists.Keys
            ' The name is copied per loop so each item's command opens its own list.
            Dim listName As String = name
            ListsMenu.DropDownItems.Add(listName, Nothing, Sub(s, a) Run(Sub() Controller1.ListChanged(listName)))
        Next
    End Sub

    Private Sub NewList()
        Dim name As String = InputBox("Enter the list name", "New List").Trim
        ' The new list is opened only when AddList reports success.
        If name <> "" AndAlso Controller1.AddList(name) Then Controller1.ListChanged(name)
    End Sub

    Private Sub TabControl1_SelectionChanged(sender As Crownwood.DotNetMagic.Controls.TabControl, oldPage As Crownwood.DotNetMagic.Controls.TabPage, newPage As Crownwood.DotNetMagic.Controls.TabPage) Handles TabControl1.SelectionChanged
        ' newPage is Nothing when no page is left selected, for example after the last one closes.
        If newPage Is Nothing Then Return
        ' A page whose Tag holds no TabItem leaves ActiveTab Nothing, so tab commands such as the
        ' rates commands do nothing.
        Controller1.ActiveTab = TryCast(newPage.Tag, TabItem)
        Controller1.TabChanged()
    End Sub

    ''' <summary>
    ''' The page goes only when its screen agrees to close.
    ''' </summary>
    Private Sub TabControl1_ClosePressed(sender As Object, e As EventArgs) Handles TabControl1.ClosePressed
        Dim page As Crownwood.DotNetMagic.Controls.TabPage = TabControl1.SelectedTab
        If page Is Nothing Then Return
        If Controller1.CloseTabPage(page) Then TabControl1.TabPages.Remove(page)
    End Sub

    Private Function SelectedOperative() As DataRowView
        ' The grid's new-row placeholder sits at index BindingSource1.Count, one past the last
        ' bound row, so it gives Nothing instead of an out-of-range read.
        If DataGridView1.CurrentRow Is Nothing OrElse DataGridView1.CurrentRow.Index >= BindingSource1.Count Then Return Nothing
        Return CType(BindingSource1(DataGridView1.CurrentRow.Index), DataRowView)
    End Function

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged, DataGridView1.UserDeletedRow
        ' Selection events can arrive before the model is set; they are ignored.
        If Controller1.OperativesModel Is Nothing Then Return
        Dim row As DataRowView = SelectedOperative()
        ' An empty id tells the model that no operative is selected; after a user deletion the row
        ' selected next is taken.
        Controller1.OperativesModel.SelectedOperativeId = If(row Is Nothing, "", row("ContactId").ToString)
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' A header double click has RowIndex -1 and is ignored.
        If e.RowIndex < 0 Then Return
        Dim row As DataRowView = CType(BindingSource1(e.RowIndex), DataRowView)
        Run(Sub() Controller1.OperativeDblClick(row("ContactId").ToString, row("DisplayName").ToString, True))
    End Sub

    Private Sub DataGridView1_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DataGridView1.UserDeletingRow
        ' This runs before the grid removes the row, while its ContactId can still be read. The
        ' deletion is not cancelled here.
        Controller1.OperativeDelete(CType(BindingSource1(e.Row.Index), DataRowView)("ContactId").ToString, False)
    End Sub

    ''' <summary>
    ''' A contact dragged in as "0,ContactId", the payload the lists use, joins the operatives.
    ''' </summary>
    Private Sub DataGridView1_DragEnter(sender As Object, e As DragEventArgs) Handles DataGridView1.DragEnter
        ' Any other data leaves the effect at None, so the grid refuses the drop.
        If e.Data.GetDataPresent(DataFormats.CommaSeparatedValue) Then e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub DataGridView1_DragDrop(sender As Object, e As DragEventArgs) Handles DataGridView1.DragDrop
        Dim parts As String() = e.Data.GetData(DataFormats.CommaSeparatedValue).ToString.Split(","c)
        ' "0,abc" splits into "0" and "abc" and adds abc. A payload without a comma, or with a
        ' first part other than 0, is ignored.
        If parts.Length > 1 AndAlso parts(0) = "0" Then Run(Sub() Controller1.AddToOperatives(parts(1)))
    End Sub

    Private Sub DataGridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseDown
        Dim size As Size = SystemInformation.DragSize
        ' The rectangle is DragSize centred on the press: a 4 by 4 size at (100, 50) spans 98 to
        ' 102 and 48 to 52. A press off the rows gives Empty.
        dragStart = If(e.Button = MouseButtons.Left AndAlso DataGridView1.HitTest(e.X, e.Y).RowIndex >= 0,
                       New Rectangle(e.X - size.Width \ 2, e.Y - size.Height \ 2, size.Width, size.Height), Rectangle.Empty)
    End Sub

    ''' <summary>
    ''' Dragging an operative out offers "0,ContactId" to the calendar, lists and search screens.
    ''' </summary>
    Private Sub DataGridView1_MouseMove(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseMove
        If e.Button <> MouseButtons.Left OrElse dragStart = Rectangle.Empty OrElse dragStart.Contains(e.X, e.Y) Then Return
        ' The area is cleared so one press starts at most one drag.
        dragStart = Rectangle.Empty
        Dim row As DataRowView = SelectedOperative()
        ' The left press has already moved the current row, so the row under the press is dragged.
        If row IsNot Nothing Then DataGridView1.DoDragDrop(New DataObject(DataFormats.CommaSeparatedValue, "0," & row("ContactId").ToString), DragDropEffects.Copy)
    End Sub

End Class
