' Lists one user's call-back diary entries, joined to their contacts, in a grid, and lets the user
' reschedule, mark, reorder, delete, print, email or text them. A change can reach up to three
' places: callsTable, which is bound to the grid through BindingSource1; the shared
' RRdata.DiaryData.DiaryTable; and the server's DiaryTable, which is updated with SQL text. Load
' wires the form to a SalesController's events, and most of those events lead to GetCallBackData,
' which turns the controller's period into a date range, queries, rebinds and formats the grid.
' Grid handlers read a grid row as BindingSource1(row.Index), FindCallRecord maps an id back to a
' callsTable position, and OnCloseForms detaches every handler and disposes the bound data.
Imports System.Net.Sockets
Public Class CallBackList
    ''' <summary>
    ''' The dates are whole days. {0} and {1} take yyyy-MM-dd text and become T00:00:00 and
    ''' T23:59:59 literals, {2} takes the escaped user name, and {3} takes the contact descriptor,
    ''' which is written without quotes. Only diary types 3 and 4 come back, oldest first. Both
    ''' tables have a Type column, so Contacts.Type is the one SetCols and OnPrintList read as
    ''' Type1. Contacts.Descriptor is aliased Ident, so DiaryTable.Descriptor keeps its plain name.
    ''' TaskCompleted is the eleventh column, index 10, which GroupCalledRecords reads by position.
    ''' </summary>
    Dim callRecords As String = "SELECT Contacts.ContactId, Contacts.Descriptor As Ident, DiaryTable.DiaryItemId, DiaryTable.Type, Contacts.DisplayName, Contacts.Company, " &
                                "Contacts.Type, DiaryTable.ItemDate, DiaryTable.Subject, DiaryTable.Text, diaryTable.TaskCompleted, " &
                                "DiaryTable.Username, Contacts.WorkTel, Contacts.MobileTel, Contacts.CompanyId, " &
                                "Contacts.Email, Contacts.WebSite, Contacts.JobTitle, Contacts.Sector, DiaryTable.Descriptor, Contacts.Location," &
                                "Contacts.FirstName, Contacts.LastName " &
                                "FROM  Contacts INNER JOIN DiaryTable ON Contacts.ContactId = DiaryTable.ContactId " &
                                "WHERE (DiaryTable.Type = 3 OR DiaryTable.Type = 4) AND (DiaryTable.ItemDate >= '{0}T00:00:00'" &
                                " AND DiaryTable.ItemDate <= '{1}T23:59:59') AND (DiaryTable.Username = '{2}') AND Contacts.Descriptor={3} Order By ItemDate ASC"
    ''' <summary>
    ''' Fetches one entry by DiaryItemId, with no date, user, type or descriptor limit.
    ''' OnShowCallBack merges its result into callsTable, so its column list has to stay the same as
    ''' callRecords, including the duplicate Type column and the Ident alias.
    ''' </summary>
    Dim callBackRecord As String = "SELECT Contacts.ContactId, Contacts.Descriptor As Ident, DiaryTable.DiaryItemId, DiaryTable.Type, Contacts.DisplayName, Contacts.Company, " &
                                "Contacts.Type, DiaryTable.ItemDate, DiaryTable.Subject, DiaryTable.Text, diaryTable.TaskCompleted, " &
                                "DiaryTable.Username, Contacts.WorkTel, Contacts.MobileTel, Contacts.CompanyId, " &
                                "Contacts.Email,  Contacts.WebSite, Contacts.JobTitle, Contacts.Sector, DiaryTable.Descriptor, Contacts.Location, " &
                                "Contacts.FirstName, Contacts.LastName  " &
                                "FROM  Contacts INNER JOIN DiaryTable ON Contacts.ContactId = DiaryTable.ContactId " &
                                "WHERE (DiaryTable.DiaryItemId = '{0}')"
    ''' <summary>
    ''' The document's data object. It is used for contact lookup, opening contacts and their logs,
    ''' creating log entries, and the close notification that runs OnCloseForms.
    ''' </summary>
    Dim Datasource As BusinessComponent
    ''' <summary>
    ''' The table BindingSource1 shows. GetCallBackData replaces it on each query, and
    ''' OnShowCallBack empties and refills the same object. Positions from FindCallRecord index into
    ''' its Rows, not into the grid.
    ''' </summary>
    Dim callsTable As DataTable
    ''' <summary>
    ''' The user whose call backs are listed. It starts as the login name and changes through
    ''' OnUserChanged. OnDeleteClicked asks for delete permission only when it differs from the
    ''' login name.
    ''' </summary>
    Dim currentUser As String
    ''' <summary>
    ''' A filter fragment on the Ident column. It is set together with contactDescriptor by
    ''' OnShowClientCalls and OnShowCandidateCalls, and inserted into the filters built by
    ''' OnMoveCallBacks and ShowCallsByDate.
    ''' </summary>
    Dim contactFilter As String = "Ident = 1"
    ''' <summary>
    ''' Chooses what ShowContactDetails shows: a CV lookup for Candidates, company status otherwise.
    ''' The list query itself takes Controller.Descriptor instead.
    ''' </summary>
    Dim contactDescriptor As Integer = RRModule.Clients
    Dim dragsize As Size
    ''' <summary>
    ''' An empty rectangle means no drag is armed. DataGridView1_MouseDown sets a box of the system
    ''' drag size centred on the press, and MouseMove starts a drag once the pointer leaves it.
    ''' </summary>
    Dim DragRectangle As Rectangle
    ''' <summary>
    ''' The grid row under the last mouse press, which MouseMove reads for the dragged entry.
    ''' ShowCallFormToolStripMenuItem_Click also stores the binding position here. Several methods
    ''' declare a local of the same name, which hides this field.
    ''' </summary>
    Dim rowIndex As Integer
    ''' <summary>
    ''' startDate and endDate hold the range the last query used. GetCallBackData overwrites them
    ''' for every period except 2 and 5, so ranges set by OnThisWeekClicked or OnSelectedDate reach
    ''' the query only under those two periods.
    ''' </summary>
    Dim startDate As Date
    Dim endDate As Date
    Dim Controller As SalesController

    Private Sub CallBackList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        ' CType throws if the active inspector is not a CallBacks, and the form then fails during
        ' load before any handler is wired.
        Controller = CType(RSObjectModel.Application.ActiveDocument.Inspector, CallBacks).Controller
        dragsize = SystemInformation.DragSize
        ' Sizes Panel1 so Panel2 is just wider than the fixed-width calendar, and ends the notes
        ' above the calendar (Mono's anchoring stretched them over it). FixedPanel then keeps
        ' Panel2 at that width on resize.
        SplitContainer1.SplitterDistance = Me.Width - MonthCalendar1.Width - 7
        TextBox1.Width = MonthCalendar1.Width
        TextBox1.Height = MonthCalendar1.Top - TextBox1.Top - 7
        SplitContainer1.FixedPanel = FixedPanel.Panel2
        SplitContainer1.IsSplitterFixed = True

        ' The grid is read-only, so the Called flag changes only through DataGridView1_CellClick.
        ' Every handler that reads SelectedRows relies on full-row selection. AutoResizeColumns
        ' runs before anything is bound, and Fill mode then spreads the columns over the width.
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
        End With
        ' The shared diary tables are updated before any handler looks entries up in
        ' RRdata.DiaryData.DiaryTable. No list query runs during load: the grid stays empty until
        ' something calls GetCallBackData, usually one of the controller events wired below.
        RRdata.DiaryData.UpdateTables(True)
        currentUser = RSObjectModel.Application.LoginName
        ' Each AddHandler here has a matching RemoveHandler in OnCloseForms, listed in a different
        ' order. An event added here must also be removed there, or the controller keeps a
        ' reference to this form and keeps calling it.
        AddHandler Datasource.OnCloseForms, AddressOf OnCloseForms
        AddHandler Controller.TodayClicked, AddressOf OnTodayClicked
        AddHandler Controller.ThisWeekClicked, AddressOf OnThisWeekClicked
        AddHandler Controller.ThirtyDaysClicked, AddressOf OnThirtyClicked
        AddHandler Controller.PreviousClicked, AddressOf OnPreviousClicked
        AddHandler Controller.DeleteClicked, AddressOf OnDeleteClicked
        ' OverdueClicked and PreviousClicked share OnPreviousClicked, which, like most handlers
        ' below, only re-queries with the controller's current period.
        AddHandler Controller.OverdueClicked, AddressOf OnPreviousClicked
        AddHandler Controller.ShowPrev30Days, AddressOf OnPrev30DaysClicked
        AddHandler Controller.ListAllClicked, AddressOf OnListAllClicked
        AddHandler Controller.CallBackUser, AddressOf OnUserChanged
        AddHandler Controller.PrintListing, AddressOf OnPrintList
        AddHandler Controller.ClearCallCompleted, AddressOf OnClearCallCompleted
        AddHandler Controller.SetCallCompleted, AddressOf OnSetCallCompleted
        AddHandler Controller.SelectAll, AddressOf OnSelectAll
        AddHandler Controller.ShowCallBack, AddressOf OnShowCallBack
        AddHandler Controller.ShowCandidateCalls, AddressOf OnShowCandidateCalls
        AddHandler Controller.ShowClientCalls, AddressOf OnShowClientCalls
        AddHandler Controller.HistoryChanged, AddressOf OnHistoryChanged
        ' MoveToToday is handled by OnMoveCallBacks, which reuses the Move Selected To Today menu
        ' handler.
        AddHandler Controller.MoveToToday, AddressOf OnMoveCallBacks
        AddHandler Controller.MoveToTop, AddressOf OnMoveToTop
        AddHandler Controller.MoveToBottom, AddressOf OnMoveToBottom
        AddHandler Controller.SelectedDate, AddressOf OnSelectedDate
    End Sub
    ''' <summary>
    ''' After confirmation, moves every call back dated before today for currentUser and the current
    ''' contact kind. Button2 (No) is the default, so pressing Enter on the prompt cancels.
    ''' </summary>
    Private Sub OnMoveCallBacks()
        If MessageBox.Show("This will move all previous Call Backs to today - Do you want to do this ?",
                           "Move Call Backs",
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Warning,
                           MessageBoxDefaultButton.Button2) = DialogResult.No Then
            Exit Sub
        End If
        Try
            ' The current filter is saved and a temporary one applied so that SelectAll reaches
            ' only the rows to move, because the menu handler works on DataGridView1.SelectedRows.
            ' Single quotes in the user name are doubled, so a name containing it's becomes it''s
            ' inside the literal.
            Dim tmpFilter = BindingSource1.Filter
            BindingSource1.Filter = String.Format("(ItemDate < '{0}T00:00:00' AND Username = '{1}' AND {2})",
                                                  Date.Today.ToString("yyyy-MM-dd"),
                                                  SqlEscape(currentUser),
                                                  contactFilter)
            DataGridView1.SelectAll()
            ' e is passed as Nothing, and the menu handler never reads its arguments.
            MoveSelectedToTodayToolStripMenuItem_Click(Me, Nothing)
            ' Restoring the filter brings back the earlier view, where the moved rows now carry
            ' today's date.
            BindingSource1.Filter = tmpFilter
            DataGridView1.ClearSelection()
            RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " Call Backs")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The query runs before contactDescriptor and contactFilter change, and it takes its contact
    ''' kind from Controller.Descriptor. These two fields therefore affect only later filters and
    ''' ShowContactDetails.
    ''' </summary>
    Private Sub OnShowCandidateCalls()
        GetCallBackData(currentUser)
        contactDescriptor = RRModule.Candidates
        contactFilter = "Ident = 2"
    End Sub

    Private Sub OnShowClientCalls()
        GetCallBackData(currentUser)
        contactDescriptor = RRModule.Clients
        contactFilter = "Ident = 1"
    End Sub
    ''' <summary>
    ''' Controller.History, the number of days to look back, feeds startingDate in GetCallBackData.
    ''' </summary>
    Private Sub OnHistoryChanged()
        GetCallBackData(currentUser)
    End Sub
    ''' <summary>
    ''' After this, deleting requires permission whenever the chosen user differs from the login
    ''' name.
    ''' </summary>
    Private Sub OnUserChanged(ByVal user As String)

        currentUser = user
        GetCallBackData(user)
    End Sub
    ''' <summary>
    ''' The central refresh. It turns Controller.Period and History into startDate and endDate, runs
    ''' callRecords for currentUser, and replaces callsTable. It then rebinds and formats the grid,
    ''' applies either the period 6 view or the plain view, and shows the row count on the status
    ''' bar.
    ''' </summary>
    Private Sub GetCallBackData(ByVal user As String)

        currentUser = user
        ' Today minus Controller.History days; with History 14 this is midnight two weeks back.
        Dim startingDate As Date = Date.Today.Subtract(New TimeSpan(Controller.History, 0, 0, 0))
        ' The SQL date text is built while the thread culture is en-US; the Finally block below
        ' restores RRdata.currentCulture.
        Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        ' Worked ranges with History 7: periods 0 and 6 run from seven days back to yesterday.
        ' Period 1 is today only, 3 is today through 30 days ahead, 4 is seven days back through
        ' 1000 days ahead, and 7 is thirty days back through today.
        Select Case Controller.Period
            Case 0
                startDate = startingDate
                endDate = Date.Today.AddDays(-1)
            Case 1
                startDate = Date.Today
                endDate = Date.Today
            Case 3
                startDate = Date.Today
                endDate = Date.Today.AddDays(30)
            Case 4
                startDate = startingDate
                endDate = Date.Today.AddDays(1000)
            Case 6
                startDate = startingDate
                endDate = Date.Today.AddDays(-1)
            Case 7
                startDate = Date.Today.AddDays(-30)
                endDate = Date.Today
            ' Periods 2 and 5 leave startDate and endDate as they were, so a range set by
            ' OnThisWeekClicked or OnSelectedDate is used. Until something sets them, both fields
            ' hold Date's default value.
            Case 2, 5
            ' Any other period shows a message and returns without querying, so the previous list
            ' stays on screen.
            Case Else
                MessageBox.Show("Error in call back periods selection")
                Exit Sub
        End Select
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The previous table is emptied, so the list lets go of its current row, and disposed
            ' before the new one is bound in its place.
            If callsTable IsNot Nothing Then
                callsTable.Clear()
                callsTable.Dispose()
            End If
            ' The contact kind here comes from Controller.Descriptor; the query does not read
            ' contactDescriptor.
            callsTable = RRdata.DataServer.SQLQuery(String.Format(callRecords,
                                                                 startDate.ToString("yyyy-MM-dd"),
                                                                 endDate.ToString("yyyy-MM-dd"),
                                                                 SqlEscape(currentUser),
                                                                 Controller.Descriptor.ToString))
            BindingSource1.DataSource = callsTable
            ' Bound after its data (Mono builds no columns for a source that had none when bound).
            ' Handlers read a row as BindingSource1(row.Index). That only holds while the grid
            ' shows the binding source's rows one to one and in the same order, so any sorting
            ' must go through BindingSource1.
            DataGridView1.DataSource = BindingSource1
            ' These four columns are unlocked because handlers in this class write dates, notes,
            ' users and Called flags back into callsTable. Writing to a read-only DataColumn
            ' throws.
            callsTable.Columns("ItemDate").ReadOnly = False
            callsTable.Columns("Text").ReadOnly = False
            callsTable.Columns("Username").ReadOnly = False
            callsTable.Columns("TaskCompleted").ReadOnly = False
            ' SetCols refers to grid columns by the query's column names, so it must run after
            ' DataGridView1 has generated them from the bound table.
            SetCols()
            ' Period 6 shows only rows not yet called, earliest first. Other periods clear any
            ' leftover sort and filter, including the one-entry filter from OnShowCallBack.
            If Controller.Period = 6 Then
                BindingSource1.Filter = "TaskCompleted = false"
                BindingSource1.Sort = "ItemDate ASC"
                DataGridView1.Refresh()
            Else
                BindingSource1.RemoveSort()
                BindingSource1.RemoveFilter()
                GroupCalledRecords()
            End If
            ' The count is taken from the filtered view, not the whole table.
            RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " Call Backs")
        Catch ex As Exception
            MessageBox.Show("Error reading call backs " & ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
            Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
        End Try
    End Sub
    ''' <summary>
    ''' Returns the value's text with each single quote doubled, for use inside a quoted SQL or
    ''' filter literal. Nothing becomes an empty string; for example, it's becomes it''s.
    ''' </summary>
    Private Function SqlEscape(ByVal value As Object) As String
        If value Is Nothing Then Return ""
        Return value.ToString.Replace("'", "''")
    End Function
    ''' <summary>
    ''' SelectionChanged is detached during the loop so that selecting rows one by one does not call
    ''' ShowContactDetails for each. Removing before adding keeps at most one subscription. This is
    ''' the only place the handler is attached, so selection changes show contact details only after
    ''' the first call here.
    ''' </summary>
    Private Sub GroupCalledRecords()
        RemoveHandler DataGridView1.SelectionChanged, AddressOf DataGridView1_SelectionChanged
        Dim row As DataGridViewRow
        DataGridView1.ClearSelection()
        For Each row In DataGridView1.Rows
            ' Column index 10 is TaskCompleted in the callRecords order. A null flag is skipped
            ' before the comparison with True.
            If Not row.Cells(10).Value Is DBNull.Value Then
                If row.Cells(10).Value = True Then
                    row.Selected = True
                End If
            End If
        Next
        ' The selection is cleared again after the loop, leaving no row selected.
        DataGridView1.ClearSelection()
        AddHandler DataGridView1.SelectionChanged, AddressOf DataGridView1_SelectionChanged
    End Sub
    ''' <summary>
    ''' The single-day range survives into the query only when Controller.Period is 2 or 5.
    ''' </summary>
    Private Sub OnSelectedDate(day As Date)
        startDate = day
        endDate = day
        GetCallBackData(currentUser)
    End Sub
    ''' <summary>
    ''' Ids are collected before anything moves, because removing and inserting callsTable rows
    ''' changes which grid row has which index. Each entry is copied into a new row, the old row is
    ''' removed, and the copy is inserted at position 0. The last one handled therefore ends up
    ''' first: moving A and then B gives B, A, then the rest.
    ''' </summary>
    Private Sub OnMoveToTop()
        Dim moveList As List(Of String)
        Dim row As DataGridViewRow
        Dim id As String
        Dim rowselect() As DataRow
        Dim newRow As DataRow
        Dim column As DataColumn

        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        moveList = New List(Of String)
        For Each row In DataGridView1.SelectedRows
            moveList.Add(BindingSource1(row.Index).Item("DiaryItemId").ToString)
        Next

        ' With no sort, the view follows callsTable's row order, which is what makes InsertAt
        ' visible in the grid.
        BindingSource1.RemoveSort()
        DataGridView1.Refresh()

        ' The copies enter the table as new rows in the Added state, not in the originals' state.
        For Each id In moveList
            rowselect = callsTable.Select(String.Format("DiaryItemId = '{0}'", id))
            If rowselect.Length > 0 Then
                newRow = callsTable.NewRow
                For Each column In callsTable.Columns
                    newRow(column) = rowselect(0).Item(column)
                Next
                callsTable.Rows.Remove(rowselect(0))
                callsTable.Rows.InsertAt(newRow, 0)
            End If
        Next
        DataGridView1.Refresh()
    End Sub
    ''' <summary>
    ''' Works like OnMoveToTop, but the copies are appended with Rows.Add, so the entries keep the
    ''' order they were handled in, after all other rows.
    ''' </summary>
    Private Sub OnMoveToBottom()
        Dim moveList As List(Of String)
        Dim row As DataGridViewRow
        Dim id As String
        Dim rowselect() As DataRow
        Dim newRow As DataRow
        Dim column As DataColumn
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        moveList = New List(Of String)
        For Each row In DataGridView1.SelectedRows
            moveList.Add(BindingSource1(row.Index).Item("DiaryItemId").ToString)
        Next

        BindingSource1.RemoveSort()
        DataGridView1.Refresh()

        For Each id In moveList
            rowselect = callsTable.Select(String.Format("DiaryItemId = '{0}'", id))
            If rowselect.Length > 0 Then
                newRow = callsTable.NewRow
                For Each column In callsTable.Columns
                    newRow(column) = rowselect(0).Item(column)
                Next
                callsTable.Rows.Remove(rowselect(0))
                callsTable.Rows.Add(newRow)
            End If
        Next
        DataGridView1.Refresh()
    End Sub
    ''' <summary>
    ''' Shows one entry by id. callsTable keeps its columns and binding but loses its rows, receives
    ''' the single fetched row through Merge, and the view is then filtered to that id. callsTable
    ''' must already exist from an earlier GetCallBackData.
    ''' </summary>
    Private Sub OnShowCallBack(ByVal Id As String)

        Dim recordSet As DataTable
        If callsTable IsNot Nothing Then
            callsTable.Clear()
        End If
        recordSet = RRdata.DataServer.SQLQuery(String.Format(callBackRecord, SqlEscape(Id)))
        ' Accepting first makes the merged row Unchanged rather than Added, since Merge keeps the
        ' row state it receives.
        recordSet.AcceptChanges()
        callsTable.Merge(recordSet)
        recordSet.Dispose()
        ' ResetBindings tells the grid that the list content changed. The filter is then cleared
        ' so that Find searches every row.
        BindingSource1.ResetBindings(False)
        BindingSource1.RemoveFilter()

        ' If the id was not returned, the table stays empty after the Clear above, nothing is
        ' filtered, and the status shows 0.
        If BindingSource1.Find("DiaryItemId", Id) >= 0 Then
            BindingSource1.Filter = String.Format("DiaryItemId = '{0}'", Id)
            ' DataGridView1_Click opens the contact only if a row is selected.
            DataGridView1_Click(Me, Nothing)
        End If
        RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " Call Backs")
    End Sub
    Private Sub OnSelectAll()
        DataGridView1.SelectAll()
    End Sub
    ''' <summary>
    ''' Sets Called to False in callsTable through the binding source and in the shared DiaryTable
    ''' row found by DiaryItemId, then commits the binding edit. Rows.Find looks up by the shared
    ''' table's primary key.
    ''' </summary>
    Private Sub OnClearCallCompleted()
        Dim row As DataGridViewRow
        Dim rowData As DataRow
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        For Each row In DataGridView1.SelectedRows
            BindingSource1(row.Index).Item("TaskCompleted") = False
            rowData = RRdata.DiaryData.DiaryTable.Rows.Find(BindingSource1(row.Index).Item("DiaryItemId"))
            rowData.Item("TaskCompleted") = False
            rowData.EndEdit()

        Next
        BindingSource1.EndEdit()
        DataGridView1.Refresh()
    End Sub

    ''' <summary>
    ''' Marks each selected entry as called in three places: callsTable through BindingSource1, the
    ''' shared DiaryTable row (whose change is accepted at once), and the server's DiaryTable, where
    ''' 'True' is written as text.
    ''' </summary>
    Private Sub OnSetCallCompleted()
        Dim row As DataGridViewRow
        Dim rowData As DataRow
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        For Each row In DataGridView1.SelectedRows
            BindingSource1(row.Index).Item("TaskCompleted") = True
            rowData = RRdata.DiaryData.DiaryTable.Rows.Find(BindingSource1(row.Index).Item("DiaryItemId"))
            rowData.Item("TaskCompleted") = True
            rowData.EndEdit()
            rowData.AcceptChanges()
            RRdata.DataSave.SQLNonQuery(String.Format("Update DiaryTable Set TaskCompleted = 'True' Where DiaryItemId = '{0}'",
                                            SqlEscape(BindingSource1(row.Index).Item("DiaryItemId").ToString)))
        Next
        BindingSource1.EndEdit()
        DataGridView1.Refresh()
        ' GroupCalledRecords runs after the updates and leaves the grid with no selection.
        GroupCalledRecords()
    End Sub
    ''' <summary>
    ''' Teardown when the document's data object closes its forms. Pending edits are ended first,
    ''' while BindingSource1 still exists. Every controller and grid handler is detached before
    ''' Datasource and Controller are cleared, since RemoveHandler needs those objects. TextBox1
    ''' loses its binding before BindingSource1 is disposed, and errors are shown rather than
    ''' rethrown.
    ''' </summary>
    Private Sub OnCloseForms()

        Try
            Me.BindingSource1.EndEdit()
            RemoveHandler Controller.SelectedDate, AddressOf OnSelectedDate
            RemoveHandler Datasource.OnCloseForms, AddressOf OnCloseForms
            RemoveHandler Controller.TodayClicked, AddressOf OnTodayClicked
            RemoveHandler Controller.ThisWeekClicked, AddressOf OnThisWeekClicked
            RemoveHandler Controller.ThirtyDaysClicked, AddressOf OnThirtyClicked
            RemoveHandler Controller.PreviousClicked, AddressOf OnPreviousClicked
            RemoveHandler Controller.DeleteClicked, AddressOf OnDeleteClicked
            RemoveHandler Controller.OverdueClicked, AddressOf OnPreviousClicked
            RemoveHandler Controller.ShowPrev30Days, AddressOf OnPrev30DaysClicked
            RemoveHandler Controller.ListAllClicked, AddressOf OnListAllClicked
            RemoveHandler Controller.CallBackUser, AddressOf OnUserChanged
            RemoveHandler Controller.PrintListing, AddressOf OnPrintList
            RemoveHandler Controller.ClearCallCompleted, AddressOf OnClearCallCompleted
            RemoveHandler Controller.SetCallCompleted, AddressOf OnSetCallCompleted
            RemoveHandler Controller.SelectAll, AddressOf OnSelectAll
            RemoveHandler Controller.ShowCallBack, AddressOf OnShowCallBack
            RemoveHandler Controller.ShowCandidateCalls, AddressOf OnShowCandidateCalls
            RemoveHandler Controller.ShowClientCalls, AddressOf OnShowClientCalls
            RemoveHandler Controller.HistoryChanged, AddressOf OnHistoryChanged
            RemoveHandler Controller.MoveToToday, AddressOf OnMoveCallBacks
            RemoveHandler Controller.MoveToTop, AddressOf OnMoveToTop
            RemoveHandler Controller.MoveToBottom, AddressOf OnMoveToBottom
            RemoveHandler DataGridView1.SelectionChanged, AddressOf DataGridView1_SelectionChanged
            Datasource = Nothing
            Controller = Nothing
            TextBox1.DataBindings.Clear()
            BindingSource1.Dispose()
            If callsTable IsNot Nothing Then
                callsTable.Dispose()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' These handlers all re-query. The range they get depends on Controller.Period and History at
    ''' the moment of the call, not on which button raised the event.
    ''' </summary>
    Private Sub OnTodayClicked()
        GetCallBackData(currentUser)
    End Sub
    Private Sub OnListAllClicked()
        GetCallBackData(currentUser)
    End Sub
    ''' <summary>
    ''' Sets a Monday-to-Saturday range for the current week, or Sunday to Saturday when today is
    ''' Sunday. On a Wednesday, for example, it runs from two days back to three days ahead. The
    ''' range reaches the query only when Controller.Period is 2 or 5.
    ''' </summary>
    Private Sub OnThisWeekClicked()

        Select Case Date.Today.DayOfWeek()
            Case DayOfWeek.Sunday
                startDate = Date.Today
                endDate = Date.Today.AddDays(6)
            Case DayOfWeek.Monday
                startDate = Date.Today
                endDate = Date.Today.AddDays(5)
            Case DayOfWeek.Tuesday
                startDate = Date.Today.AddDays(-1)
                endDate = Date.Today.AddDays(4)
            Case DayOfWeek.Wednesday
                startDate = Date.Today.AddDays(-2)
                endDate = Date.Today.AddDays(3)
            Case DayOfWeek.Thursday
                startDate = Date.Today.AddDays(-3)
                endDate = Date.Today.AddDays(2)
            Case DayOfWeek.Friday
                startDate = Date.Today.AddDays(-4)
                endDate = Date.Today.AddDays(1)
            Case DayOfWeek.Saturday
                startDate = Date.Today.AddDays(-5)
                endDate = Date.Today
        End Select
        GetCallBackData(currentUser)
    End Sub
    Private Sub OnThirtyClicked()
        GetCallBackData(currentUser)
    End Sub
    Private Sub OnPrev30DaysClicked()
        GetCallBackData(currentUser)
    End Sub
    Private Sub OnPreviousClicked()
        GetCallBackData(currentUser)
    End Sub
    ''' <summary>
    ''' Reuses the click handler, which does nothing unless a row is selected.
    ''' </summary>
    Private Sub ShowCurrentContact()
        If BindingSource1.Count > 0 Then
            DataGridView1_Click(Me, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected entries after confirmation. Listing another user's call backs requires
    ''' AllowDelete on the login's user record. Server deletes run first for every selected row,
    ''' while grid indexes still match the rows; local rows change only in the second loop.
    ''' </summary>
    Private Sub OnDeleteClicked()
        Dim row As DataGridViewRow
        Dim callid As String
        Dim diaryRow As DataRow
        Dim delItems As ArrayList
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        If Not currentUser = RSObjectModel.Application.LoginName Then
            If Not CType(RSObjectModel.Application.Factory, Factory).GetUserRecord.Item("AllowDelete") Then
                MessageBox.Show("You cannot delete the selected Call Backs")
                Exit Sub
            End If
        End If
        If MessageBox.Show("Are you sure you want to delete the selected Call Backs ?",
            "Delete Call Backs",
            MessageBoxButtons.YesNo,
            MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
        delItems = New ArrayList
        Try
            For Each row In DataGridView1.SelectedRows
                ' callid is read through BindingSource1(row.Index), which matches the grid while
                ' the view is unchanged. No local row is touched in this loop.
                callid = BindingSource1(row.Index).Item("DiaryItemId")
                RRdata.DataSave.SQLNonQuery(String.Format("Delete From DiaryTable Where DiaryItemId = '{0}'", SqlEscape(callid)))
                delItems.Add(callid)
            Next
            For Each callid In delItems
                Dim callrow As DataRow
                ' Delete only marks the callsTable row as Deleted, so the row keeps its position.
                ' FindCallRecord skips Deleted rows but still counts them, so later ids get
                ' correct positions. AcceptChanges after the loop then removes the marked rows.
                Dim index As Integer = FindCallRecord(callid)
                callrow = callsTable.Rows(index)
                If Not callrow Is Nothing Then
                    callrow.Delete()
                End If
                BindingSource1.EndEdit()
                ' The shared DiaryTable row is removed outright, leaving no Deleted row behind
                ' there.
                diaryRow = RRdata.DiaryData.DiaryTable.Rows.Find(callid)
                If Not diaryRow Is Nothing Then
                    RRdata.DiaryData.DiaryTable.Rows.Remove(diaryRow)
                End If
            Next
            callsTable.AcceptChanges()
            ' Shows the contact for whichever row is selected after the deletions.
            ShowCurrentContact()
            RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " Call Backs")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Keeps the notes box as wide as the calendar.
    ''' </summary>
    Private Sub CallBackList_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        TextBox1.Width = MonthCalendar1.Width
    End Sub
    ''' <summary>
    ''' Toggles the Called flag when a cell in the column headed Called is clicked. The header text
    ''' set in SetCols is what identifies that column, so renaming the header there disables this.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        Try
            If e.RowIndex < 0 Or e.ColumnIndex < 0 Then Exit Sub
            ' Nothing is done if the shared diary table has no TaskCompleted column.
            If Not RRdata.DiaryData.DiaryTable.Columns.Contains("TaskCompleted") Then Exit Sub
            If DataGridView1.Columns(e.ColumnIndex).HeaderText = "Called" Then
                ' Under period 6's uncalled-only filter the change drops a called row from the view,
                ' so e.RowIndex then points at another row; the clicked row is kept for what follows.
                Dim callRow As DataRowView = CType(BindingSource1(e.RowIndex), DataRowView)
                ' A null flag in the bound row is set to False rather than toggled.
                If BindingSource1(e.RowIndex).Item("TaskCompleted") Is DBNull.Value Then
                    BindingSource1(e.RowIndex).Item("TaskCompleted") = (False)
                Else
                    BindingSource1(e.RowIndex).Item("TaskCompleted") = (Not BindingSource1(e.RowIndex).Item("TaskCompleted"))
                End If
                BindingSource1.EndEdit()

                Dim Record As DataRow
                Record = RRdata.DiaryData.DiaryTable.Rows.Find(callRow.Item("DiaryItemId"))
                If Not Record Is Nothing Then
                    If Record("TaskCompleted") Is DBNull.Value Then
                        Record.Item("TaskCompleted") = False
                    End If
                    Record.Item("TaskCompleted") = Not Record.Item("TaskCompleted")
                    Record.EndEdit()
                    Record.AcceptChanges()
                End If
                ' The server gets the flag now held in the clicked row, formatted by String.Format
                ' as True or False, giving for example Set TaskCompleted = 'True'.
                RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Update DiaryTable Set TaskCompleted = '{0}' Where DiaryItemId = '{1}'",
                                          CBool(callRow.Item("TaskCompleted")),
                                          SqlEscape(callRow.Item("DiaryItemId"))))
                GroupCalledRecords()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the full contact form for the first selected row. Under RRdata.PersonalViewsOnly, only
    ''' contacts whose Username equals the login name are opened.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Dim selectedIndex As Integer
        selectedIndex = -1
        Dim newRecord As DataRow
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        selectedIndex = DataGridView1.SelectedRows.Item(0).Index
        newRecord = Datasource.FindContact(CStr(BindingSource1(selectedIndex).Item("ContactId").ToString))
        If newRecord Is Nothing Then Exit Sub
        If (RRdata.PersonalViewsOnly And Not Equals(newRecord("Username"), RSObjectModel.Application.LoginName)) Then Exit Sub
        RRdata.DisplayForms.ShowForm(GetType(Contact2), CStr(newRecord("DisplayName")), newRecord.Item(0), newRecord.Item(1))
    End Sub
    ''' <summary>
    ''' Draws a red 10 by 10 dot, 20 pixels in from the row's left edge and 4 pixels down, on rows
    ''' whose diary Type is 4; the contact's type is the Type1 column. Any exception while reading
    ''' or drawing is ignored.
    ''' </summary>
    Private Sub DataGridView1_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint
        Try
            If BindingSource1(e.RowIndex).Item("Type") = 4 Then
                ' paint a red circle:
                Dim myBrush As New SolidBrush(Color.Red)
                e.Graphics.FillEllipse(myBrush, e.RowBounds.Location.X + 20, e.RowBounds.Y + 4, 10, 10)
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Hides every generated column, then shows, renames and orders a fixed set. A name missing
    ''' from the query makes Columns(name) return Nothing and the line throw, so the names here must
    ''' match callRecords.
    ''' </summary>
    Private Sub SetCols()
        'change column headers visibility and order
        Dim counter As Integer

        Dim column As DataGridViewColumn
        For Each column In DataGridView1.Columns
            column.Visible = False
        Next
        With DataGridView1
            .Columns("DisplayName").Visible = True
            .Columns("DisplayName").HeaderText = "Name"
            .Columns("Company").Visible = True
            .Columns("JobTitle").Visible = True
            .Columns("Sector").Visible = True
            .Columns("Type1").Visible = True
            .Columns("Type1").HeaderText = "Contact Type"

            .Columns("ItemDate").Visible = True
            .Columns("ItemDate").HeaderText = "Date"

            .Columns("TaskCompleted").Visible = True
            .Columns("TaskCompleted").HeaderText = "Called"

            .Columns("Ident").Visible = False
            .Columns("ItemDate").DefaultCellStyle.Format = "dd MMM yyyy HH:mm"
            .Columns("Location").Visible = True
            .Columns("MobileTel").Visible = True
            .Columns("FirstName").Visible = False
            .Columns("LastName").Visible = False
        End With

        ' ItemDate is positioned twice, and the second assignment, after Ident, is the one that
        ' holds. Among visible columns, Date therefore comes after Called and before Location and
        ' MobileTel.
        counter = 0
        DataGridView1.Columns("DisplayName").DisplayIndex = counter
        counter += 1
        DataGridView1.Columns("Company").DisplayIndex = counter
        counter += 1
        DataGridView1.Columns("JobTitle").DisplayIndex = counter
        counter += 1
        DataGridView1.Columns("Sector").DisplayIndex = counter
        counter += 1
        DataGridView1.Columns("Type1").DisplayIndex = counter
        counter += 1
        DataGridView1.Columns("ItemDate").DisplayIndex = counter
        counter += 1
        DataGridView1.Columns("TaskCompleted").DisplayIndex = counter
        counter += 1
        DataGridView1.Columns("Ident").DisplayIndex = counter
        counter += 1
        DataGridView1.Columns("ItemDate").DisplayIndex = counter
        counter += 1
        DataGridView1.Columns("Location").DisplayIndex = counter
        counter += 1
        DataGridView1.Columns("MobileTel").DisplayIndex = counter
        ' Descriptor is shown as Call Type only when the shared diary table has a Descriptor
        ' column, although the query always selects it.
        If RRdata.DiaryData.DiaryTable.Columns.Contains("Descriptor") Then
            DataGridView1.Columns("Descriptor").Visible = True
            DataGridView1.Columns("Descriptor").HeaderText = "Call Type"
        End If
        ' The notes box is bound once, to BindingSource1's Text column, and follows the current
        ' row. GetCallBackData swaps the source's data but keeps BindingSource1 itself, so this
        ' binding survives each query.
        If TextBox1.DataBindings.Count = 0 Then TextBox1.DataBindings.Add(New Binding("Text", BindingSource1, "Text"))
        ' Mono's grid fills its width again only on a layout, not when columns are hidden.
        DataGridView1.PerformLayout()
    End Sub


    ''' <summary>
    ''' Moves every selected entry to the clicked day, keeping each one's time of day: an entry at
    ''' 14:30 becomes 14:30 on the picked day. In the shared row, Called and the reminder are also
    ''' cleared. The server gets the new date and a null Reminder, and the list is then re-queried.
    ''' </summary>
    Private Sub MonthCalendar1_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateSelected
        Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        Try
            ' Exit Sub inside Try still runs Finally, so the culture is restored on these early
            ' exits.
            If DataGridView1.SelectedRows.Count <= 0 Then Exit Sub
            If MessageBox.Show("Do you want to set the Call Back date in selected Call Backs to " & MonthCalendar1.SelectionStart.ToString("dd MMM yyyy") & "?",
                               "Change Date",
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question,
                               MessageBoxDefaultButton.Button2) = DialogResult.No Then
                Exit Sub
            End If
            Dim itemId As ArrayList
            itemId = New ArrayList
            ' Ids are collected before any row changes, so later edits cannot shift which grid row
            ' is read.
            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                itemId.Add(BindingSource1(row.Index).Item("DiaryItemId"))
            Next
            For Each Id As String In itemId
                Dim rowData As DataRow
                Dim rowIndex As Integer
                rowData = RRdata.DiaryData.DiaryTable.Rows.Find(Id)
                If Not rowData Is Nothing Then
                    Dim oldDiaryDate As Date = CDate(rowData("ItemDate"))
                    rowData("ItemDate") = e.Start.Date.AddHours(CDate(rowData("ItemDate")).Hour).AddMinutes(CDate(rowData("ItemDate")).Minute)
                    rowData("TaskCompleted") = False
                    rowData("Reminder") = DBNull.Value
                    rowData.EndEdit()
                    rowData.AcceptChanges()
                End If
                rowIndex = FindCallRecord(Id)
                Dim oldCallDate As Date = CDate(callsTable.Rows(rowIndex)("ItemDate"))
                callsTable.Rows(rowIndex)("ItemDate") = e.Start.Date.AddHours(oldCallDate.Hour).AddMinutes(oldCallDate.Minute)
                ' The date is written as yyyy-MM-ddTHH:mm:00, so seconds are always sent as zero.
                RRdata.DataSave.SQLNonQuery(String.Format("Update DiaryTable Set ItemDate = '{0}' Where DiaryItemId = '{1}'", CDate(callsTable.Rows(rowIndex)("ItemDate")).ToString("yyyy-MM-ddTHH:mm:00"), SqlEscape(Id)))
                RRdata.DataSave.SQLNonQuery(String.Format("Update DiaryTable Set Reminder = Null Where DiaryItemId='{0}'", SqlEscape(Id)))
            Next
            BindingSource1.EndEdit()
            DataGridView1.Refresh()
            ShowCurrentContact()
            ' Re-querying rebuilds the list for the current period, so moved entries may leave the
            ' view.
            GetCallBackData(currentUser)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
        End Try
    End Sub


    ''' <summary>
    ''' Filters the loaded rows to one day for currentUser and the current contact kind, and shows
    ''' the selected row's contact if the view is not empty. It then clears the controller's call
    ''' back selections. Nothing happens when callsTable has no rows.
    ''' </summary>
    Private Sub ShowCallsByDate(ByVal callDate As Date)
        If callsTable.Rows.Count = 0 Then
            Exit Sub
        End If
        BindingSource1.Filter = String.Format("(ItemDate >= '{0}T00:00:00' AND ItemDate <= '{0}T23:59:59' AND Username = '{1}' AND {2})",
                                               callDate.Date.ToString("yyyy-MM-dd"),
                                               SqlEscape(currentUser),
                                               contactFilter)
        ShowCurrentContact()
        Controller.ClearCallBackSelections()
        RSObjectModel.Application.ShowStatus(Me, callDate.ToString("dd MMM yyyy") & " selected")
        DataGridView1.Focus()
    End Sub

    ''' <summary>
    ''' Handles drops on the calendar. The drop point arrives in screen coordinates and is converted
    ''' to the calendar's client coordinates for HitTest; only drops on a day cell count. The
    ''' dragged text is comma-separated, and its first field selects the action.
    ''' </summary>
    Private Sub MonthCalendar1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MonthCalendar1.DragDrop
        Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        Try
            Dim Point As Point
            Point = New Point(e.X, e.Y)
            Dim HTI As MonthCalendar.HitTestInfo
            HTI = MonthCalendar1.HitTest(MonthCalendar1.PointToClient(Point).X, MonthCalendar1.PointToClient(Point).Y)
            If HTI.HitArea = MonthCalendar.HitArea.Date Then
                Dim dragdata As String()
                dragdata = (CStr(e.Data.GetData(DataFormats.CommaSeparatedValue))).Split(",")
                Select Case dragdata(0)
                    ' Kind 0 carries a contact id and a name. The new entry goes into the
                    ' DiaryTable of the application's custom tables at 10:00 on the dropped day,
                    ' with Type and Icon set to 3, not called, and its text taken from an input
                    ' box; a cancelled input box leaves the text empty.
                    Case "0" ' new call back from drags
                        Dim newcallback As DataRow
                        Dim messagetext As String
                        newcallback = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("DiaryTable").NewRow
                        newcallback(0) = RSObjectModel.Application.Factory.GetStringKey
                        newcallback("ItemDate") = HTI.Time.AddHours(10)
                        newcallback("RegDate") = Date.Now
                        newcallback("Username") = currentUser
                        newcallback("ContactId") = dragdata(1)
                        newcallback("Type") = 3
                        newcallback("Icon") = 3
                        newcallback("Time") = "10:00"
                        newcallback("Subject") = dragdata(2) & " Call Back on "
                        messagetext = InputBox("Please enter text for the Call Back", "New Call Back")
                        newcallback("Text") = messagetext
                        newcallback("TaskCompleted") = False
                        newcallback.EndEdit()
                        CType(RSObjectModel.Application.CustomTables, DataSet).Tables("DiaryTable").Rows.Add(newcallback)
                        ' After the row is added, the shared diary tables are updated and the list
                        ' is re-queried so the new entry can appear.
                        RRdata.DiaryData.UpdateTables(True)
                        GetCallBackData(currentUser)
                    ' Kind 5 carries a DiaryItemId, as DataGridView1_MouseMove builds it. The
                    ' entry moves to the dropped day at its old time of day, with Called cleared
                    ' in both tables and the reminder cleared in the shared row and on the server.
                    Case "5" ' changing date of existing call back
                        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
                        Dim callDiary As DataRow
                        Dim Id As String = dragdata(1)
                        callDiary = RRdata.DiaryData.DiaryTable.Rows.Find(Id)
                        If Not callDiary Is Nothing Then
                            Dim oldDiaryDate As Date = CDate(callDiary("ItemDate"))
                            callDiary("ItemDate") = HTI.Time.AddHours(CDate(callDiary("ItemDate")).Hour).AddMinutes(CDate(callDiary("ItemDate")).Minute)
                            callDiary("TaskCompleted") = False
                            callDiary("Reminder") = DBNull.Value
                            callDiary.EndEdit()
                            callDiary.AcceptChanges()
                        End If
                        Dim rowIndex As Integer = FindCallRecord(Id)
                        ' Exit Sub inside Try still runs Finally, so the cursor and culture are
                        ' restored.
                        If rowIndex = -1 Then Exit Sub
                        callsTable.Rows(rowIndex)("TaskCompleted") = False
                        Dim oldCallDate As Date = CDate(callsTable.Rows(rowIndex)("ItemDate"))
                        callsTable.Rows(rowIndex)("ItemDate") = HTI.Time.AddHours(oldCallDate.Hour).AddMinutes(oldCallDate.Minute)
                        Cursor.Current = Cursors.WaitCursor
                        RRdata.DataSave.SQLNonQuery(String.Format("Update DiaryTable Set ItemDate = '{0}' Where DiaryItemId = '{1}'", CDate(callsTable.Rows(rowIndex)("ItemDate")).ToString("yyyy-MM-ddTHH:mm:00"), SqlEscape(Id)))
                        RRdata.DataSave.SQLNonQuery(String.Format("Update DiaryTable Set Reminder = Null Where DiaryItemId='{0}'", SqlEscape(Id)))
                        BindingSource1.EndEdit()
                        GetCallBackData(currentUser)
                    Case Else
                End Select
                ' This runs for every kind dropped on a day cell, including kinds other than 0 and
                ' 5.
                ShowCurrentContact()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
            Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
        End Try
    End Sub


    ''' <summary>
    ''' Any data is accepted while hovering; the checks happen in DragDrop.
    ''' </summary>
    Private Sub MonthCalendar1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MonthCalendar1.DragEnter
        e.Effect = DragDropEffects.All
    End Sub

    ''' <summary>
    ''' Both this click handler and the selection handler show the first selected row's contact and
    ''' keep focus on the grid.
    ''' </summary>
    Private Sub DataGridView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        ShowContactDetails()
        DataGridView1.Focus()
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        ShowContactDetails()
        DataGridView1.Focus()
    End Sub

    ''' <summary>
    ''' Shows the first selected row's contact through Datasource: its logs are loaded, the contact
    ''' is opened, and the CV panel is cleared. For Candidates, the first Attachments row with
    ''' AttachmentType 4 for that contact gives a path to ShowCV; otherwise the company's status
    ''' goes to the status bar. Nothing happens if the contact cannot be found.
    ''' </summary>
    Private Sub ShowContactDetails()
        Dim contactId As String
        contactId = BindingSource1(DataGridView1.SelectedRows.Item(0).Index).Item("ContactId").ToString
        If Datasource.FindContact(contactId) Is Nothing Then Exit Sub
        Try
            Cursor.Current = Cursors.WaitCursor
            Datasource.GetContactLogs(contactId)
            Datasource.OpenContact(contactId)
            Controller.ClearCVPanel("")
            If contactDescriptor = RRModule.Candidates Then
                Dim CVPath As String
                Dim recordset As DataTable
                recordset = RRdata.DataServer.SelectFromTable("Attachments", String.Format("(Id = '{0}') AND (AttachmentType=4)", SqlEscape(contactId)))
                If recordset.Rows.Count > 0 Then
                    CVPath = recordset.Rows(0).Item("Ref").ToString
                    Controller.ShowCV(CVPath)
                Else
                    Controller.ClearCVPanel("CV file not found")
                End If
                recordset.Dispose()
            Else
                Dim companyId As String
                companyId = BindingSource1(DataGridView1.SelectedRows.Item(0).Index).Item("CompanyId").ToString
                ' A contact without a company blanks the status bar, and a failed status lookup
                ' reports the company as not found instead of raising.
                If String.IsNullOrEmpty(companyId) Then
                    RSObjectModel.Application.ShowStatus(Me, "")
                Else
                    Dim st As String
                    Try
                        st = RRdata.DataServer.GetItem("Companies", companyId, "CompanyStatus")
                        RSObjectModel.Application.ShowStatus(Me, BindingSource1(DataGridView1.SelectedRows.Item(0).Index).Item("Company").ToString & " Status is " & st.ToString)
                    Catch ex As Exception
                        RSObjectModel.Application.ShowStatus(Me, "Company not found")
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Enter opens the selected row's contact. SuppressKeyPress stops the grid from also handling
    ''' the key, which would otherwise move to the next row. Errors are ignored.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            If e.KeyCode = Keys.Enter Then
                Dim contactId As String = BindingSource1(DataGridView1.SelectedRows.Item(0).Index).Item("ContactId").ToString
                ' Exit Try leaves only this block, and nothing follows it in the method.
                If Datasource.FindContact(contactId) Is Nothing Then Exit Try
                Datasource.GetContactLogs(contactId)
                Datasource.OpenContact(contactId)
                DataGridView1.Focus()
                e.SuppressKeyPress = True
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Records the pressed row and arms a drag box around the press. A press outside any row
    ''' disarms it, and a right press does not arm it, so using the context menu does not begin a
    ''' drag.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        If BindingSource1.Count = 0 Then Exit Sub
        Dim hti As DataGridView.HitTestInfo
        hti = DataGridView1.HitTest(e.X, e.Y)
        rowIndex = hti.RowIndex
        If rowIndex < 0 Then
            DragRectangle = New Rectangle
            Exit Sub
        End If
        If e.Button <> MouseButtons.Right Then
            ' Width / 2 is floating-point division, and the result is converted back to Integer
            ' when the Point is built. A 4 by 4 drag size gives a box starting 2 pixels left of
            ' and above the press.
            DragRectangle = New Rectangle(New Point(e.X - dragsize.Width / 2, e.Y - dragsize.Height / 2), dragsize)
        End If
    End Sub


    ''' <summary>
    ''' While the left button is held and the pointer is outside the box, starts a drag carrying
    ''' "5,&lt;DiaryItemId&gt;" as comma-separated text, which kind 5 in MonthCalendar1_DragDrop
    ''' reads. DoDragDrop returns only when the drag ends, and the box is then cleared so one press
    ''' starts at most one drag.
    ''' </summary>
    Private Sub DataGridView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseMove
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            If Not DragRectangle = New Rectangle And Not DragRectangle.Contains(e.X, e.Y) Then
                Try
                    Dim data As New DataObject(DataFormats.CommaSeparatedValue, "5," & BindingSource1(rowIndex).Item("DiaryItemId").ToString)
                    DataGridView1.DoDragDrop(data, DragDropEffects.Copy)
                    DragRectangle = New Rectangle
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Prints the current BindingSource1 view, with its filter and sort, as a landscape report in a
    ''' maximised preview dialog. Nothing is printed for an empty view. Field names given to the
    ''' columns, such as Type1 and TaskCompleted, must match the query's column names.
    ''' </summary>
    Private Sub OnPrintList()
        If BindingSource1.Count = 0 Then Exit Sub

        Dim report As vbReport.ReportDocument
        Dim listLimit As Integer
        report = New vbReport.ReportDocument
        With report
            .DefaultPageSettings.Landscape = True
            .SubTitleRight = ""
            .FooterLeft = "Produced by " & RRdata.sLogInName & "   " & Date.Today.ToString("dd MMM yyyy")
            .Font = New Font("Ariel", 10)
            .SubTitleLeft = ""
            .AutoDiscover = False
            .DataSource = BindingSource1
            listLimit = 7

            Dim pieces As Integer = 800 / listLimit
            report.Title = "Call Backs"

            With report
                .Columns.Add("Name", "DisplayName", 0)
                .Columns.Add("Company", 150)
                .Columns.Add("Type", "Type1", 300)
                .Columns.Add("Date", "ItemDate", 400)
                .Columns.Add("WorkTel", 475)
                .Columns.Add("MobileTel", 600)
                .Columns.Add("Called", "TaskCompleted", 700)
                .Columns.Add("Email", 760)
            End With

            Dim p As New PrintPreviewDialog
            p.Document = report
            p.WindowState = FormWindowState.Maximized
            p.ShowDialog()
            p.Dispose()
            report.Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Replaces the grid's default error dialog with a status-bar message.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        RSObjectModel.Application.ShowStatus(Me, "Error in data display")
    End Sub

    ''' <summary>
    ''' Opens the contact form for BindingSource1.Current, with the same PersonalViewsOnly rule as
    ''' the double-click.
    ''' </summary>
    Private Sub ShowFormToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowFormToolStripMenuItem.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim newRecord As DataRow
        newRecord = Datasource.FindContact(CStr(BindingSource1.Current.Item("ContactId").ToString))
        If newRecord Is Nothing Then Exit Sub
        If (RRdata.PersonalViewsOnly And Not Equals(newRecord("Username"), RSObjectModel.Application.LoginName)) Then Exit Sub
        RRdata.DisplayForms.ShowForm(GetType(Contact2), CStr(newRecord("DisplayName")), newRecord.Item(0), newRecord.Item(1))
    End Sub

    ''' <summary>
    ''' Opens the company form. Under PersonalViewsOnly, the company's Owner must equal the login
    ''' name. Any exception, including a failed lookup, shows "Company not found".
    ''' </summary>
    Private Sub ShowCompanyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowCompanyToolStripMenuItem.Click
        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            If String.IsNullOrEmpty(BindingSource1(DataGridView1.SelectedRows.Item(0).Index).Item("CompanyId").ToString) Then Exit Sub
            If RRdata.PersonalViewsOnly AndAlso Not Equals(RRdata.DataServer.GetItem("Companies", BindingSource1.Current.Item("CompanyId").ToString, "Owner"), RSObjectModel.Application.LoginName) Then Exit Sub
            RRdata.DisplayForms.ShowForm(GetType(Company2), BindingSource1.Current.Item("Company").ToString, BindingSource1.Current.Item("CompanyId").ToString)
        Catch
            MessageBox.Show("Company not found")
        End Try
    End Sub


    ''' <summary>
    ''' Moves each selected entry to the next weekday at 10:00, logs the move on its contact, and
    ''' writes the new date and a null reminder to the server. Worked case: for a Friday entry, one
    ''' day on is Saturday, so three days are added and it lands on Monday; a Saturday entry also
    ''' lands on Monday, two days on.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim itemList As List(Of String)
        Try
            itemList = New List(Of String)
            Cursor.Current = Cursors.WaitCursor
            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                itemList.Add(CStr(BindingSource1(row.Index).Item("DiaryItemId")))
            Next
            If itemList.Count = 0 Then Exit Sub

            Dim newDate As Date
            newDate = Date.Today.AddHours(10)
            For Each Id As String In itemList
                Dim callDiary As DataRow
                Dim existingDate As Date
                Dim rownumber As Integer
                callDiary = RRdata.DiaryData.DiaryTable.Rows.Find(Id)
                If Not callDiary Is Nothing Then
                    existingDate = callDiary("ItemDate")
                    newDate = existingDate.AddDays(1)
                    Dim dow As DayOfWeek = newDate.DayOfWeek
                    Select Case dow
                        Case DayOfWeek.Sunday
                            newDate = existingDate.AddDays(2)
                        Case DayOfWeek.Saturday
                            newDate = existingDate.AddDays(3)
                    End Select
                    ' Only the date part of newDate is kept; the entry's old time of day is
                    ' replaced by 10:00.
                    callDiary("ItemDate") = newDate.Date.AddHours(10)
                    callDiary("Reminder") = DBNull.Value
                    callDiary.EndEdit()
                    callDiary.AcceptChanges()
                    rownumber = FindCallRecord(Id)
                    callsTable.Rows(rownumber)("ItemDate") = newDate.Date
                    Dim oldguid As String
                    oldguid = callDiary("ContactId").ToString
                    ' The log text reads the new date back from the shared row after it has been
                    ' set.
                    Datasource.CreateLog(0, oldguid, "Call Back moved from " & existingDate.ToString("dd MMM yyyy") & " to " & CDate(callDiary("ItemDate")).ToString("dd MMM yyyy"), "", 1, DateTime.Now, "")
                    RRdata.DataSave.SQLNonQuery(String.Format("Update DiaryTable Set ItemDate = '{0}' Where DiaryItemId = '{1}'", newDate.ToString("yyyy-MM-ddT10:00:00"), SqlEscape(callsTable.Rows(rownumber)("DiaryItemId"))))
                    RRdata.DataSave.SQLNonQuery(String.Format("Update DiaryTable Set Reminder = Null Where DiaryItemId='{0}'", SqlEscape(callsTable.Rows(rownumber)("DiaryItemId").ToString)))
                End If
                callsTable.Rows(rownumber)("ItemDate") = newDate.Date
            Next
            BindingSource1.EndEdit()
            RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " Call Backs")
            DataGridView1.Refresh()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
            Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
        End Try
    End Sub

    ''' <summary>
    ''' Linear search that returns the position in callsTable.Rows, not the grid or binding index,
    ''' and returns -1 when the id is absent. Surrounding spaces are ignored on both sides. Rows
    ''' deleted but not yet accepted are counted but not read.
    ''' </summary>
    Private Function FindCallRecord(ByVal Id As String) As Integer
        Dim rowIndex As Integer = 0
        For Each Row As DataRow In callsTable.Rows
            If Row.RowState <> DataRowState.Deleted AndAlso String.Equals(Row("DiaryItemId").ToString.Trim, Id.Trim) Then
                Return rowIndex
            End If
            rowIndex += 1
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Moves each selected entry to today. The shared row and the server get today at 10:00 with
    ''' the reminder cleared, and each move is logged on its contact unless Settings.IsEnergize is
    ''' true. OnMoveCallBacks also calls this after selecting the rows to move.
    ''' </summary>
    Private Sub MoveSelectedToTodayToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MoveSelectedToTodayToolStripMenuItem.Click
        ' In custom formats such as yyyy-MM-ddTHH:mm, ':' is the culture's time separator. The
        ' thread culture is therefore switched to en-US while SQL text is built, and restored in
        ' Finally.
        Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim itemList As List(Of String)
        Try
            itemList = New List(Of String)
            Cursor.Current = Cursors.WaitCursor
            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                itemList.Add(CStr(BindingSource1(row.Index).Item("DiaryItemId")))
            Next
            If itemList.Count = 0 Then Exit Sub

            For Each Id As String In itemList
                Dim callDiary As DataRow
                Dim existingDate As Date
                Dim rownumber As Integer
                callDiary = RRdata.DiaryData.DiaryTable.Rows.Find(Id)
                If Not callDiary Is Nothing Then
                    existingDate = callDiary("ItemDate")
                    callDiary("ItemDate") = Date.Today.AddHours(10)
                    callDiary("Reminder") = DBNull.Value
                    callDiary.EndEdit()
                    callDiary.AcceptChanges()
                End If
                rownumber = FindCallRecord(Id)
                callsTable.Rows(rownumber)("ItemDate") = Date.Today.Date    'this may not trigger the sort order which will happen when the selection changes
                If Not CType(RSObjectModel.Application.Settings, Settings).IsEnergize Then
                    Dim oldguid As String
                    oldguid = callsTable.Rows(rownumber)("ContactId").ToString
                    Datasource.CreateLog(0, oldguid, "Call Back moved from " & existingDate.ToString("dd MMM yyyy") & " to today", "", 1, DateTime.Now, "")
                End If
                ' The format string puts a literal T10:00:00 after today's date, so the server
                ' time is always 10:00.
                RRdata.DataSave.SQLNonQuery(String.Format("Update DiaryTable Set ItemDate = '{0}' Where DiaryItemId = '{1}'", Date.Today.Date.ToString("yyyy-MM-ddT10:00:00"), SqlEscape(callsTable.Rows(rownumber)("DiaryItemId").ToString)))
                RRdata.DataSave.SQLNonQuery(String.Format("Update DiaryTable Set Reminder = Null Where DiaryItemId='{0}'", SqlEscape(callsTable.Rows(rownumber)("DiaryItemId").ToString)))
            Next

            BindingSource1.EndEdit()
            RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " Call Backs")
            DataGridView1.Refresh()
            ' The shared diary tables are updated once, after all the moves.
            RRdata.DiaryData.UpdateTables(True)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
            Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
        End Try
    End Sub

    ''' <summary>
    ''' Opens the row's web site in the Browser dialog; an empty WebSite does nothing.
    ''' </summary>
    Private Sub ShowURLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowURLToolStripMenuItem.Click
        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            Dim rowIndex As Integer = DataGridView1.SelectedRows.Item(0).Index
            If Not BindingSource1(rowIndex).Item("WebSite").ToString = "" Then
                Dim browser As New Browser
                browser.Page(CStr(BindingSource1(rowIndex).Item("WebSite").ToString))
                browser.ShowDialog()
                browser.Dispose()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the selected row's company status in a message box. A missing company id, an empty
    ''' status and a failed lookup each give their own message; the inner Try turns lookup errors
    ''' into "Company not found".
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            Dim companyid = CStr(BindingSource1(DataGridView1.SelectedRows.Item(0).Index).Item("CompanyId").ToString)
            If String.IsNullOrEmpty(companyid) Then
                MessageBox.Show("Company status not available")
                Exit Sub
            End If
            Try
                Dim status As String = CStr(RRdata.DataServer.GetItem("Companies", companyid, "CompanyStatus").ToString)
                If String.IsNullOrEmpty(status) Then
                    MessageBox.Show("Company status not set")
                    Exit Sub
                End If
                MessageBox.Show("Status of " & BindingSource1(DataGridView1.SelectedRows.Item(0).Index).Item("Company").ToString & " is " & status)

            Catch ex As Exception
                MessageBox.Show("Company not found")
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' AcceptChanges marks RRdata.dtDeskTop's rows as unchanged in memory; no database statement is
    ''' issued here.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        RRdata.dtDeskTop.AcceptChanges()
    End Sub


    ''' <summary>
    ''' Starts a mail shot to the selected contacts. Non-administrators are limited when the user
    ''' table has an AllowBulkEmail column: without the flag the limit is EmailBasicLimit, with it
    ''' BulkEmailLimit. For example, with limits of 10 and 500, selecting 20 rows is refused without
    ''' the flag and allowed with it.
    ''' </summary>
    Public Sub EmailSelected()
        Dim NoOfAddressees As Integer
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim NewEmailer As Emailer2
        Dim emailRecord As DataRow
        Try
            NoOfAddressees = DataGridView1.SelectedRows.Count
            If Not CType(RSObjectModel.Application.Settings, Settings).IsAdministrator() Then
                If RRdata.dtUsers.Columns.Contains("AllowBulkEmail") Then
                    emailRecord = RRdata.dtUsers.Rows.Find(RRdata.userId)
                    ' A null flag is stored as False in the user row, so the checks below compare
                    ' a Boolean.
                    If emailRecord.IsNull("AllowBulkEmail") Then
                        emailRecord("AllowBulkEmail") = False
                        emailRecord.EndEdit()
                    End If
                    If NoOfAddressees > CType(RSObjectModel.Application.Settings, Settings).EmailBasicLimit And Not emailRecord("AllowBulkEmail") Then
                        MessageBox.Show("You do not have permission to send more than " & CType(RSObjectModel.Application.Settings, Settings).EmailBasicLimit.ToString & " emails at once - refer to Admin", "E-Mail Contacts")
                        Exit Sub
                    End If
                    If NoOfAddressees > CType(RSObjectModel.Application.Settings, Settings).BulkEmailLimit And RRdata.dtUsers.Rows.Find(RRdata.userId)("AllowBulkEmail") Then
                        MessageBox.Show("You do not have permission to send more than " & CType(RSObjectModel.Application.Settings, Settings).BulkEmailLimit.ToString & " emails at once - refer to Admin")
                        Exit Sub
                    End If
                End If
            End If
            NewEmailer = CType(RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer"), Emailer2)     'MUST be loaded before sending messages

            NewEmailer.CreateCallBacks = False
            NewEmailer.IsMailShot = True
            NewEmailer.SearchMailObj = Nothing

            Cursor.Current = Cursors.WaitCursor
            ' A row is skipped when its Email is blank or starts with ? or !. When
            ' EmailOwnContactsOnly applies to a non-manager, a row is also skipped if its Username
            ' differs from the login name, ignoring case. That Username is the call back's owner
            ' from DiaryTable, not a contact field.
            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                If Not BindingSource1(row.Index).Item("Email").ToString.Trim = "" Then
                    If Not (BindingSource1(row.Index).Item("Email").ToString.StartsWith("?") Or BindingSource1(row.Index).Item("Email").ToString.StartsWith("!")) Then
                        If Not (CType(RSObjectModel.Application.Settings, Settings).EmailOwnContactsOnly And Not CType(RSObjectModel.Application.Settings, Settings).IsManager()) OrElse BindingSource1(row.Index).Item("Username").ToString.ToLower = RSObjectModel.Application.LoginName.ToLower Then
                            NewEmailer.Recipient(CStr(BindingSource1(row.Index).Item("ContactId").ToString))
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Collects usable mobile numbers from the selected rows and asks for confirmation above 50
    ''' texts. It passes the list to QuickText for the message, then logs the message on each
    ''' contact and sets the contact's LastUpdate on the server. A SocketException is shown as the
    ''' no-data-service message.
    ''' </summary>
    Public Sub TextSelected()
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim mobileNumbers As ArrayList = New ArrayList
        Dim mCount As Integer = 0
        Dim messageList As Text.StringBuilder
        messageList = New Text.StringBuilder
        Try
            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                If Not String.IsNullOrEmpty(BindingSource1(row.Index).Item("MobileTel").ToString.Trim) Then
                    ' MobileTelConditioning returns Nothing for numbers that cannot be used, and
                    ' those rows are skipped entirely.
                    Dim numberPrep As String = MobileTelConditioning(BindingSource1(row.Index).Item("MobileTel").ToString.Trim)
                    If Not numberPrep Is Nothing Then
                        ' Each entry is the number, followed by |DisplayName|FirstName when
                        ' RRdata.SMS is set, then a comma. Two rows give, for example,
                        ' 447123456789|Name|First,447987654321|Name|First, before trimming.
                        ' Apostrophes in the display name become underscores.
                        messageList.Append(numberPrep)
                        If Not RRdata.SMS Is Nothing Then
                            messageList.Append("|" & BindingSource1(row.Index).Item("DisplayName").ToString.Replace("'", "_"))
                            messageList.Append("|" & BindingSource1(row.Index).Item("FirstName").ToString)
                        End If
                        messageList.Append(",")
                        ' Item(0) is ContactId, the first column of callRecords; these ids drive
                        ' the log entries later.
                        mobileNumbers.Add(BindingSource1(row.Index).Item(0))
                        mCount += 1
                    End If
                End If
            Next
            If mCount = 0 Then Exit Sub
            ' At least one entry was appended, so the last character is always the trailing comma
            ' removed here.
            messageList.Length = messageList.Length - 1
            If mCount > 50 Then
                If MessageBox.Show("There are " & mCount.ToString & " texts to be sent - Continue ?",
                                   "SMS Text Service",
                                   MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
            End If

            Dim quickTextForm As QuickText
            Dim messageText As String
            quickTextForm = New QuickText(messageList.ToString)
            If quickTextForm.ShowDialog = DialogResult.Cancel Then
                quickTextForm.Dispose()
                Exit Sub
            End If
            messageText = quickTextForm.GetText
            quickTextForm.Dispose()

            If mobileNumbers.Count = 0 Then Exit Sub
            For Each id As String In mobileNumbers
                Datasource.CreateLog(0, id, "Text Message Sent: " & messageText, messageText, 4, DateTime.Now, "")
                ' LastUpdate is formatted with the invariant culture, so it does not depend on the
                ' thread culture.
                RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Update Contacts Set LastUpdate = '{0}' Where ContactId ='{1}'", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss", System.Globalization.CultureInfo.InvariantCulture), SqlEscape(id)))
            Next
        Catch ex As SocketException
            MessageBox.Show(My.Resources.NoDataService)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Non-digits are stripped first, e.g. "07123 456789" becomes "07123456789" and then
    ''' "447123456789". A leading 7 also gets "44" prepended, a leading "00" is dropped, and other
    ''' prefixes are passed on unchanged.
    ''' </summary>
    Private Function MobileTelConditioning(ByVal rawNumber As String) As String
        ' remove any white space or non digits characters
        Dim mobileTest As String
        mobileTest = rawNumber.Trim
        rawNumber = New String(mobileTest.Where(Function(c) Char.IsDigit(c)).ToArray)
        ' A number with no digits gives Nothing, so TextSelected skips the row.
        If String.IsNullOrEmpty(rawNumber) Then Return Nothing
        If Not IsNumeric(rawNumber) Then Return Nothing
        If rawNumber.StartsWith("00") Then
            Return MobileTelCheck(rawNumber.Substring(2))
        ElseIf rawNumber.StartsWith("0") Then
            Return MobileTelCheck("44" & rawNumber.Substring(1))
        ElseIf rawNumber.StartsWith("+") Then
            Return MobileTelCheck(rawNumber.Substring(1))
        ElseIf rawNumber.StartsWith("7") Then
            Return MobileTelCheck("44" & rawNumber)
        ElseIf rawNumber.StartsWith("44") Then
            Return MobileTelCheck(rawNumber)
        Else
            Return MobileTelCheck(rawNumber)
        End If
    End Function

    ''' <summary>
    ''' The length rule applies only when RRdata.dtServices has at least one row with ServiceType
    ''' 23; otherwise every number is returned as given. Under the rule, 447123456789 (12 digits)
    ''' passes and 44712345 gives Nothing.
    ''' </summary>
    Private Function MobileTelCheck(ByVal number As String) As String
        Dim services As DataRow()
        services = RRdata.dtServices.Select()
        If services.Count(Function(p) p.Item("ServiceType") = 23) > 0 Then
            'check mobile numbers are at least 12 characters long including call prefix
            If number.Length < 12 Then
                Return Nothing
            Else
                Return number
            End If
        Else
            Return number
        End If

    End Function

    ''' <summary>
    ''' Edits the selected entry in the DiaryEntry dialog, then brings the list in line with the
    ''' result. The binding position is saved in the rowIndex field and binding is suspended while
    ''' the dialog is open; the position is restored after the re-query.
    ''' </summary>
    Private Sub ShowCallFormToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowCallFormToolStripMenuItem.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim recordId As String
        Dim callDiary As DataRow
        Dim bindingIndex As Integer
        Dim callRow As DataRow

        Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        Try
            recordId = CStr(BindingSource1(DataGridView1.SelectedRows.Item(0).Index).Item("DiaryItemId"))
            callDiary = RRdata.DiaryData.FindEntry(recordId)
            If callDiary Is Nothing Then Exit Sub
            ' An entry already deleted in the shared table is not opened.
            If callDiary.RowState = DataRowState.Deleted Then Exit Sub
            rowIndex = BindingSource1.Position
            BindingSource1.SuspendBinding()
            Dim diaryEntryView As DiaryEntry
            diaryEntryView = New DiaryEntry(recordId, False)
            diaryEntryView.ShowDialog()
            diaryEntryView.Dispose()

            BindingSource1.ResumeBinding()
            callDiary = RRdata.DiaryData.FindEntry(recordId)

            If callDiary Is Nothing Then Exit Sub
            ' If the dialog deleted the entry, it is removed from the view. If the dialog changed
            ' it, the date, text, user and, where present, Descriptor are copied into the matching
            ' callsTable row, and the new date and a null reminder are sent to the server.
            If callDiary.RowState = DataRowState.Deleted Then
                bindingIndex = BindingSource1.Find("DiaryItemId", recordId)
                BindingSource1.RemoveAt(bindingIndex)
            ElseIf callDiary.RowState = DataRowState.Modified Then
                For Each callRow In callsTable.Rows
                    If callRow("DiaryItemId") = recordId Then
                        callRow("ItemDate") = callDiary("ItemDate")
                        callRow("Text") = callDiary("Text").ToString
                        callRow("Username") = callDiary("Username").ToString
                        If RRdata.DiaryData.DiaryTable.Columns.Contains("Descriptor") Then
                            callRow("Descriptor") = callDiary("Descriptor").ToString
                        End If
                        callRow.EndEdit()
                        RRdata.DataSave.SQLNonQuery(String.Format("Update DiaryTable Set ItemDate = '{0}' Where DiaryItemId = '{1}'", CDate(callRow("ItemDate")).ToString("yyyy-MM-ddTHH:mm:00"), SqlEscape(recordId)))
                        RRdata.DataSave.SQLNonQuery(String.Format("Update DiaryTable Set Reminder = Null Where DiaryItemId='{0}'", SqlEscape(recordId)))
                        Exit For
                    End If
                Next
            End If
            BindingSource1.EndEdit()
            BindingSource1.ResetBindings(False)

            ' The re-query replaces callsTable, and the saved position is reapplied only when the
            ' new list has rows.
            GetCallBackData(currentUser)
            If BindingSource1.Count > 0 Then
                BindingSource1.Position = rowIndex
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
        End Try
    End Sub
End Class
