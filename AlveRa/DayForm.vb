''' <summary>
''' Shows one diary's day as 32 half-hour slots from 08:00 to 23:30, each a text box laid over a
''' picture box, with a banner row above them for the day's event. dvDay and dvEvent both view
''' DiaryTable: SetupDay filters dvDay to the chosen user and date and fills the slots, while
''' EventListChanged filters dvEvent to type 1 rows for the banner. Each slot has a state in iStatus
''' (0 empty, 1 selected, 2 typed but unsaved, 3 bound to the dvDay row at iDVIndex). The mouse,
''' key, focus and drag handlers move slots between these states, build new rows and insert them
''' with SQL. While its handler is attached, a change seen by dvDay calls ListChanged, which clears
''' every slot and overbook control and runs SetupDay again; SetupDay detaches both handlers while
''' it runs so that its own saves do not re-enter it.
''' </summary>
Public Class DayForm
    ''' <summary>
    ''' Rows that fill the slots. SetupDay sets its RowFilter, and iDVIndex and the overbook records
    ''' hold positions into it, so those positions stay valid only until the filter or the rows
    ''' change.
    ''' </summary>
    Dim dvDay As DataView
    ''' <summary>
    ''' A second view over the same DiaryTable, filtered by EventListChanged to type 1 rows on the
    ''' current date. Its positions feed iCurrentEventIndex and the event context menu.
    ''' </summary>
    Dim dvEvent As DataView
    ''' <summary>
    ''' Late-bound owner set through SetParent. The code only calls SetNotesText on it and checks
    ''' for Nothing before each call.
    ''' </summary>
    Dim AddrDiary = Nothing
    Dim bUpdate As Boolean = False
    ''' <summary>
    ''' Y position of MonthCalendar1 captured at load, so MenuItem5 can put the calendar back after
    ''' MenuItem4 moves it up.
    ''' </summary>
    Dim iCalendarY As Integer
    ''' <summary>
    ''' Position in dvEvent of the event shown on the banner, or -1 when none is shown. The Delete
    ''' Event menu item acts only when it is not -1.
    ''' </summary>
    Dim iCurrentEventIndex As Integer = -1
    Dim TextBox As TextBox
    ''' <summary>
    ''' Holds the most recently created overbook text box. Each overbook box gets its MouseDown
    ''' handler through AddHandler and is tracked in alTextBoxes.
    ''' </summary>
    Private WithEvents tbOverbook As TextBox
    ''' <summary>
    ''' Pixel Y boundaries of the rows on the picture box, about 22 apart. Rows 0 and 1 (Y 0-21 and
    ''' 22-44) are the header and the event banner, so slot i is drawn at iSlots(i + 2). A Y value
    ''' finds its row as the last boundary it is not below, and the closing 1000 ends that search
    ''' for any Y under 1000.
    ''' </summary>
    Dim iSlots() As Integer = {0, 22, 45, 67, 89, 111, 133, 155, 177, 199, 221, 243, 265, 287, 309, 331, 353, 375, 397, 419, 441, 463, 485, 507, 529, 551, 573, 595, 617, 639, 661, 683, 705, 727, 749, 1000}
    ''' <summary>
    ''' Slot start times written to the Time column of new rows. Index i matches slot i, oTB(i) and
    ''' iStatus(i).
    ''' </summary>
    Dim iTimes() As String = {"08:00", "08:30", "09:00", "09:30", "10:00", "10:30", "11:00", "11:30", "12:00", "12:30", "13:00", "13:30", "14:00", "14:30", "15:00", "15:30", "16:00", "16:30", "17:00", "17:30", "18:00", "18:30", "19:00", "19:30", "20:00", "20:30", "21:00", "21:30", "22:00", "22:30", "23:00", "23:30"}
    ''' <summary>
    ''' The same times as Date values, so SetupDay can compare hour and minute when placing a row in
    ''' its half-hour slot.
    ''' </summary>
    Dim dTimes() As Date = {CDate("08:00"), CDate("08:30"), CDate("09:00"), CDate("09:30"), CDate("10:00"), CDate("10:30"), CDate("11:00"), CDate("11:30"), CDate("12:00"), CDate("12:30"), CDate("13:00"), CDate("13:30"), CDate("14:00"), CDate("14:30"), CDate("15:00"), CDate("15:30"), CDate("16:00"), CDate("16:30"), CDate("17:00"), CDate("17:30"), CDate("18:00"), CDate("18:30"), CDate("19:00"), CDate("19:30"), CDate("20:00"), CDate("20:30"), CDate("21:00"), CDate("21:30"), CDate("22:00"), CDate("22:30"), CDate("23:00"), CDate("23:30")}
    ''' <summary>
    ''' The 32 designer text boxes in slot order, filled by SetupTB; slot 0 is 08:00 and slot 31 is
    ''' 23:30.
    ''' </summary>
    Dim oTB(31) As Object
    ''' <summary>
    ''' Number of rows shown in each slot. Above 1, the slot's width is shared with overbook
    ''' controls.
    ''' </summary>
    Dim iEntriesCount(31) As Integer
    ''' <summary>
    ''' OverBooked records holding the extra text box and blue label of each overbooked row. They
    ''' are disposed and the list cleared before every redraw.
    ''' </summary>
    Dim alTextBoxes As New ArrayList
    ''' <summary>
    ''' Slot state: 0 hidden and empty, 1 shown and selected but untyped, 2 typed with no row yet, 3
    ''' bound to the dvDay row at iDVIndex.
    ''' </summary>
    Dim iStatus(31) As Integer
    ''' <summary>
    ''' Position in dvDay of the row shown in each state 3 slot, or -1 after the slot is cleared.
    ''' </summary>
    Dim iDVIndex(31) As Integer
    ''' <summary>
    ''' Slot last opened by a click on the picture box. If it was never typed in, it is hidden again
    ''' when another empty slot is clicked.
    ''' </summary>
    Dim iCurrentSelected As Integer = -1
    Dim iCurrentView As Integer = 0
    ''' <summary>
    ''' Diary owner whose rows are shown and for whom new rows are written. It starts as the
    ''' logged-in name and can be changed through SetDiary.
    ''' </summary>
    Dim sCurrentDiary As String = RRdata.sLogInName
    ''' <summary>
    ''' Day shown. SetupDay replaces it, and every new row takes it as its ItemDate.
    ''' </summary>
    Dim dCurrentDate As Date = DateTime.Now

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Randomize()
        ' Two separate views over one table let the slot filter and the event filter be set
        ' independently, while a row change still reaches both.
        dvDay = New DataView(RRdata.dsDataSet1.Tables("DiaryTable"))
        dvEvent = New DataView(RRdata.dsDataSet1.Tables("DiaryTable"))
        ' SetupTB has to come first, because SetupDay reaches the slot boxes only through oTB,
        ' which is empty until then.
        SetupTB()
        SetupDay(dCurrentDate)
    End Sub

    ''' <summary>
    ''' Raising DateChanged does not change dCurrentDate. This form shows another day only when
    ''' SetUp, SetupDay or NewEntry is called.
    ''' </summary>
    Public Event DateChanged(ByVal NewDate As Date)
    ''' <summary>
    ''' Raised instead of DateChanged when the MonthCalendar1 selection spans more than one day.
    ''' </summary>
    Public Event DateSelected(ByVal StartDate As Date, ByVal EndDate As Date)

    Private Sub DayForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' AllowDrop lets slot and banner drags land on the picture box, and lbEvent is placed in
        ' the banner band (Y 24 lies in 22-44).
        PictureBox2.AllowDrop = True
        lbEvent.Location = New Point(32, 24)
        lbEvent.Size = New Size(200, 21)
        iCalendarY = MonthCalendar1.Location.Y

        PictureBox2.SizeMode = PictureBoxSizeMode.Normal
        ' The day is drawn again for today's date, replacing the DateTime.Now draw done by the
        ' constructor.
        SetupDay(System.DateTime.Today)
    End Sub

    ''' <summary>
    ''' Public way to show a date: it resets the row state filter, re-maps the slot boxes, then
    ''' redraws.
    ''' </summary>
    Public Sub SetUp(ByVal sdate As Date)
        ' CurrentRows leaves out deleted rows, so a row deleted elsewhere drops off the day.
        dvDay.RowStateFilter = DataViewRowState.CurrentRows
        SetupTB()
        SetupDay(sdate)
    End Sub

    ''' <summary>
    ''' Passing Nothing as the arguments makes ListChanged rebuild at once instead of deferring
    ''' through BeginInvoke.
    ''' </summary>
    Public Sub RefreshView()
        ListChanged(Me, Nothing)
    End Sub

    Public Sub SetupDay(ByVal dDate As Date)
        'Called when the View screen comes into view
        'Sets the calendar dates and the labels
        'Gets the data out of the database for the chosen date
        'creates the textboxes for that data
        Dim diaryitem As DataRowView

        ' Both handlers come off first so the row writes made by CheckEdits, SaveTheDay and the
        ' slot filling cannot start a nested redraw. They go back on at the end.
        RemoveHandler dvDay.ListChanged, AddressOf ListChanged
        RemoveHandler dvEvent.ListChanged, AddressOf EventListChanged
        ' Order matters: edited and typed slots are written while iStatus, iDVIndex and
        ' dCurrentDate still describe the old day.
        CheckEdits()
        SaveTheDay()
        dCurrentDate = dDate
        Label3.Text = dCurrentDate.DayOfWeek.ToString & " " & dCurrentDate.ToString("dd MMM")

        Dim index As Integer = 0
        ' Only types 0, 10, 13 and 8 fill slots; type 1 rows go to the banner instead. Quotes in
        ' the diary name are doubled for the filter expression, and the date is written as
        ' yyyy-MM-dd.
        dvDay.RowFilter = String.Format("Username = '{0}' AND (ItemDate >= '{1}T00:00:00' AND ItemDate < '{1}T23:00:00') AND (Type = 0 OR Type = 10 OR Type = 13 OR Type=8)", Replace(sCurrentDiary, "'", "''"), dCurrentDate.ToString("yyyy-MM-dd"))
        Try
            ' index counts rows in dvDay order and is stored in iDVIndex or in an OverBooked
            ' record, so later handlers can find the row again.
            For Each diaryitem In dvDay
                ' An unparsable Time value throws and is reported by the Catch below.
                Dim labeltime = DateTime.Parse(diaryitem.Item("Time"))
                Dim i As Integer
                For i = 0 To iTimes.Length - 1
                    ' A row lands in the slot with the same hour and the same half. For example,
                    ' 09:40 has hour 9 and minute 40, so it matches 09:30 (slot 3). Times before
                    ' 08:00 match no slot and are not shown.
                    If labeltime.Hour = dTimes(i).Hour AndAlso ((dTimes(i).Minute = 0 And labeltime.Minute < 30) _
                    Or (dTimes(i).Minute = 30 And labeltime.Minute >= 30)) Then
                        ' The first row in a slot fills its fixed text box. Each further row goes
                        ' to case 3 and becomes an overbook.
                        Select Case iStatus(i)
                            Case 0, 1  'blank or has focus
                                oTB(i).Size = New Size(961, 21)
                                oTB(i).location = New Point(38, iSlots(i + 2))
                                oTB(i).visible = True
                                oTB(i).backcolor = Color.Gainsboro
                                ' A time not on the half hour, such as 09:40, is shown in front of
                                ' the subject so it is not read as the slot start.
                                If (labeltime.Minute <> 0 And labeltime.Minute <> 30) Then
                                    oTB(i).text = labeltime.ToShortTimeString & " " & diaryitem.Item("Subject").ToString
                                Else
                                    oTB(i).text = diaryitem.Item("Subject").ToString
                                End If
                                iStatus(i) = 3
                                iDVIndex(i) = index
                                iEntriesCount(i) = 1
                            Case 3
                                'shrink the current textbox then reposition it
                                Dim ControlWidth As Integer = PictureBox2.Width
                                iEntriesCount(i) += 1 'increment inboxes on this slot
                                ' Width is shared equally. On a 960-pixel picture box, the third
                                ' row gives 960 / 3 - 4 = 316, and the fixed text box shrinks to
                                ' that.
                                ControlWidth = ControlWidth / iEntriesCount(i) - 4
                                oTB(i).Size = New Size(ControlWidth, 21)
                                ' Overbooks are laid out to the right of the fixed box, starting
                                ' at its right edge.
                                Dim ControlPosX As Integer = 38 + ControlWidth

                                'create a new overbook
                                tbOverbook = New TextBox
                                tbOverbook.Multiline = False
                                tbOverbook.Font = New Font("Microsoft Sans Serif", 13.5, FontStyle.Regular, GraphicsUnit.Point, 0)
                                tbOverbook.BorderStyle = BorderStyle.None
                                tbOverbook.BackColor = Color.Gainsboro
                                Controls.Add(tbOverbook)            'overbook textbox
                                If (labeltime.Minute <> 0 And labeltime.Minute <> 30) Then
                                    tbOverbook.Text = labeltime.ToShortTimeString & " " & diaryitem.Item("Subject").ToString
                                Else
                                    tbOverbook.Text = diaryitem.Item("Subject").ToString
                                End If
                                tbOverbook.BringToFront()
                                AddHandler tbOverbook.MouseDown, AddressOf OverBookMouseDown

                                Dim lbOverBook As New Label
                                lbOverBook.Size = New Size(4, 21)
                                lbOverBook.BackColor = SystemColors.Highlight
                                Controls.Add(lbOverBook)            'blue label to the left of the overbooked
                                lbOverBook.BringToFront()

                                ' The record keeps the row's dvDay position and its slot, so
                                ' OverBookMouseDown and the layout loop can find them.
                                Dim f As New OverBooked(tbOverbook, lbOverBook, index, i)
                                alTextBoxes.Add(f)
                                If iEntriesCount(i) > 1 Then
                                    ' Every overbook already in this slot is laid out again at the
                                    ' new width, each as a 4-pixel label followed by its text box.
                                    ' With width 316, the first label is at X 354 and its box at
                                    ' 358; the next label is at 674 and its box at 678.
                                    For Each overbook As Object In alTextBoxes
                                        If overbook.Slot = i Then
                                            overbook.label.location = New Point(ControlPosX, iSlots(i + 2))
                                            ControlPosX += 4
                                            overbook.textbox.size = New Size(ControlWidth, 21)
                                            overbook.textbox.location = New Point(ControlPosX, iSlots(i + 2))
                                            ControlPosX += ControlWidth
                                        End If
                                    Next
                                End If
                        End Select

                    End If               'if time is in this slot
                Next                     'next slot
                index += 1
            Next            'for each diary item
        Catch err As Exception
            MessageBox.Show(err.ToString)
            Exit Sub
        End Try
        ' Called directly with an ItemChanged argument so the banner filter runs now; a Reset
        ' argument would be ignored.
        EventListChanged(dvEvent, New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, -1)) ' the day's event on the banner
        AddHandler dvDay.ListChanged, AddressOf ListChanged
        AddHandler dvEvent.ListChanged, AddressOf EventListChanged
    End Sub

    ''' <summary>
    ''' Shows the calendar and gives the picture box the ContextMenu2 menu.
    ''' </summary>
    Public Sub ShowArrows()
        MonthCalendar1.Visible = True
        PictureBox2.ContextMenu = ContextMenu2
    End Sub

    Protected Sub ListChanged(ByVal sender As System.Object, ByVal args As System.ComponentModel.ListChangedEventArgs)
        ' called when added a diary item
        'when item deleted
        'when date of an item is changed
        'when diary entry changed
        Dim index As Integer
        ' The handlers come off before the deferral, so further list changes before the deferred
        ' call runs do not queue more redraws. SetupDay attaches them again.
        RemoveHandler dvDay.ListChanged, AddressOf ListChanged
        RemoveHandler dvEvent.ListChanged, AddressOf EventListChanged
        ' A view raises this while DiaryTable is still updating the views made after it, and the save in SetupDay
        ' (AcceptChanges) would free the row's old record before they move it off their index: redraw once that is over.
        If args IsNot Nothing AndAlso IsHandleCreated Then BeginInvoke(New MethodInvoker(Sub() ListChanged(sender, Nothing))) : Exit Sub
        ' Runs on the deferred call or on a direct call with Nothing. Bound slots are emptied and
        ' every overbook control is disposed before SetupDay refills the day, because the stored
        ' dvDay positions may no longer point at the same rows.
        For index = 0 To iStatus.Length - 1
            If iStatus(index) = 3 Then
                iDVIndex(index) = -1
                iStatus(index) = 0
                oTB(index).visible = False
                oTB(index).text = ""
            End If
        Next

        For Each overbook As Object In alTextBoxes
            overbook.textbox.dispose()
            overbook.label.dispose()
            overbook.dispose()
        Next
        alTextBoxes.Clear()
        SetupDay(dCurrentDate)
    End Sub

    ''' <summary>
    ''' Readies the form for another day: typed slots become rows, bound slots are emptied and
    ''' overbook controls are disposed. An exception part way through ends it silently, leaving the
    ''' remaining steps undone.
    ''' </summary>
    Private Sub SaveTheDay()
        Try
            'Called when we can change the view from day to something else
            lbEvent.Visible = False
            ' The banner index is reset because dvEvent is filtered again for the new day.
            iCurrentEventIndex = -1
            MakeRows()          ' If we are still moving or creating rows, this will stop it, removing the move or stopping the empty row being saved

            ' ClearSlots must come after MakeRows, which turns typed slots into state 3 so that
            ' they are cleared here too.
            ClearSlots()

            'Dispose of the overbooking controls
            For Each overbook As Object In alTextBoxes
                overbook.textbox.dispose()
                overbook.label.dispose()
                overbook.dispose()
            Next
            alTextBoxes.Clear()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Only state 3 slots are hidden and reset; slots in state 1 or 2 keep their text and
    ''' visibility.
    ''' </summary>
    Public Sub ClearSlots()
        Dim i As Integer
        For i = 0 To iStatus.Length - 1
            If iStatus(i) = 3 Then
                iDVIndex(i) = -1
                iStatus(i) = 0
                oTB(i).visible = False
                oTB(i).text = ""
                iEntriesCount(i) = 0
            End If
        Next
    End Sub

    ''' <summary>
    ''' Left clicks between Y 45 and 748 map to a slot. For Y 100 the search stops at iSlots(5) =
    ''' 111, giving row 4 and then slot 2 (09:00). Rows 0 and 1 are ignored.
    ''' </summary>
    Private Sub PictureBox2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim YPos As Integer = e.Y
            Dim i As Integer
            If YPos < 45 Or YPos > 748 Then Exit Sub
            For i = 0 To iSlots.Length - 1
                If YPos < iSlots(i) Then Exit For
            Next
            i = i - 1
            If i = 0 Or i = 1 Then Exit Sub
            ' Subtracting 2 turns the row number into a slot number, because the first two rows
            ' are the header and the banner.
            i = i - 2
            Try
                Select Case iStatus(i)
                    Case 0  'blank click
                        ' An empty slot is shown highlighted and focused in state 1, ready for
                        ' typing. The previous selection is hidden only if nothing was typed in
                        ' it.
                        oTB(i).location = New Point(38, iSlots(i + 2))
                        oTB(i).Size = New Size(961, 21)
                        oTB(i).visible = True
                        oTB(i).backcolor = SystemColors.Highlight
                        If iCurrentSelected >= 0 Then
                            If iStatus(iCurrentSelected) = 1 Then
                                oTB(iCurrentSelected).visible = False
                                iStatus(iCurrentSelected) = 0
                            End If
                        End If
                        iCurrentSelected = i
                        iStatus(i) = 1
                        oTB(i).focus()
                        If Not AddrDiary Is Nothing Then
                            AddrDiary.SetNotesText("")
                        End If
                        Exit Sub
                    Case 1 ' has focus
                        If Not AddrDiary Is Nothing Then
                            AddrDiary.SetNotesText("")
                        End If
                        Exit Sub
                    Case 2 ' 'changed the text nothing saved yet
                        ' A typed slot clicked on the picture box is saved as a type 0 row at the
                        ' slot time and is then offered for dragging by its DiaryItemId.
                        Dim newrow As DataRow = RRdata.DiaryData.GetNewEntry
                        iStatus(i) = 3
                        Dim id As String = newrow.Item("DiaryItemId")
                        newrow.Item("ItemDate") = dCurrentDate
                        newrow.Item("Username") = sCurrentDiary
                        newrow.Item("Type") = 0
                        newrow.Item("Time") = iTimes(i)
                        newrow.Item("Subject") = oTB(i).text
                        newrow.Item("Text") = ""
                        newrow.Item("TaskCompleted") = False
                        newrow.EndEdit()
                        RRdata.dsDataSet1.Tables("DiaryTable").Rows.Add(newrow)
                        ' AcceptChanges marks the added row Unchanged, so the table holds it as
                        ' already stored. The Insert statement below is what writes it to the
                        ' database.
                        newrow.AcceptChanges()
                        Dim d8 As String = dCurrentDate.ToString("yyyy-MM-dd")
                        ' Only the subject has its quotes doubled. The date is written as
                        ' yyyy-MM-dd and the time as the slot string.
                        Dim sSql As String = String.Format("Insert Into DiaryTable (DiaryItemId, ItemDate, Time, Username, Type, Subject, Text, TaskCompleted) 
                                        Values('{0}','{1}','{2}','{3}',0,'{4}','',False)", newrow(0), d8, iTimes(i), sCurrentDiary, oTB(i).text.Replace("'", "''"))
                        RRdata.DataSave.SQLNonQuery(sSql)

                        oTB(i).DoDragDrop(id, DragDropEffects.Copy)

                        If Not AddrDiary Is Nothing Then
                            AddrDiary.SetNotesText("")
                        End If
                        Exit Sub

                    Case 3  'has data end not yet saved

                        ' A bound slot starts a copy drag carrying its row's DiaryItemId, which
                        ' PictureBox2_DragDrop looks up.
                        oTB(i).DoDragDrop(dvDay(iDVIndex(i))("DiaryItemId"), DragDropEffects.Copy)

                End Select

            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Windows Forms raises MouseDown with Clicks 1 and then with Clicks 2 on a double click, so a
    ''' double click first runs the single-click path.
    ''' </summary>
    Private Sub TextBoxes_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox2.MouseDown, TextBox3.MouseDown, TextBox4.MouseDown, TextBox5.MouseDown, TextBox6.MouseDown, TextBox7.MouseDown, TextBox8.MouseDown, TextBox9.MouseDown, TextBox10.MouseDown, TextBox11.MouseDown, TextBox12.MouseDown, TextBox13.MouseDown, TextBox14.MouseDown, TextBox15.MouseDown, TextBox16.MouseDown, TextBox17.MouseDown, TextBox18.MouseDown, TextBox19.MouseDown, TextBox20.MouseDown, TextBox21.MouseDown, TextBox22.MouseDown, TextBox23.MouseDown, TextBox24.MouseDown, TextBox25.MouseDown, TextBox26.MouseDown, TextBox27.MouseDown, TextBox1.MouseDown, TextBox28.MouseDown, TextBox29.MouseDown, TextBox30.MouseDown, TextBox31.MouseDown, TextBox32.MouseDown
        Dim Click As Integer = e.Clicks
        Dim i As Integer
        Select Case Click
            Case 1
                Try

                    i = WhichSlot(sender)
                    ' State 1 only clears the notes; states 2 and 3 go on to start a drag after
                    ' the Select.
                    Select Case iStatus(i)
                        Case 1 ' focused but not clicked
                            If Not AddrDiary Is Nothing Then
                                AddrDiary.SetNotesText("")
                            End If
                            Exit Sub

                        Case 2 'changed the text nothing saved yet

                            ' A typed slot is saved on its first click so that it has a row to
                            ' drag.
                            iStatus(i) = 3 'save here
                            Dim newrow As DataRow = RRdata.DiaryData.GetNewEntry
                            newrow.Item("ItemDate") = dCurrentDate
                            newrow.Item("Username") = sCurrentDiary
                            newrow.Item("Type") = 0
                            newrow.Item("Time") = iTimes(i)
                            newrow.Item("Subject") = oTB(i).text
                            newrow.Item("TaskCompleted") = False
                            newrow.Item("Text") = ""
                            newrow.EndEdit()
                            RRdata.dsDataSet1.Tables("DiaryTable").Rows.Add(newrow)
                            newrow.AcceptChanges()
                            Dim d8 As String = dCurrentDate.ToString("yyyy-MM-dd")
                            Dim sSql As String = String.Format("Insert Into DiaryTable (DiaryItemId, ItemDate, Time, Username, Type, Subject, Text, TaskCompleted) 
                                        Values('{0}','{1}','{2}','{3}',0,'{4}','',False)", newrow(0), d8, iTimes(i), sCurrentDiary, oTB(i).text.Replace("'", "''"))
                            RRdata.DataSave.SQLNonQuery(sSql)

                        Case 3 'has data end not yet saved
                            If Not AddrDiary Is Nothing Then
                                ' A bound slot shows its row's Text in the owner's notes.
                                AddrDiary.SetNotesText(dvDay(iDVIndex(i)).Item("Text").ToString)
                            End If
                    End Select
                    ' The drag carries the DiaryItemId from the dvDay position stored for this
                    ' slot. Any error here is swallowed.
                    sender.DoDragDrop(dvDay(iDVIndex(i)).Item("DiaryItemId"), DragDropEffects.Copy)
                Catch
                End Try

            Case 2
                Try
                    i = WhichSlot(sender)
                Catch
                    Exit Sub
                End Try
                ' On a double click, an empty slot does nothing and a selected or typed slot is
                ' saved as a new row and opened in DiaryEntry as new. A bound slot opens its row
                ' for editing.
                Select Case iStatus(i)
                    Case 0 'nothing 
                        Exit Sub
                    Case 1 ' focused but not clicked
                        Try
                            iStatus(i) = 3
                            Dim newrow As DataRow = RRdata.DiaryData.GetNewEntry
                            newrow.Item("ItemDate") = dCurrentDate
                            newrow.Item("Username") = sCurrentDiary
                            newrow.Item("Type") = 0
                            newrow.Item("Time") = iTimes(i)
                            newrow.Item("Subject") = oTB(i).text
                            newrow.Item("TaskCompleted") = False
                            newrow.Item("Text") = ""
                            newrow.EndEdit()
                            RRdata.dsDataSet1.Tables("DiaryTable").Rows.Add(newrow)
                            newrow.AcceptChanges()
                            Dim d8 As String = dCurrentDate.ToString("yyyy-MM-dd")
                            Dim sSql As String = String.Format("Insert Into DiaryTable (DiaryItemId, ItemDate, Time, Username, Type, Subject, Text, TaskCompleted) 
                                        Values('{0}','{1}','{2}','{3}',0,'{4}','',False)", newrow(0), d8, iTimes(i), sCurrentDiary, oTB(i).text.Replace("'", "''"))
                            RRdata.DataSave.SQLNonQuery(sSql)
                            ' DiaryEntry gets the new row's id and True. After the dialog closes,
                            ' DiaryData.Save runs.
                            Dim x As New DiaryEntry(newrow(0), True)
                            x.ShowDialog()
                            x.Dispose()
                            RRdata.DiaryData.Save()
                        Catch ex As Exception
                            MessageBox.Show("Cannot create new entry ")
                        End Try
                    Case 2 'changed the text nothing saved yet
                        Try
                            iStatus(i) = 3
                            ' The subject is read from the clicked box itself here, where the
                            ' other paths read oTB(i); both refer to the same box.
                            Dim s As String = sender.text  'save here
                            Dim newrow As DataRow = RRdata.DiaryData.GetNewEntry
                            newrow.Item("ItemDate") = dCurrentDate
                            newrow.Item("Username") = sCurrentDiary
                            newrow.Item("Type") = 0
                            newrow.Item("Time") = iTimes(i)
                            newrow.Item("Subject") = s
                            newrow.Item("TaskCompleted") = False
                            newrow.Item("Text") = ""
                            newrow.EndEdit()
                            RRdata.dsDataSet1.Tables("DiaryTable").Rows.Add(newrow)
                            newrow.AcceptChanges()
                            Dim d8 As String = dCurrentDate.ToString("yyyy-MM-dd")
                            Dim sSql As String = String.Format("Insert Into DiaryTable (DiaryItemId, ItemDate, Time, Username, Type, Subject, Text, TaskCompleted) 
                                        Values('{0}','{1}','{2}','{3}',0,'{4}','',False)", newrow(0), d8, iTimes(i), sCurrentDiary, s.Replace("'", "''"))
                            RRdata.DataSave.SQLNonQuery(sSql)
                            Dim x As New DiaryEntry(newrow(0), True)
                            x.ShowDialog()
                            x.Dispose()
                            RRdata.DiaryData.Save()
                        Catch ex As Exception
                            MessageBox.Show("Cannot create new entry")
                        End Try
                        Exit Sub

                    Case 3  'has data end not yet saved
                        Try
                            ' Column 0 of the row is passed as the id, the same column the inserts
                            ' fill as DiaryItemId.
                            Dim X As New DiaryEntry(dvDay(iDVIndex(i)).Item(0), False)
                            X.ShowDialog()
                            X.Dispose()
                        Catch err As Exception
                            MessageBox.Show(err.ToString)
                        End Try
                End Select

        End Select
    End Sub

    ''' <summary>
    ''' Overbook boxes are not in oTB, so the row is found through the OverBooked record whose text
    ''' box is the sender. iDBItem stays 0 if none matches.
    ''' </summary>
    Private Sub OverBookMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Identify the index of the clicked overbook
        Dim iDBItem As Integer
        For Each overbook As Object In alTextBoxes
            If overbook.textbox.equals(sender) Then
                iDBItem = overbook.index
                Exit For
            End If
        Next
        Try
            Dim Click As Integer = e.Clicks
            ' One click shows the row's notes and starts a drag of its DiaryItemId; a double click
            ' opens the row in DiaryEntry. Errors are swallowed.
            Select Case Click
                Case 1
                    If Not AddrDiary Is Nothing Then
                        AddrDiary.SetNotesText(dvDay(iDBItem).Item("Text").ToString)
                    End If
                    sender.DoDragDrop(dvDay(iDBItem).Item("DiaryItemId"), DragDropEffects.Copy)

                Case 2
                    Dim x As New DiaryEntry(dvDay(iDBItem).Item(0), False)
                    x.ShowDialog()
                    x.Dispose()
            End Select
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Drives the typing states. The first key in a selected slot turns it grey and moves it to
    ''' state 2; Enter in state 2 saves a new row, and Enter in state 3 writes the subject to the
    ''' bound row and saves.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown, TextBox3.KeyDown, TextBox4.KeyDown, TextBox5.KeyDown, TextBox6.KeyDown, TextBox7.KeyDown, TextBox8.KeyDown, TextBox9.KeyDown, TextBox10.KeyDown, TextBox11.KeyDown, TextBox12.KeyDown, TextBox13.KeyDown, TextBox14.KeyDown, TextBox15.KeyDown, TextBox16.KeyDown, TextBox17.KeyDown, TextBox18.KeyDown, TextBox19.KeyDown, TextBox20.KeyDown, TextBox21.KeyDown, TextBox22.KeyDown, TextBox23.KeyDown, TextBox24.KeyDown, TextBox25.KeyDown, TextBox26.KeyDown, TextBox27.KeyDown, TextBox1.KeyDown, TextBox28.KeyDown, TextBox29.KeyDown, TextBox30.KeyDown, TextBox31.KeyDown, TextBox32.KeyDown
        Dim index As Integer = WhichSlot(sender)
        Select Case iStatus(index)
            ' The key itself still reaches the box, so its character is typed. An Enter pressed
            ' first only moves the slot to state 2.
            Case 1  ' has focus
                sender.BackColor = Color.Gainsboro
                If Not AddrDiary Is Nothing Then
                    AddrDiary.SetNotesText("")
                End If
                iStatus(index) = 2
            Case 2 'changed the text nothing saved yet
                Try
                    If e.KeyCode = Keys.Enter Then
                        iStatus(index) = 3
                        Dim newrow As DataRow = RRdata.DiaryData.GetNewEntry
                        newrow.Item("ItemDate") = dCurrentDate
                        newrow.Item("Username") = sCurrentDiary
                        newrow.Item("Type") = 0
                        newrow.Item("Time") = iTimes(index)
                        ' Surrounding spaces are trimmed from the subject, both in the row and in
                        ' the Insert.
                        newrow.Item("Subject") = sender.text.trim
                        newrow.Item("TaskCompleted") = False
                        newrow.Item("Text") = ""
                        newrow.EndEdit()
                        RRdata.dsDataSet1.Tables("DiaryTable").Rows.Add(newrow)
                        If Not AddrDiary Is Nothing Then
                            AddrDiary.SetNotesText("")
                        End If
                        newrow.AcceptChanges()


                        Dim d8 As String = dCurrentDate.ToString("yyyy-MM-dd")
                        Dim sSql As String = String.Format("Insert Into DiaryTable (DiaryItemId, ItemDate, Time, Username, Type, Subject, Text, TaskCompleted) 
                                        Values('{0}','{1}','{2}','{3}',0,'{4}','',False)", newrow(0), d8, iTimes(index), sCurrentDiary, sender.text.trim.Replace("'", "''"))
                        RRdata.DataSave.SQLNonQuery(sSql)

                    End If
                Catch err As Exception
                    ' On failure the day is redrawn from dvDay.
                    MessageBox.Show(err.ToString)
                    SetupDay(dCurrentDate)
                    Exit Sub
                End Try

            Case 3  'has data
                If Not e.KeyCode = Keys.Enter Then Exit Select
                Try
                    ' Setting the item changes the row, which raises ListChanged on dvDay while
                    ' the handler is attached and so leads to a redraw.
                    dvDay(iDVIndex(index)).Item("Subject") = sender.text
                    RRdata.DiaryData.Save()
                Catch err As Exception
                    MessageBox.Show(err.ToString)
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Bound slots show the row's Text as a tooltip; other slots show the diary owner's name.
    ''' </summary>
    Private Sub TextBoxes_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.MouseHover, TextBox3.MouseHover, TextBox4.MouseHover, TextBox5.MouseHover, TextBox6.MouseHover, TextBox7.MouseHover, TextBox8.MouseHover, TextBox9.MouseHover, TextBox10.MouseHover, TextBox11.MouseHover, TextBox12.MouseHover, TextBox13.MouseHover, TextBox14.MouseHover, TextBox15.MouseHover, TextBox16.MouseHover, TextBox17.MouseHover, TextBox18.MouseHover, TextBox19.MouseHover, TextBox20.MouseHover, TextBox21.MouseHover, TextBox22.MouseHover, TextBox23.MouseHover, TextBox24.MouseHover, TextBox25.MouseHover, TextBox26.MouseHover, TextBox27.MouseHover, TextBox1.MouseHover, TextBox28.MouseHover, TextBox29.MouseHover, TextBox30.MouseHover, TextBox31.MouseHover, TextBox32.MouseHover
        Try
            Dim index As Integer = WhichSlot(sender)
            If iStatus(index) = 3 Then
                ToolTip1.SetToolTip(sender, dvDay(iDVIndex(index)).Item("Text").ToString)

            Else
                ToolTip1.SetToolTip(sender, "User: " & sCurrentDiary)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The order of assignment fixes each box's time: TextBox2 is 08:00, and TextBox1 sits at index
    ''' 26, which is 21:00. Moving a box here changes the time it writes.
    ''' </summary>
    Private Sub SetupTB()
        oTB(0) = TextBox2
        oTB(1) = TextBox3
        oTB(2) = TextBox4
        oTB(3) = TextBox5
        oTB(4) = TextBox6
        oTB(5) = TextBox7
        oTB(6) = TextBox8
        oTB(7) = TextBox9
        oTB(8) = TextBox10
        oTB(9) = TextBox11
        oTB(10) = TextBox12
        oTB(11) = TextBox13
        oTB(12) = TextBox14
        oTB(13) = TextBox15
        oTB(14) = TextBox16
        oTB(15) = TextBox17
        oTB(16) = TextBox18
        oTB(17) = TextBox19
        oTB(18) = TextBox20
        oTB(19) = TextBox21
        oTB(20) = TextBox22
        oTB(21) = TextBox23
        oTB(22) = TextBox24
        oTB(23) = TextBox25
        oTB(24) = TextBox26
        oTB(25) = TextBox27
        oTB(26) = TextBox1
        oTB(27) = TextBox28
        oTB(28) = TextBox29
        oTB(29) = TextBox30
        oTB(30) = TextBox31
        oTB(31) = TextBox32
    End Sub

    ''' <summary>
    ''' Matches by reference, so only the 32 boxes in oTB are found. Callers use the result to index
    ''' iStatus, iDVIndex and iTimes.
    ''' </summary>
    Private Function WhichSlot(ByVal Sender As Object) As Integer
        'Returns the index of the textbox sent as the parameter.
        ' This is how we identify which textbox is the clicked one.
        Dim i As Integer
        For i = 0 To 32
            If Sender.equals(oTB(i)) Then Return i
        Next
    End Function

#Region "Drag and Drop"

    ''' <summary>
    ''' The dropped text is a DiaryItemId. The drop point arrives in screen coordinates and is
    ''' turned into picture box coordinates, then matched to a row as in PictureBox2_MouseDown.
    ''' </summary>
    Private Sub PictureBox2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PictureBox2.DragDrop
        Dim oData As Object = e.Data.GetData(DataFormats.Text)
        If oData Is Nothing Then Exit Sub
        Dim diaryitemID As String = oData.ToString
        'now diaryitem is the dataset index of the item being dropped.
        'We know the current day and we know its index, but whats the new time?
        Dim p As Point = PictureBox2.PointToClient(New Point(e.X, e.Y))
        Dim i As Integer
        Dim j = p.Y
        For i = 0 To iSlots.Length - 1
            If j < iSlots(i) Then Exit For
        Next
        i = i - 1
        Try
            ' Row 0 ignores the drop. Row 1, the banner band, turns the row into a type 1 event
            ' for the current diary and date and keeps its Time.
            Select Case i
                Case 0
                    Exit Sub
                Case 1
                    'Get the record for this diaryitem
                    Dim p0() As DataRow = RRdata.DiaryData.DiaryTable.Select("DiaryItemId = '" & Replace(diaryitemID, "'", "''") & "'")
                    If p0.Length = 0 Then Exit Sub
                    p0(0).Item("Username") = sCurrentDiary
                    p0(0).Item("ItemDate") = dCurrentDate
                    p0(0).Item("Type") = 1
                    ' EndEdit commits the change, which the views pick up through ListChanged to
                    ' redraw the slots and banner.
                    p0(0).EndEdit()
                    Exit Sub
            End Select 'If 1
        Catch

        End Try
        i = i - 2
        ' Only an empty or selected slot takes the drop; a drop on a typed or bound slot does
        ' nothing.
        Select Case iStatus(i)
            Case 0, 1   ' empty or has focus
                Dim i0() As DataRow = RRdata.DiaryData.DiaryTable.Select("DiaryItemId = '" & Replace(diaryitemID, "'", "''") & "'")
                If i0.Length = 0 Then Exit Sub
                iStatus(i) = 3
                ' The row moves to this slot's time and, if needed, to the current diary and date.
                ' Its Type is left as it was.
                i0(0).Item("Time") = iTimes(i)
                If i0(0).Item("Username") <> sCurrentDiary Then _
                i0(0).Item("Username") = sCurrentDiary
                If i0(0).Item("ItemDate") <> dCurrentDate Then _
                i0(0).Item("ItemDate") = dCurrentDate
                i0(0).EndEdit()
        End Select
    End Sub

    ''' <summary>
    ''' Accepting every effect lets the Copy drags started by the slot handlers drop here.
    ''' </summary>
    Private Sub PictureBox2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PictureBox2.DragEnter
        e.Effect = DragDropEffects.All
    End Sub

#End Region

#Region "EventLabel"

    ' When an event is added the listchanged is raised by the dataset

    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
        ' The menu is rebuilt on every opening: index 0 is Delete Event, index 1 is a separator,
        ' and each later index k is dvEvent row k - 2.
        ContextMenu1.MenuItems.Clear()
        ContextMenu1.MenuItems.Add("Delete Event", AddressOf EventItems)
        ContextMenu1.MenuItems.Add("-")
        For Each dvrEvent As DataRowView In dvEvent
            ContextMenu1.MenuItems.Add(dvrEvent.Item("Subject").ToString, AddressOf EventItems)
        Next
    End Sub

    ''' <summary>
    ''' Delete Event removes the banner event only when one is shown and, for an Admin event, only
    ''' when the settings report an administrator. Any other item opens its event in DiaryEntry;
    ''' menu index 3, for example, opens dvEvent(1).
    ''' </summary>
    Protected Sub EventItems(ByVal sender As Object, ByVal e As System.EventArgs)
        'user has right clicked here
        If sender.index = 0 Then

            If Not iCurrentEventIndex = -1 Then
                If Not (dvEvent(iCurrentEventIndex).Item("Username") = "Admin" And Not DirectCast(RSObjectModel.Application.Settings, Settings).IsAdministrator) Then
                    ' Deleting through the view raises ListChanged on dvEvent, which refreshes the
                    ' banner.
                    dvEvent(iCurrentEventIndex).Delete()
                    lbEvent.Visible = False
                    iCurrentEventIndex = -1
                    Exit Sub
                End If
            End If
            Exit Sub
        Else
            Dim e0 As New DiaryEntry(dvEvent(sender.index - 2)(0), False)
            e0.ShowDialog()
            e0.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Refilters dvEvent for the current date and picks the banner. An Admin event wins at once; an
    ''' event of the current diary is shown but the loop goes on, so a later Admin row replaces it
    ''' and a later own event overwrites it. For rows ordered own, other user, Admin, the banner
    ''' ends on the Admin row with iCurrentEventIndex 2.
    ''' </summary>
    Protected Sub EventListChanged(ByVal sender As System.Object, ByVal args As System.ComponentModel.ListChangedEventArgs)
        ' May use iCurrentEventIndex 
        Dim i, index As Integer
        Dim dvrEvent As DataRowView

        ' Reset notices are skipped; SetupDay's direct call passes ItemChanged.
        If args.ListChangedType = System.ComponentModel.ListChangedType.Reset Then Exit Sub
        index = 0 ' lbEvent index

        lbEvent.Visible = False
        iCurrentEventIndex = -1
        ' The filter matches every user's type 1 rows at any time of this day; whose event it is
        ' gets sorted out in the loop below.
        dvEvent.RowFilter = String.Format("ItemDate >= '{1:yyyy-MM-dd}T00:00:00' AND ItemDate < '{2:yyyy-MM-dd}T00:00:00' AND Type = 1", sCurrentDiary, dCurrentDate, dCurrentDate.AddDays(1))
        ' With no events the banner stays hidden and the index stays -1.
        If dvEvent.Count = 0 Then Exit Sub
        For Each dvrEvent In dvEvent
            ' Rows of other diaries, apart from Admin, are passed over but are still counted in
            ' index.
            Select Case dvrEvent.Item("Username")
                Case "Admin"
                    lbEvent.Visible = True
                    lbEvent.BackColor = SystemColors.InactiveCaption
                    lbEvent.Text = dvrEvent.Item("Subject").ToString
                    iCurrentEventIndex = index  'Should only ever be the first event created 
                    Exit Sub
                Case sCurrentDiary
                    lbEvent.Visible = True
                    lbEvent.BackColor = SystemColors.ControlDark
                    lbEvent.Text = dvrEvent.Item("Subject").ToString
                    iCurrentEventIndex = index  'Should only ever be the first event created 

            End Select
            index += 1
        Next

    End Sub

#End Region

    ''' <summary>
    ''' Cancel is held True while the teardown runs and cleared at the end. Handlers come off first
    ''' so that SaveTheDay's writes do not trigger a redraw; then the form leaves RRdata.alObjects.
    ''' </summary>
    Private Sub DayForm_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        e.Cancel = True
        RemoveHandler dvDay.ListChanged, AddressOf ListChanged
        RemoveHandler dvEvent.ListChanged, AddressOf EventListChanged
        SaveTheDay()
        PictureBox2.Image.Dispose()
        RRdata.alObjects.Remove(Me)
        e.Cancel = False

    End Sub

#Region " Properties "

    ''' <summary>
    ''' Changing the diary does not redraw. Rows written afterwards use the new owner at once, but
    ''' the shown rows change only on the next SetUp or SetupDay.
    ''' </summary>
    Public Property SetDiary() As String
        Get
            Return sCurrentDiary
        End Get
        Set(ByVal Value As String)
            sCurrentDiary = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores the owner whose SetNotesText receives the selected row's notes.
    ''' </summary>
    Public WriteOnly Property SetParent() As Object
        Set(ByVal Value As Object)
            AddrDiary = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Creates an empty row of the given type and time on the current day and diary and inserts it.
    ''' It then opens the row in DiaryEntry as new and redraws the day so the edits show. Any error
    ''' is swallowed.
    ''' </summary>
    Public Sub NewEntry(ByVal sTime As String, ByVal DiaryType As String)
        'Called from the summaryview when the user right clicks on a row of data in the table.
        'The choices are: create an invoice, allocate a candidate, create an email
        'We can create them on this date and we can create a new element and edit it here.
        Try
            Dim newrow As DataRow = RRdata.DiaryData.GetNewEntry
            newrow.Item("ItemDate") = dCurrentDate
            newrow.Item("Username") = sCurrentDiary
            newrow.Item("Type") = DiaryType
            newrow.Item("Time") = sTime
            newrow.Item("TaskCompleted") = False
            newrow.Item("Text") = ""
            newrow.Item("Subject") = ""
            newrow.EndEdit()
            RRdata.dsDataSet1.Tables("DiaryTable").Rows.Add(newrow)
            newrow.AcceptChanges()
            Dim d8 As String = dCurrentDate.ToString("yyyy-MM-dd")
            ' DiaryType goes into the Insert as a quoted string, unlike the fixed 0 used for slot
            ' rows.
            Dim sSql As String = String.Format("Insert Into DiaryTable (DiaryItemId, ItemDate, Time, Username, Type, Subject, Text, TaskCompleted) 
                                        Values('{0}','{1}','{2}','{3}','{4}','','',False)", newrow(0), d8, sTime, sCurrentDiary, DiaryType)
            RRdata.DataSave.SQLNonQuery(sSql)

            Dim x As New DiaryEntry(newrow(0), True)
            x.ShowDialog()
            x.Dispose()
            SetupDay(dCurrentDate)

        Catch
        End Try

    End Sub

    Public Sub SetNotesText(ByVal text As String)
        'do nothing here just required to satisfy the interface
    End Sub

    Public Sub DisplayDay(ByVal dCurrentDate As Date)
        'To satisfy the interface and possibly updating all the view screens
        'after the user has updated an item
    End Sub

    ''' <summary>
    ''' Each typed slot becomes a type 0 row at the slot's time on dCurrentDate, and is marked 3 so
    ''' it is not added twice. Each row's Insert stores it.
    ''' </summary>
    Private Sub MakeRows()
        ' Save any new rows that the user has typed but not yet saved
        Try
            ' DiaryData.Save runs after the loop even when no slot was typed, and exceptions are
            ' swallowed.
            Dim Index As Integer
            For Index = 0 To iStatus.Length - 1
                If iStatus(Index) = 2 Then
                    ' The state changes before the row is built, so a later call does not insert
                    ' the same slot again.
                    iStatus(Index) = 3
                    Dim newrow As DataRow = RRdata.DiaryData.GetNewEntry
                    newrow.Item("ItemDate") = dCurrentDate
                    newrow.Item("Username") = sCurrentDiary
                    newrow.Item("Type") = 0
                    newrow.Item("Time") = iTimes(Index)
                    newrow.Item("Subject") = oTB(Index).text
                    newrow.Item("Text") = ""
                    newrow.Item("TaskCompleted") = False
                    newrow.EndEdit()
                    RRdata.dsDataSet1.Tables("DiaryTable").Rows.Add(newrow)
                    newrow.AcceptChanges()
                    Dim d8 As String = dCurrentDate.ToString("yyyy-MM-dd")
                    Dim sSql As String = String.Format("Insert Into DiaryTable (DiaryItemId, ItemDate, Time, Username, Type, Subject, Text, TaskCompleted) 
                                        Values('{0}','{1}','{2}','{3}',0,'{4}','',False)", newrow(0), d8, iTimes(Index), sCurrentDiary, oTB(Index).text.Replace("'", "''"))
                    RRdata.DataSave.SQLNonQuery(sSql)

                End If
            Next
            RRdata.DiaryData.Save()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Public hook that lets callers store typed slots.
    ''' </summary>
    Public Sub endedit()
        MakeRows()
    End Sub

    ''' <summary>
    ''' Leaving a typed slot stores every typed slot through MakeRows, not only this one. Leaving a
    ''' changed bound slot writes its subject into the dvDay row.
    ''' </summary>
    Private Sub TextBox2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.LostFocus, TextBox3.LostFocus, TextBox4.LostFocus, TextBox5.LostFocus, TextBox6.LostFocus, TextBox7.LostFocus, TextBox8.LostFocus, TextBox9.LostFocus, TextBox10.LostFocus, TextBox11.LostFocus, TextBox12.LostFocus, TextBox13.LostFocus, TextBox14.LostFocus, TextBox15.LostFocus, TextBox16.LostFocus, TextBox17.LostFocus, TextBox18.LostFocus, TextBox19.LostFocus, TextBox20.LostFocus, TextBox21.LostFocus, TextBox22.LostFocus, TextBox23.LostFocus, TextBox24.LostFocus, TextBox25.LostFocus, TextBox26.LostFocus, TextBox27.LostFocus, TextBox1.LostFocus, TextBox28.LostFocus, TextBox29.LostFocus, TextBox30.LostFocus, TextBox31.LostFocus, TextBox32.LostFocus
        Dim i As Integer = WhichSlot(sender)
        Select Case iStatus(i)
            Case 2 ' 'changed the text nothing saved yet
                MakeRows()
            Case 3 ' existing data in Table is saved in dvDay(idvindex(i))("Text")
                If sender.modified Then
                    dvDay(iDVIndex(i)).Item("Subject") = sender.text
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Runs before a day change so that subjects edited in bound slots reach their rows. Only
    ''' controls of exactly type TextBox count, and Modified picks out those the user has edited.
    ''' </summary>
    Private Sub CheckEdits()
        ' update the day's dataview if the user has edited a text box
        Dim iWhich As Integer
        Dim objTB As Control
        Try
            For Each objTB In Me.Controls
                If objTB.GetType Is GetType(TextBox) Then
                    If DirectCast(objTB, TextBox).Modified Then
                        iWhich = WhichSlot(objTB)
                        If iStatus(iWhich) = 3 Then dvDay(iDVIndex(iWhich)).Item("Subject") = objTB.text
                    End If
                End If
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Previous day: edits are written first, then DateChanged carries the date one day earlier.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        CheckEdits()
        RaiseEvent DateChanged(dCurrentDate. _
            Subtract(New TimeSpan(1, 0, 0, 0)))

    End Sub

    ''' <summary>
    ''' Next day: the same as Button1 but one day later.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        CheckEdits()
        RaiseEvent DateChanged(dCurrentDate. _
            Add(New TimeSpan(1, 0, 0, 0)))
    End Sub

    ''' <summary>
    ''' A single-day pick raises DateChanged; a range raises DateSelected with both ends.
    ''' </summary>
    Private Sub MonthCalendar1_DateSelected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateSelected
        If e.Start.Date = e.End.Date Then
            RaiseEvent DateChanged(e.Start.Date)
        Else
            RaiseEvent DateSelected(e.Start, e.End.Date)
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        MonthCalendar1.Visible = True
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        MonthCalendar1.Visible = False
    End Sub

    ''' <summary>
    ''' Moves the calendar up 155 pixels on each click; MenuItem5 returns it to the Y captured at
    ''' load.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        MonthCalendar1.Location = New Point(MonthCalendar1.Location.X, MonthCalendar1.Location.Y - 155)
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        MonthCalendar1.Location = New Point(MonthCalendar1.Location.X, iCalendarY)

    End Sub

End Class
