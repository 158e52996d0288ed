' Shows one contact's availability and bookings on a month calendar grid, and lets the user set
' day statuses from a context menu, drag a status or a booking onto another day, delete bookings
' and move between months. OnOpenContact reads the 42 days the grid shows, asks CalendarModel1 for
' their details, and Populate turns each day into one or two coloured appointments. Edits go to
' CalendarModel1 or ChangeBooking and are followed by a call to OnOpenContact, so the grid is
' rebuilt from the model rather than patched in place. The shared controller raises refresh,
' delete and month-navigation events; Load subscribes to them, and CloseRequested, reached from
' CloseForm or the modal closing handler, detaches them and tears the form down.
Imports System.Net.Sockets
Imports Kobush.Windows.Forms

Public Class Availability2
    ''' <summary>
    ''' Created in code rather than by the designer; Load puts it into Panel1, and WithEvents lets
    ''' the Handles clauses below bind to it.
    ''' </summary>
    Private WithEvents Calendar1 As Calendar = New Calendar()
    ''' <summary>
    ''' The day most handlers act on. MouseDown and DragDrop set it, and OnOpenContact resets it to
    ''' today after every reload, so a menu command used without clicking a cell first acts on
    ''' today.
    ''' </summary>
    Dim currentCellDate As Date
    Dim event1 As Appointment

    ''' <summary>
    ''' Maps a status designator to its cell colour. ShowOnCalendar gives NiceColors.Color3 to any
    ''' designator not found here.
    ''' </summary>
    Private colours As Hashtable = New Hashtable()
    ''' <summary>
    ''' Seven colours handed out in turn to contracts, so separate bookings on the grid can be told
    ''' apart.
    ''' </summary>
    Private coloursList As List(Of Color) = New List(Of Color)
    ''' <summary>
    ''' Index into coloursList for the next contract not yet in companyColors. Populate sets it back
    ''' to 0 on every reload.
    ''' </summary>
    Private nextColor As Integer
    ''' <summary>
    ''' Contract id to coloursList index. It is never cleared while the form is open, so a contract
    ''' keeps its colour across reloads and month changes.
    ''' </summary>
    Private companyColors As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)
    Private CalendarModel1 As CalendarModel = New CalendarModel
    Dim calendarDays As List(Of CalendarDayDetails)
    Dim calendarFirstDay As Date
    Dim calendarLastDay As Date
    Dim calendarDisplayDate As Date
    Dim dsData As DataSet
    Dim dvItems As DataView
    Dim contactId As String = Nothing
    Dim backDays As Integer = 60
    Dim clientId As String
    Dim dragsize As Size
    ''' <summary>
    ''' Area around the mouse-down point. A drag starts only once the pointer leaves it, and
    ''' Rectangle.Empty means no drag is armed.
    ''' </summary>
    Private DragRectangle As Rectangle
    Dim currentCellText As String = ""
    Dim currentCellId As String = ""

    ''' <summary>
    ''' Model day under the last mouse-down. While it is Nothing, MouseMove starts no drag.
    ''' </summary>
    Private selectedDayObj As CalendarDayDetails
    ''' <summary>
    ''' Set in Load when the Settings table holds a row with Id 227. It blocks booking drags and
    ''' disables the new-end-date menu item.
    ''' </summary>
    Dim cannotExtend As Boolean = False
    Dim bookingFromSearch As Contract
    Private controller As Controller

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Startup has to run before Load, because it sets controller and dsData, which Load and
        ' OnOpenContact use.
        Call Startup()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub New(Id As String, name As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Kept for Load, which opens this contact. With the parameterless constructor it stays
        ' Nothing, and OnRefresh then skips reloading.
        contactId = Id
        Me.Size = New Size(1000, 800)
        Me.Text = "Availability - " & name
        Call Startup()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Attached only for modal forms (see Load). e.Cancel ends up False, so the close goes ahead
    ''' once CloseRequested has run.
    ''' </summary>
    Private Sub Availability2_FormClosing(sender As Object, e As FormClosingEventArgs)
        e.Cancel = True
        Call CloseRequested()
        e.Cancel = False
    End Sub

    Public Sub CloseForm()
        Call CloseRequested()
    End Sub

    ''' <summary>
    ''' Handlers are removed before the model and calendar are set to Nothing, since OnRefresh and
    ''' the navigation handlers use both. Once this returns, Calendar1, CalendarModel1 and
    ''' controller are Nothing, so the form cannot reload again.
    ''' </summary>
    Public Function CloseRequested() As Boolean
        RemoveHandler controller.RefreshAvailabilityCalendar, AddressOf OnRefresh
        RemoveHandler controller.CalendarDeleteCurrentContract, AddressOf OnDeleteCurrentContract
        RemoveHandler controller.CalendarBack, AddressOf OnCalendarBack
        RemoveHandler controller.CalendarForward, AddressOf OnCalendarForward

        ' The closing handler comes off before the form closes, so a modal close does not re-enter
        ' this method.
        If Modal Then
            RemoveHandler FormClosing, AddressOf Availability2_FormClosing
        End If

        controller.CalendarClosing()
        controller.RefreshAvailability()
        CalendarModel1.CloseDown()
        CalendarModel1 = Nothing
        selectedDayObj = Nothing
        contactId = Nothing
        controller = Nothing

        Calendar1.Dispose()
        Calendar1 = Nothing
        Panel1.Controls.Clear()
        Panel1.Dispose()

        ' A modal form is already closing when this runs from FormClosing; a non-modal form called
        ' through CloseForm has to close itself.
        If Not Modal Then Me.Close()
        Return True
    End Function

    Private Sub Availability2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Panel1.Controls.Add(Calendar1)
        Calendar1.DefaultCellStyle.SelectionBackColor = SystemColors.InactiveCaption

        Calendar1.Dock = DockStyle.Fill
        Calendar1.AllowDrop = True
        dragsize = SystemInformation.DragSize

        Calendar1.ContextMenuStrip = ContextMenuStrip1
        ' Formatting as year-month-01 and parsing back snaps today to the first of its month; the
        ' 17th becomes the 1st.
        Calendar1.CurrentDate = Date.Parse(Date.Today.ToString("yyyy-MM-01"))
        calendarDisplayDate = Calendar1.CurrentDate
        If Modal Then
            AddHandler FormClosing, AddressOf Availability2_FormClosing
        End If

        ' The first load runs before the controller handlers are added, so no refresh event can
        ' arrive during it.
        Call OnOpenContact(contactId)

        AddHandler controller.RefreshAvailabilityCalendar, AddressOf OnRefresh
        AddHandler controller.CalendarDeleteCurrentContract, AddressOf OnDeleteCurrentContract
        AddHandler controller.CalendarBack, AddressOf OnCalendarBack
        AddHandler controller.CalendarForward, AddressOf OnCalendarForward
        AddHandler controller.UpdateCalendar, Sub(a0) OnRefresh()

        If CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Settings").Select().Count(Function(p) p("Id") = 227) > 0 Then
            cannotExtend = True
            EnterNewEndDateToolStripMenuItem.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Hashtable keys compare case-sensitively, which is why both "Available-NIGHT" and
    ''' "Available-Night" are added. Add throws on a duplicate key, so this must run only once per
    ''' instance.
    ''' </summary>
    Private Sub Startup()
        controller = ControllerObj
        dsData = controller.TempDataSet
        colours.Add("Available", NiceColors.Color2)
        colours.Add("Booked", NiceColors.Color5)
        colours.Add("Unavailable", NiceColors.Color4)
        colours.Add("Sick", NiceColors.Color1)
        colours.Add("Holiday", NiceColors.Color6)
        colours.Add("Interview", NiceColors.Color8)
        colours.Add("Unknown", NiceColors.Color9)
        colours.Add("Available-AM", NiceColors.Color2)
        colours.Add("Available-PM", NiceColors.Color2)
        colours.Add("Available-NT", NiceColors.Color2)
        colours.Add("Available-LD", NiceColors.Color2)
        colours.Add("Available-ALL", NiceColors.Color2)
        colours.Add("Available-NIGHT", NiceColors.Color2)
        colours.Add("Available-Night", NiceColors.Color2)

        coloursList.Add(Color.FromArgb(255, 204, 203))
        coloursList.Add(Color.FromArgb(229, 255, 204))
        coloursList.Add(Color.FromArgb(204, 255, 255))
        coloursList.Add(Color.FromArgb(204, 229, 255))
        coloursList.Add(Color.FromArgb(255, 229, 204))
        coloursList.Add(Color.FromArgb(204, 204, 255))
        coloursList.Add(Color.FromArgb(229, 204, 255))
    End Sub

    ''' <summary>
    ''' The grid shows six weeks: the first displayed cell's date plus 41 days, 42 in all, often
    ''' starting in the previous month. Only that span is fetched for the contact.
    ''' </summary>
    Private Sub OnOpenContact(Id As String)
        Dim item As DayCell

        Try

            Cursor.Current = Cursors.WaitCursor
            contactId = Id
            Dim calendarStartDate As Date = Date.Parse("2014-01-01")

            ' Empties the controller's shared Availability table before the fresh fetch.
            dsData.Tables("Availability").Clear()

            ' FirstDisplayedCell depends on Calendar1.CurrentDate, so SetDate must set the month
            ' before calling this.
            item = Calendar1.Rows(Calendar1.FirstDisplayedCell.RowIndex).Cells(Calendar1.FirstDisplayedCell.ColumnIndex)
            currentCellDate = item.StartTime
            calendarFirstDay = currentCellDate
            calendarLastDay = currentCellDate.AddDays(41)
            currentCellDate = Date.Today

            calendarDays = CalendarModel1.GetCalendarData(calendarFirstDay, calendarLastDay, contactId)
            Call Populate()

        Catch exp As SocketException
            MessageBox.Show("Data Service unavailable")
        Catch ex As Exception
            MessageBox.Show(ex.ToString())

        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub OnRefresh()
        If Not String.IsNullOrEmpty(contactId) Then
            Call OnOpenContact(contactId)
        End If
    End Sub

    ''' <summary>
    ''' Clears every appointment and rebuilds from calendarDays. Setting nextColor back to 0 only
    ''' affects contracts not already in companyColors.
    ''' </summary>
    Private Sub Populate()
        Calendar1.CalendarEvents.Clear()

        nextColor = 0
        For Each item As CalendarDayDetails In calendarDays
            Call ShowOnCalendar(item)
        Next

        Calendar1.Show()
        Calendar1.Refresh()
    End Sub

    ''' <summary>
    ''' Each day gets one appointment with its status and colour. A booked day gets a second one for
    ''' the same day that shows the company name in its contract colour.
    ''' </summary>
    Private Sub ShowOnCalendar(item As CalendarDayDetails)
        '
        ' Day colours
        '
        event1 = New Appointment With {.StartTime = item.DayDate, .EndTime = item.DayDate, .Id = item.AvailabilityId, .Text = item.Designator}

        If colours.ContainsKey(event1.Text) Then
            event1.BackColor = CType(colours(event1.Text), Color)
        Else
            event1.BackColor = NiceColors.Color3
        End If

        Calendar1.CalendarEvents.Add(event1)

        '
        ' For a booked item we want both the Company name and the Availability status (Unavailable, Available etc.)
        '
        If String.Equals(item.Designator, "Booked") Then
            event1 = New Appointment With {.StartTime = item.DayDate, .EndTime = item.DayDate, .Id = item.AvailabilityId, .Text = item.CompanyName, .BackColor = CompanyColour(companyColors, item.ContractId)}
            Calendar1.CalendarEvents.Add(event1)
        End If
    End Sub

    ''' <summary>
    ''' Known contracts reuse their stored index. A new one takes nextColor, which then steps from 0
    ''' up to 6 and wraps: the seventh new contract gets index 6, and the eighth gets 0 again,
    ''' sharing the first one's colour.
    ''' </summary>
    Private Function CompanyColour(ByRef companyColors As Dictionary(Of String, Integer), contractId As String) As Color
        If companyColors.ContainsKey(contractId) Then
            Dim val1 As Integer = companyColors.Item(contractId)
            Return coloursList(val1)
        Else
            companyColors.Add(contractId, nextColor)
            If nextColor = 6 Then
                nextColor = 0
            Else
                nextColor += 1
            End If
            Return coloursList(companyColors.Item(contractId))
        End If
    End Function

    ''' <summary>
    ''' Handles a booking dropped onto dropDate. Locked contracts are refused. Other statuses on the
    ''' target day are cleared first, then the step depends on the dragged row's AllocatedTo value.
    ''' </summary>
    Private Sub AddBookedDay(dropDate As Date, availId As String, contractId As String, companyId As String)
        Cursor.Current = Cursors.WaitCursor

        Try

            '
            ' Check if contract is locked.
            '
            If controller.IsContractLocked(contractId) Then
                MessageBox.Show("This booking is locked. You cannot make changes")
                Exit Sub
            End If

            CalendarModel1.ClearNonBookingsByDate(dropDate)

            ' availId is the dragged availability row. If it is no longer in the model, nothing
            ' more is done.
            Dim item = CalendarModel1.AvailabilityList.Find(Function(p) p.AvailabilityId = availId)

            If item Is Nothing Then Exit Sub

            ' The first and last rows carrying the contract give its current span. If no row has
            ' the id, FindIndex gives -1, the Item lookup throws, and the Catch below shows the
            ' text.
            Dim firstItem As Object = CalendarModel1.AvailabilityList.FindIndex(Function(p) p.ContractId = contractId)
            Dim first = CalendarModel1.AvailabilityList.Item(firstItem)

            Dim lastItem = CalendarModel1.AvailabilityList.FindLast(Function(p) p.ContractId = contractId)

            Select Case item.AllocatedTo
                ' Case 1 books the day directly, then stretches the contract's end or start if the
                ' drop falls outside its span.
                Case 1
                    Call CalendarModel1.CreateBooking(dropDate, availId, contactId)
                    If dropDate > lastItem.EndDate Then
                        Call CalendarModel1.UpdateContractEndDate(dropDate, item)
                    End If
                    If dropDate < first.StartDate Then
                        Call CalendarModel1.UpdateContractStartDate(dropDate, item)
                    End If

                ' Case 2 hands the change to ChangeBooking. A drop strictly inside the span fills
                ' a gap, one after the row's end extends it, and one before its start moves the
                ' start. A drop exactly on the first start date matches none of these, so nothing
                ' changes.
                Case 2
                    Dim cb As ChangeBooking = New ChangeBooking(contractId)

                    If dropDate > first.StartDate And dropDate < lastItem.EndDate Then
                        Call cb.InFillDate(dropDate)

                    ElseIf dropDate > item.EndDate Then
                        Call cb.NewEndDate(dropDate)
                    ElseIf dropDate < item.StartDate Then
                        Call cb.NewStartDate(dropDate)
                    End If
            End Select

            ' Reloads even when AllocatedTo matches neither case; DragDrop then reloads once more.
            Call OnOpenContact(contactId)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

#Region "CalendarEvents"
    ''' <summary>
    ''' Opens the contract of the first booked item on the day last pressed. The designator is
    ''' lower-cased before the comparison.
    ''' </summary>
    Private Sub Calendar1_DoubleClick(sender As Object, e As EventArgs) Handles Calendar1.DoubleClick
        Dim dayList As List(Of CalendarDayDetails)

        dayList = CalendarModel1.GetDayItems(currentCellDate)
        For Each item In dayList
            If String.Equals(item.Designator.ToLower(), "booked") Then
                controller.OpenContractForm(item.ContractId)
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Runs for any mouse button, so a right-click also moves currentCellDate and the context menu
    ''' acts on the day clicked. Only a day present in CalendarDaysList arms a drag.
    ''' </summary>
    Private Sub Calendar1_CellMouseDown(sender As Object, e As MouseEventArgs) Handles Calendar1.MouseDown
        Dim ht As DataGridView.HitTestInfo = Calendar1.HitTest(e.X, e.Y)
        If ht.Type = DataGridViewHitTestType.Cell Then
            Dim item As DayCell = Calendar1.Rows(ht.RowIndex).Cells(ht.ColumnIndex)
            currentCellDate = item.StartTime

            Dim availItem As CalendarDayDetails = Nothing
            For Each item1 In CalendarModel1.CalendarDaysList
                If Date.Equals(item1.DayDate, currentCellDate) Then
                    availItem = item1
                    Exit For
                End If
            Next
            If availItem Is Nothing Then
                selectedDayObj = Nothing
                Exit Sub
            Else
                selectedDayObj = availItem
            End If

            DragRectangle = New Rectangle()
            ' Centres the system drag size on the pointer; a 4 by 4 size at (100, 50) gives a
            ' rectangle starting at (98, 48).
            DragRectangle = New Rectangle(New Point(CType(e.X - (dragsize.Width / 2), Int32), CType(e.Y - (dragsize.Height / 2), Int32)), dragsize)
        End If
    End Sub

    ''' <summary>
    ''' Drop payload is CSV: "7,status" copies a status, and
    ''' "22,availabilityId,contractId,companyId" extends a booking. The drop cell comes from the
    ''' current mouse position converted to grid coordinates.
    ''' </summary>
    Private Sub Calendar1_DragDrop(sender As Object, e As DragEventArgs) Handles Calendar1.DragDrop
        Dim calendar As Calendar = CType(sender, Calendar)

        Dim screenLocation As Point = MousePosition
        Dim ht As DataGridView.HitTestInfo = calendar.HitTest(Calendar1.PointToClient(screenLocation).X, Calendar1.PointToClient(screenLocation).Y)

        Dim retrievedData As DataObject = CType(e.Data, DataObject)
        'Is the dragAndDropped object a CSV?
        If retrievedData.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
            Dim DragData As String() = retrievedData.GetData(DataFormats.CommaSeparatedValue, False).split(",")

            Dim item2 As DayCell = CType(Calendar1.Rows(ht.RowIndex).Cells(ht.ColumnIndex), DayCell)
            Dim startCell As DayCell = item2
            currentCellDate = startCell.StartTime

            Select Case DragData(0)
                Case "7"
                    Call CalendarModel1.AddAvailabilityItem(currentCellDate, DragData(1))
                Case "22" 'Existing booking row being extended. Copy array entry to current department row

                    If Not cannotExtend Then
                        Call AddBookedDay(currentCellDate, DragData(1), DragData(2), DragData(3))
                    End If
            End Select
        End If

        ' Reloads after every drop, including drops of other data formats.
        Call OnOpenContact(contactId)
    End Sub

    ''' <summary>
    ''' Any drag over the grid is accepted as a copy; unwanted data is filtered out in DragDrop.
    ''' </summary>
    Private Sub Calendar1_DragEnter(sender As Object, e As DragEventArgs) Handles Calendar1.DragEnter
        e.Effect = DragDropEffects.Copy
    End Sub

    ''' <summary>
    ''' Starts a drag only with the left button held, once the pointer has left DragRectangle. A
    ''' day's booking takes priority over its status, and only the first booked item is dragged.
    ''' </summary>
    Private Sub Calendar1_MouseMove(sender As Object, e As MouseEventArgs) Handles Calendar1.MouseMove
        Dim status As String = Nothing


        If Not selectedDayObj Is Nothing AndAlso (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            '
            ' Check whether the mouse moved at least one 'whole' pixel and not fractionally
            '
            If Not DragRectangle = Rectangle.Empty And Not DragRectangle.Contains(e.X, e.Y) Then


                Try
                    Dim dayItems As List(Of CalendarDayDetails) = CalendarModel1.GetDayItems(currentCellDate)

                    For Each item In dayItems
                        If String.Equals(item.Designator, "Booked") Then
                            Dim dragData As New DataObject(DataFormats.CommaSeparatedValue, "22" & "," & item.AvailabilityId & "," & item.ContractId & "," & item.CompanyId)
                            ' DoDragDrop blocks until the drop ends. Clearing DragRectangle
                            ' afterwards stops further moves with the button still down from
                            ' starting a second drag before the next mouse-down.
                            Calendar1.DoDragDrop(dragData, DragDropEffects.Copy)
                            DragRectangle = Rectangle.Empty
                            Exit Sub
                        End If
                    Next

                    ' Find the first status item (not 'Booked')
                    '
                    For Each item In dayItems
                        If Not String.Equals(item.Designator, "Booked") Then
                            status = item.Designator
                            Exit For
                        End If
                    Next
                    ' A day with no status item gives no drag at all.
                    If String.IsNullOrEmpty(status) Then Exit Sub
                    Dim dataObj As New DataObject(DataFormats.CommaSeparatedValue, "7" & "," & status)
                    Calendar1.DoDragDrop(dataObj, DragDropEffects.Copy)
                    DragRectangle = Rectangle.Empty
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try
            End If
        End If
    End Sub
#End Region

#Region "Calendar Context menu Strip items"

    ''' <summary>
    ''' calendarDisplayDate holds the first of the shown month, so adding a month always lands on a
    ''' valid date.
    ''' </summary>
    Private Sub OnCalendarForward()
        calendarDisplayDate = calendarDisplayDate.AddMonths(1)
        Call SetDate(calendarDisplayDate)
    End Sub

    Private Sub OnCalendarBack()
        calendarDisplayDate = calendarDisplayDate.AddMonths(-1)
        Call SetDate(calendarDisplayDate)
    End Sub

    ''' <summary>
    ''' The menu's delete reaches every open calendar; only the one on screen acts on it.
    ''' </summary>
    Private Sub OnDeleteCurrentContract()
        If controller.ActiveTab IsNot Nothing AndAlso controller.ActiveTab.ItemInstance Is Me Then OnDeleteBooking()
    End Sub

    ''' <summary>
    ''' Deletes the booking on currentCellDate, which after a reload is today unless a cell has been
    ''' pressed since.
    ''' </summary>
    Private Sub OnDeleteBooking()
        CalendarModel1.DeleteBooking(currentCellDate)
        Call OnOpenContact(contactId)
    End Sub

    ''' <summary>
    ''' The date is snapped to the first of its month before the grid changes. The reload must
    ''' follow, because OnOpenContact reads its range from the grid.
    ''' </summary>
    Private Sub SetDate(dt As Date)
        calendarDisplayDate = Date.Parse(dt.ToString("yyyy-MM-01"))
        Calendar1.CurrentDate = calendarDisplayDate

        Call OnOpenContact(contactId)
    End Sub
    Private Sub ClearSelectedDayToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearSelectedDayToolStripMenuItem.Click
        CalendarModel1.ClearNonBookingsByDate(currentCellDate)
        Call OnOpenContact(contactId)
    End Sub
    Private Sub AvailableToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AvailableToolStripMenuItem.Click
        CalendarModel1.AddAvailabilityItem(currentCellDate, "Available")
        Call OnOpenContact(contactId)
    End Sub
    Private Sub AvailableAMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AvailableAMToolStripMenuItem.Click
        CalendarModel1.AddAvailabilityItem(currentCellDate, "Available-AM")
        Call OnOpenContact(contactId)
    End Sub
    Private Sub AvailablePMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AvailablePMToolStripMenuItem.Click
        CalendarModel1.AddAvailabilityItem(currentCellDate, "Available-PM")
        Call OnOpenContact(contactId)
    End Sub
    Private Sub AvailableNTToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AvailableNTToolStripMenuItem.Click
        CalendarModel1.AddAvailabilityItem(currentCellDate, "Available-NT")
        Call OnOpenContact(contactId)
    End Sub
    Private Sub AvailableLDToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AvailableLDToolStripMenuItem.Click
        CalendarModel1.AddAvailabilityItem(currentCellDate, "Available-LD")
        Call OnOpenContact(contactId)
    End Sub
    Private Sub AvailableALLToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AvailableALLToolStripMenuItem.Click

        CalendarModel1.AddAvailabilityItem(currentCellDate, "Available-ALL")
        Call OnOpenContact(contactId)
    End Sub
    Private Sub AvailableNIGHTToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AvailableNIGHTToolStripMenuItem.Click
        ' The key here is "Available-Night"; Startup colours both spellings.
        CalendarModel1.AddAvailabilityItem(currentCellDate, "Available-Night")
        Call OnOpenContact(contactId)
    End Sub
    Private Sub UnavailableToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UnavailableToolStripMenuItem.Click
        CalendarModel1.AddAvailabilityItem(currentCellDate, "Unavailable")
        Call OnOpenContact(contactId)
    End Sub
    Private Sub PublicHolidayToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PublicHolidayToolStripMenuItem.Click
        ' "Public Holiday" is not a key in colours, so these days show NiceColors.Color3.
        CalendarModel1.AddAvailabilityItem(currentCellDate, "Public Holiday")
        Call OnOpenContact(contactId)
    End Sub
    Private Sub HolidayToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HolidayToolStripMenuItem.Click
        CalendarModel1.AddAvailabilityItem(currentCellDate, "Holiday")
        Call OnOpenContact(contactId)
    End Sub
    Private Sub SickToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SickToolStripMenuItem.Click
        CalendarModel1.AddAvailabilityItem(currentCellDate, "Sick")
        Call OnOpenContact(contactId)
    End Sub
    Private Sub CancelBookingOnSelectedDayToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelBookingOnSelectedDayToolStripMenuItem.Click
        CalendarModel1.CancelDayBooking(currentCellDate)
        Call OnOpenContact(contactId)
    End Sub

    ''' <summary>
    ''' Makes the selected day the booking's last day through the model.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        CalendarModel1.MakeLastDay(currentCellDate)
        Call OnOpenContact(contactId)
    End Sub
    ''' <summary>
    ''' Disabled in Load when cannotExtend is set.
    ''' </summary>
    Private Sub EnterNewEndDateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnterNewEndDateToolStripMenuItem.Click
        CalendarModel1.NewEnddate(currentCellDate)
        Call OnOpenContact(contactId)
    End Sub

    Private Sub MonthForwardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MonthForwardToolStripMenuItem.Click
        Call OnCalendarForward()
    End Sub

    Private Sub MonthBackToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MonthBackToolStripMenuItem.Click
        Call OnCalendarBack()
    End Sub

#End Region

    ''' <summary>
    ''' The two buttons step back or forward a month, the same as the menu items; Button3 deletes
    ''' the booking on the selected day.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Call OnCalendarBack()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Call OnCalendarForward()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Call OnDeleteBooking()
    End Sub
End Class
