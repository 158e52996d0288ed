''' <summary>
''' Shows the meetings of the signed-in user, or of a chosen user, in a grid beside a month
''' calendar, and lets them be filtered, opened, deleted and moved to another day by drag and drop.
''' Load hooks the controller's menu events, and OnUserChanged queries meetings from up to 400 days
''' back into meetsTable. Each filter handler then narrows that one table through BindingSource1
''' with a row filter instead of querying again. Grid clicks open the selected row's contact, and a
''' drag from the grid carries the row's DiaryItemId to the calendar, which keeps the meeting's time
''' and changes its day. OnCloseForms disposes the bound data and unhooks every handler that load
''' attached.
''' </summary>
Public Class MeetingsList
    ''' <summary>
    ''' Source of the contact operations and logging used here; set on load and cleared to Nothing
    ''' in OnCloseForms.
    ''' </summary>
    Private Datasource As BusinessComponent
    ''' <summary>
    ''' Stays the same instance for the life of the form once created: later user changes clear it
    ''' and merge new rows in, so the BindingSource and the grid columns stay attached.
    ''' </summary>
    Private meetsTable As DataTable
    ''' <summary>
    ''' Name prefix that both the SQL LIKE and every row filter match against; replaced whenever the
    ''' controller raises MeetingsUser.
    ''' </summary>
    Private currentUser As String = RSObjectModel.Application.LoginName
    Private Controller As SalesController
    ''' <summary>
    ''' Read once on load; MouseDown centres a rectangle of this size on the press point, and a drag
    ''' starts only when the pointer leaves it.
    ''' </summary>
    Private dragsize As Size
    Private DragRectangle As Rectangle
    ''' <summary>
    ''' Grid row under the last mouse press; MouseMove reads the DiaryItemId of that BindingSource
    ''' position when it starts a drag.
    ''' </summary>
    Private rowIndex As Integer
    ''' <summary>
    ''' {0} is the earliest ItemDate as text and {1} is the user name prefix, with quotes doubled by
    ''' callers; % makes it a prefix match, so a user of "jo" also gets rows for "jones". Both
    ''' DiaryTable.Type and Contacts.Type are selected, and SetCols expects the second of them as
    ''' column Type1.
    ''' </summary>
    Private meetingRecords As String = "SELECT Contacts.ContactId, DiaryTable.DiaryItemId, DiaryTable.Type, Contacts.DisplayName, Contacts.Company, " & _
            " Contacts.JobTitle,Contacts.Type, DiaryTable.ItemDate, DiaryTable.Subject, DiaryTable.Text, diaryTable.TaskCompleted, DiaryTable.Username, " & _
            "Contacts.WorkTel, Contacts.MobileTel, Contacts.Email " & _
                                        "FROM  Contacts INNER JOIN " & _
                                        "DiaryTable ON Contacts.ContactId = DiaryTable.ContactId " & _
                                        "WHERE (DiaryTable.Type = 10) AND (DiaryTable.ItemDate >= '{0}') AND (DiaryTable.Username Like '{1}%')"

    Private Sub MeetingsList_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        Me.Controller = CType(RSObjectModel.Application.ActiveDocument.Inspector, CallList).Controller
        dragsize = SystemInformation.DragSize

        ' Sizes the left panel so the right panel is just wider than the calendar; making Panel2
        ' fixed below keeps that width when the form is resized.
        SplitContainer1.SplitterDistance = Me.Width - MonthCalendar1.Width - 7
        TextBox1.Width = MonthCalendar1.Width


        SplitContainer1.FixedPanel = FixedPanel.Panel2
        SplitContainer1.IsSplitterFixed = True

        With DataGridView1
            .DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
            .DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .BorderStyle = BorderStyle.None
            .ReadOnly = True
            .AllowUserToDeleteRows = False
            .AllowUserToAddRows = False
            .AllowDrop = True
            .AutoResizeColumns()
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .MultiSelect = True
            .BackgroundColor = Color.White
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .GridColor = Color.Gainsboro
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DataSource = BindingSource1
        End With
        ' Called before the first query; the delete, drop and double-click handlers look rows up
        ' in RRdata.DiaryData.DiaryTable by DiaryItemId.
        RRdata.DiaryData.UpdateTables(True)
        OnUserChanged(RSObjectModel.Application.LoginName)
        ' Only when the first query returned rows does the view start on this week's meetings;
        ' with an empty table, every filter handler exits at once anyway.
        If meetsTable IsNot Nothing AndAlso meetsTable.Rows.Count > 0 Then
            OnThisWeekClicked()
        End If
        ' The controller events are hooked only after the first load, so none of these handlers
        ' runs before meetsTable exists.
        AddHandler Datasource.OnCloseForms, AddressOf OnCloseForms
        AddHandler Controller.TodayMeetsClicked, AddressOf OnTodayClicked
        AddHandler Controller.ThisWeekMeetsClicked, AddressOf OnThisWeekClicked
        AddHandler Controller.ThirtyDaysMeetsClicked, AddressOf OnThirtyClicked
        AddHandler Controller.PreviousMeetsClicked, AddressOf OnPreviousClicked
        AddHandler Controller.DeleteMeetsClicked, AddressOf OnDeleteClicked
        AddHandler Controller.ListAllMeetsClicked, AddressOf OnListAllClicked
        AddHandler Controller.MeetingsUser, AddressOf OnUserChanged
    End Sub
    Private Sub SetCols()
        ' Hides every column the query returned, then shows only the five listed by name; each
        ' name must match a column of meetsTable or the lookup fails.
        For Each col As DataGridViewColumn In DataGridView1.Columns
            col.Visible = False
        Next
        With DataGridView1
            .Columns("DisplayName").Visible = True
            .Columns("DisplayName").HeaderText = "Name"
            .Columns("Company").Visible = True
            .Columns("Type1").Visible = True
            .Columns("Type1").HeaderText = "Type"
            .Columns("ItemDate").Visible = True
            .Columns("ItemDate").HeaderText = "Date"
            .Columns("ItemDate").DefaultCellStyle.Format = "dd MMM yyyy HH:mm"
            .Columns("JobTitle").Visible = True
        End With
        ' SetCols runs only when meetsTable is first created, but the guard keeps the notes text
        ' box from getting a second binding to the Text column.
        If TextBox1.DataBindings.Count = 0 Then
            TextBox1.DataBindings.Add(New Binding("Text", BindingSource1, "Text"))
        End If
    End Sub

    Private Sub OnUserChanged(ByVal user As String)
        currentUser = user
        Dim date1 As Date = Date.Today.AddDays(-400)
        Dim currentCulture As System.Threading.Thread = System.Threading.Thread.CurrentThread
        ' The en-US culture is set on the current thread while the query string is built, because
        ' ":" in a custom date format is the culture's time separator; the Finally block always
        ' puts back RRdata.currentCulture, even when the query fails.
        currentCulture.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")

        Try
            ' First call: the query result becomes the bound table and its sort and columns are
            ' set up. Later calls clear the rows and merge new ones into the same table, so the
            ' binding, sort and grid columns survive.
            If meetsTable Is Nothing Then
                meetsTable = RRdata.DataServer.SQLQuery(String.Format(meetingRecords, date1.ToString("yyyy-MM-ddT00:00:00"), Replace(currentUser, "'", "''")))
                BindingSource1.DataSource = meetsTable
                ' Opened for writing because the drop, double-click and grid handlers assign
                ' ItemDate and TaskCompleted on rows of this table.
                meetsTable.Columns("ItemDate").ReadOnly = False
                meetsTable.Columns("Text").ReadOnly = False
                meetsTable.Columns("Username").ReadOnly = False
                meetsTable.Columns("TaskCompleted").ReadOnly = False
                BindingSource1.Sort = "ItemDate DESC"
                SetCols()
            Else
                Dim dt As DataTable = RRdata.DataServer.SQLQuery(String.Format(meetingRecords, date1.ToString("yyyy-MM-ddT00:00:00"), Replace(currentUser, "'", "''")))
                ' The filter is dropped before the reload, so after a user change the grid lists
                ' all of the new user's rows until another filter is picked.
                BindingSource1.RemoveFilter()
                meetsTable.Clear()
                BindingSource1.ResetBindings(False)
                BindingSource1.SuspendBinding()
                ' Accepting changes first means the merged rows arrive as Unchanged rather than
                ' Added in meetsTable.
                dt.AcceptChanges()
                meetsTable.Merge(dt)
                dt.Dispose()
                BindingSource1.ResumeBinding()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            currentCulture.CurrentCulture = RRdata.currentCulture
        End Try
    End Sub
    Private Sub OnTodayClicked()
        If meetsTable Is Nothing OrElse meetsTable.Rows.Count = 0 Then Exit Sub
        ' DataView filters use * as the LIKE wildcard where SQL uses %; today's date as yyyy-MM-dd
        ' brackets the day from 00:00:00 to 23:59:59.
        BindingSource1.Filter = String.Format("(ItemDate >= '{0}T00:00:00' AND ItemDate <= '{0}T23:59:59' AND Username like '{1}*')", Date.Today.ToString("yyyy-MM-dd"), Replace(currentUser, "'", "''"))
        RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " Meetings today")
        DataGridView1.Focus()
    End Sub
    Private Sub OnListAllClicked()
        If meetsTable Is Nothing OrElse meetsTable.Rows.Count = 0 Then Exit Sub
        BindingSource1.Filter = String.Format("Username Like '{0}*'", Replace(currentUser, "'", "''"))
        RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " All Meetings")
        DataGridView1.Focus()
    End Sub
    Private Sub OnThisWeekClicked()
        Dim start As Date
        Dim finish As Date
        If meetsTable Is Nothing OrElse meetsTable.Rows.Count = 0 Then Exit Sub
        ' The range runs Monday to Saturday of the current week, except that on Sunday it runs
        ' from today to the next Saturday. On a Wednesday, for example, start is two days back
        ' (Monday) and finish three days ahead (Saturday).
        Select Case Date.Today.DayOfWeek
            Case DayOfWeek.Sunday
                start = Date.Today
                finish = Date.Today.AddDays(6)
            Case DayOfWeek.Monday
                start = Date.Today
                finish = Date.Today.AddDays(5)
            Case DayOfWeek.Tuesday
                start = Date.Today.AddDays(-1)
                finish = Date.Today.AddDays(4)
            Case DayOfWeek.Wednesday
                start = Date.Today.AddDays(-2)
                finish = Date.Today.AddDays(3)
            Case DayOfWeek.Thursday
                start = Date.Today.AddDays(-3)
                finish = Date.Today.AddDays(2)
            Case DayOfWeek.Friday
                start = Date.Today.AddDays(-4)
                finish = Date.Today.AddDays(1)
            Case DayOfWeek.Saturday
                start = Date.Today.AddDays(-5)
                finish = Date.Today
        End Select

        BindingSource1.Filter = String.Format("(ItemDate >= '{0}T00:00:00' AND ItemDate <= '{2}T23:59:59' AND Username like '{1}*')", start.ToString("yyyy-MM-dd"), Replace(currentUser, "'", "''"), finish.ToString("yyyy-MM-dd"))
        RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " Meetings this week")
        DataGridView1.Focus()
    End Sub
    Private Sub OnThirtyClicked()
        If meetsTable Is Nothing OrElse meetsTable.Rows.Count = 0 Then Exit Sub
        ' The range runs from the start of today to 23:59:59 on the day 30 days ahead, so it
        ' covers 31 calendar days.
        Dim finish As Date = Date.Today.Date.AddDays(30)
        BindingSource1.Filter = String.Format("(ItemDate >= '{0}T00:00:00' AND ItemDate <= '{2}T23:59:59' AND Username like '{1}*')", Date.Today.ToString("yyyy-MM-dd"), Replace(currentUser, "'", "''"), finish.ToString("yyyy-MM-dd"))
        RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " Meetings in the next 30 days")
        DataGridView1.Focus()
    End Sub
    Private Sub OnPreviousClicked()
        If meetsTable Is Nothing OrElse meetsTable.Rows.Count = 0 Then Exit Sub
        ' Takes rows dated before the start of today; the table only holds rows from the last 400
        ' days, which is where the status text comes from.
        BindingSource1.Filter = String.Format("(ItemDate <= '{0}T00:00:00' AND Username like '{1}*')", Date.Today.ToString("yyyy-MM-dd"), Replace(currentUser, "'", "''"))
        RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " Meetings in the last 400 days")
        DataGridView1.Focus()
    End Sub
    Private Sub OnDeleteClicked()
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim row As DataGridViewRow
        Dim drow As DataRow
        Dim deletedMeets As New ArrayList
        Dim DiaryItemId As String
        Dim diaryId As String
        Dim index As Integer
        ' Viewing one's own meetings needs no check; for another user's list, the AllowDelete flag
        ' of the signed-in user's record must be set.
        If currentUser <> RSObjectModel.Application.LoginName Then
            If Not CType(RSObjectModel.Application.Factory.GetUserRecord, DataRow)!AllowDelete Then
                MessageBox.Show("You do not have permission to delete meetings")
                Exit Sub
            End If
        End If
        If MessageBox.Show("Are you sure you want to delete the selected Meetings Appointments ?", "Delete Meetings", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
        Try
            ' A grid row's Index is its BindingSource position. Rows are only taken out of the
            ' BindingSource in the second loop, so the selected rows and their indexes stay
            ' unchanged while this loop reads them.
            For Each row In DataGridView1.SelectedRows
                DiaryItemId = BindingSource1.Item(row.Index)("DiaryItemId")
                drow = RRdata.DiaryData.DiaryTable.Rows.Find(DiaryItemId)
                If Not drow Is Nothing Then
                    ' Rows.Remove takes the row out of the table without marking it deleted, so
                    ' the database row is removed only by the SQL statement that follows.
                    RSObjectModel.Application.CustomTables.Tables("DiaryTable").Rows.Remove(drow)
                End If
                RRdata.DataSave.SQLNonQuery(String.Format("Delete From DiaryTable Where DiaryItemId = '{0}'", Replace(DiaryItemId, "'", "''")))
                deletedMeets.Add(DiaryItemId)
            Next
            For Each diaryId In deletedMeets
                ' The position is found again by id before each log entry and removal, because
                ' every RemoveAt shifts the positions of the rows after it.
                index = BindingSource1.Find("DiaryItemId", diaryId)
                Datasource.CreateLog(0, BindingSource1.Item(index)("ContactId").ToString, "Meeting with " & BindingSource1.Item(index)("DisplayName").ToString & " on " & CDate(BindingSource1.Item(index)("ItemDate")).ToString("dd MMM yyyy") & " deleted", "", 5, Date.Now, "")
                BindingSource1.RemoveAt(BindingSource1.Find("DiaryItemId", diaryId))
                BindingSource1.EndEdit()
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub MonthCalendar1_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles MonthCalendar1.DragDrop
        Try
            Dim returnPoint As System.Drawing.Point = New System.Drawing.Point(e.X, e.Y)
            Dim ht As System.Windows.Forms.MonthCalendar.HitTestInfo
            ht = MonthCalendar1.HitTest(MonthCalendar1.PointToClient(returnPoint).X, MonthCalendar1.PointToClient(returnPoint).Y)
            ' DragEventArgs gives screen coordinates, so they are turned into calendar client
            ' coordinates first; drops anywhere but on a day cell are ignored.
            If ht.HitArea = System.Windows.Forms.MonthCalendar.HitArea.Date Then
                If e.Data.GetData(DataFormats.CommaSeparatedValue) Is Nothing Then Exit Sub
                Dim dropParams() As String = e.Data.GetData(DataFormats.CommaSeparatedValue).ToString.Split(","c)
                ' Only data in the "5,DiaryItemId" form built in DataGridView1_MouseMove is
                ' accepted.
                If dropParams(0) <> "5" Then Exit Sub
                Dim DiaryItemId As String = dropParams(1)
                Dim drow As DataRow = RRdata.DiaryData.DiaryTable.Rows.Find(DiaryItemId)
                If Not drow Is Nothing Then
                    ' Keeps the time of day and takes the date from the dropped cell, so a 09:30
                    ' meeting dropped on another day is still at 09:30, and the meeting is marked
                    ' not completed.
                    drow.Item("ItemDate") = ht.Time.Date.Add(CDate(drow.Item("ItemDate")).TimeOfDay)
                    drow.Item("TaskCompleted") = False
                    drow.EndEdit()
                End If
                ' The bound row gets the same change so the grid shows the new date without a
                ' reload.
                Dim index As Integer = BindingSource1.Find("DiaryItemId", DiaryItemId)
                BindingSource1.Item(index).Item("ItemDate") = ht.Time.Date.Add(CDate(BindingSource1.Item(index).Item("ItemDate")).TimeOfDay)
                BindingSource1.Item(index).Item("TaskCompleted") = False
                BindingSource1.EndEdit()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub MonthCalendar1_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles MonthCalendar1.DragEnter
        e.Effect = DragDropEffects.All
    End Sub

    Private Sub DataGridView1_Click(sender As Object, e As System.EventArgs) Handles DataGridView1.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        ' Column 0 of the query is Contacts.ContactId; contacts that FindContact doesn't return
        ' are not opened.
        Dim contactId As String = BindingSource1.Item(DataGridView1.SelectedRows(0).Index)(0)
        If Datasource.FindContact(contactId) Is Nothing Then Exit Sub
        Datasource.GetContactLogs(contactId)
        Datasource.OpenContact(contactId)
        DataGridView1.Focus()
    End Sub

    Private Sub DataGridView1_DoubleClick(sender As Object, e As System.EventArgs) Handles DataGridView1.DoubleClick
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Try
            Dim DiaryItemId As String = BindingSource1.Item(DataGridView1.SelectedRows(0).Index)("DiaryItemId")
            ' If the meeting is not in the local DiaryTable, it is fetched by id and merged in
            ' before the DiaryEntry dialog opens on that id.
            If RRdata.DiaryData.DiaryTable.Rows.Find(DiaryItemId) Is Nothing Then
                Dim dataTable As DataTable = RRdata.DataServer.SelectFromTable("DiaryTable", String.Format("DiaryItemId = '{0}'", Replace(DiaryItemId, "'", "''")))
                dataTable.AcceptChanges()
                RRdata.DiaryData.DiaryTable.Merge(dataTable)
                dataTable.Dispose()
            End If
            Dim diary As New DiaryEntry(DiaryItemId, False)
            diary.ShowDialog()
            ' The dialog's itemDate is copied back however the dialog was closed.
            BindingSource1.Item(DataGridView1.SelectedRows(0).Index).Item("ItemDate") = diary.itemDate
            BindingSource1.EndEdit()
            diary.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' SelectionChanged is handled only while the grid has focus, so selection changes made while
    ''' it is unfocused don't open a contact.
    ''' </summary>
    Private Sub DataGridView1_GotFocus(sender As Object, e As System.EventArgs) Handles DataGridView1.GotFocus
        AddHandler DataGridView1.SelectionChanged, AddressOf DataGridView1_SelectionChanged
    End Sub
    Private Sub DataGridView1_LostFocus(sender As Object, e As System.EventArgs) Handles DataGridView1.LostFocus
        RemoveHandler DataGridView1.SelectionChanged, AddressOf DataGridView1_SelectionChanged
    End Sub
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As System.EventArgs)
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim contactId As String = BindingSource1.Item(DataGridView1.SelectedRows(0).Index)(0)
        If Datasource.FindContact(contactId) Is Nothing Then Exit Sub
        Datasource.GetContactLogs(contactId)
        Datasource.OpenContact(contactId)
        DataGridView1.Focus()
    End Sub
    Private Sub DataGridView1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        If BindingSource1.Count = 0 Then Exit Sub
        With DataGridView1
            Dim hitTestInfo As DataGridView.HitTestInfo = .HitTest(e.X, e.Y)
            rowIndex = hitTestInfo.RowIndex
            ' A press outside any data row empties the rectangle, so MouseMove won't start a drag.
            If rowIndex < 0 Then
                DragRectangle = New Rectangle()
            Else
                ' With a drag size of 4 by 4, a press at (100, 50) gives a rectangle from (98,
                ' 48), so moving to (103, 50) with the button held starts a drag.
                If e.Button = Windows.Forms.MouseButtons.Right = False Then DragRectangle = New Rectangle(New Point(e.X - (dragsize.Width / 2), e.Y - (dragsize.Height / 2)), dragsize)
            End If
        End With
    End Sub

    Private Sub DataGridView1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseMove
        If (e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left Then
            ' The drag starts once the pointer leaves the press rectangle; emptying the rectangle
            ' afterwards gives just one drag per press.
            If Not DragRectangle = Rectangle.Empty And Not DragRectangle.Contains(e.X, e.Y) Then
                Try
                    ' The "5," tag and the DiaryItemId make up the text that
                    ' MonthCalendar1_DragDrop splits on the comma and checks.
                    Dim data As New DataObject(DataFormats.CommaSeparatedValue, "5," & BindingSource1.Item(rowIndex)("DiaryItemId").ToString)

                    DataGridView1.DoDragDrop(data, DragDropEffects.Copy)
                    DragRectangle = Rectangle.Empty
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try

            End If
        End If
    End Sub
    Public Sub OnCloseForms()
        ' The text box binding is cleared before BindingSource1 is disposed, so no binding is left
        ' pointing at a disposed source.
        TextBox1.DataBindings.Clear()
        BindingSource1.Dispose()
        meetsTable.Dispose()
        ' Takes off each handler added in MeetingsList_Load, then drops the references to the
        ' controller and the data object.
        RemoveHandler Datasource.OnCloseForms, AddressOf OnCloseForms
        RemoveHandler Controller.TodayMeetsClicked, AddressOf OnTodayClicked
        RemoveHandler Controller.ThisWeekMeetsClicked, AddressOf OnThisWeekClicked
        RemoveHandler Controller.ThirtyDaysMeetsClicked, AddressOf OnThirtyClicked
        RemoveHandler Controller.PreviousMeetsClicked, AddressOf OnPreviousClicked
        RemoveHandler Controller.DeleteMeetsClicked, AddressOf OnDeleteClicked
        RemoveHandler Controller.ListAllMeetsClicked, AddressOf OnListAllClicked
        RemoveHandler Controller.MeetingsUser, AddressOf OnUserChanged
        RemoveHandler Controller.MeetingsUser, AddressOf OnUserChanged
        Controller = Nothing
        Datasource = Nothing
    End Sub
End Class
