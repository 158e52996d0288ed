' Filters, ranks and edits the search results that the form's grid shows through BindingSource1,
' with each table in dsData named by the active search's SearchTable. OnShowResults is the main
' path: it binds the table, applies its column view through OnTableChanged, removes rows the user
' may not see, then sets defaults, rank, sort and the first selection. The MergeOR, MergeAND and
' MergeNOT methods combine a new result table into the current one by the key in column 0. Row
' removal by the user goes through UserDeletingRow or RemoveSelected. The Newsletter and
' SevenDayCheck flags drive the tooltips set in CellFormatting.
Imports RSFunctions
Imports System.Data.SqlClient
Imports RSDatasave
Imports VB = Microsoft.VisualBasic

Partial Public Class SearchResults2
    Inherits System.Windows.Forms.Form


    Private Sub OnShowResults()
        Dim isCalculatedRank As Boolean
        Try
            ' Sort and filter are cleared before the data member changes, so no sort or filter
            ' left from the previous table is applied to columns the new table may lack.
            BindingSource1.Sort = ""
            BindingSource1.RemoveFilter()
            BindingSource1.DataMember = Controller.ActiveSearch.SearchTable
            ' Rebinding and the column view must come before the row filters below, so the grid
            ' and the table agree on columns before rows are removed.
            OnTableChanged(Controller.ActiveSearch.SearchTable)
            Dim dtResults As DataTable = dsData.Tables(BindingSource1.DataMember)


            'personal views
            DataGridView1.ContextMenuStrip = Nothing
            If RRdata.PersonalViewsOnly = True Then
                Dim login As String = RSObjectModel.Application.LoginName
                Dim drRemoved As List(Of DataRow)
                drRemoved = New List(Of DataRow)
                ' Contacts and vacancies are owned through the Username column, every other table
                ' through Owner; rows whose value differs from the login name are dropped.
                Select Case dtResults.TableName.ToLower
                    Case "contacts", "vacancies"
                        ' Rows are gathered first and removed after the loop, because removing
                        ' from Rows while enumerating it throws.
                        For Each r As DataRow In dtResults.Rows
                            If Not String.Equals(login, r("Username").ToString) Then
                                drRemoved.Add(r)
                            End If
                        Next
                    Case Else
                        For Each r As DataRow In dtResults.Rows
                            If Not String.Equals(login, r("Owner").ToString) Then
                                drRemoved.Add(r)
                            End If
                        Next
                End Select
                If drRemoved.Count > 0 Then
                    For Each r As DataRow In drRemoved
                        dtResults.Rows.Remove(r)
                    Next
                End If
            End If



            Select Case BindingSource1.DataMember
                Case "Companies"
                    'filter out those that are Deleted
                    Dim dr = dtResults.Select("AccessList Like '*X*'")
                    If dr.Length > 0 Then
                        For Each drItem As DataRow In dr
                            dtResults.Rows.Remove(drItem)
                        Next
                    End If
            End Select

            Select Case BindingSource1.DataMember
                Case "Contacts", "Companies"
                    ' Restricted rows are dropped only when the table has restricted entries and
                    ' the settings deny restricted access.
                    If hasRestricted And Not CType(RSObjectModel.Application.Settings, Settings).AllowRestrictedAccess() Then
                        'filter users that are restricted
                        Dim dr = dtResults.Select("Restricted = 'true'")
                        If dr.Length > 0 Then
                            For Each drItem As DataRow In dr
                                dtResults.Rows.Remove(drItem)
                            Next
                        End If
                    End If
            End Select

            Select Case BindingSource1.DataMember
                Case "Contacts"
                    'filter out those that are Embargoed
                    If dtResults.Columns.Contains("Embargoed") Then
                        Dim dr = dtResults.Select("Embargoed = 'true'")
                        If dr.Length > 0 Then
                            For Each drItem As DataRow In dr
                                dtResults.Rows.Remove(drItem)
                            Next
                        End If
                    End If
            End Select

            'If allowed locations are set, remove other records
            If CType(RSObjectModel.Application.Settings, Settings).AllowedLocations IsNot Nothing Then
                Dim list As New List(Of DataRow)
                Dim loc = CType(RSObjectModel.Application.Settings, Settings).AllowedLocations
                For Each dr As DataRow In dtResults.Rows
                    ' The location is lower-cased before the lookup, so AllowedLocations is
                    ' expected to hold lower-case names; a row with an empty Location is kept only
                    ' if the list contains an empty string.
                    If Not loc.Contains(dr("Location").ToString.ToLower) Then
                        list.Add(dr)
                    End If
                Next
                If list.Count > 0 Then
                    For Each dr As DataRow In list
                        dtResults.Rows.Remove(dr)
                    Next
                End If
            End If


            Select Case BindingSource1.DataMember
                Case "Contacts"
                    ' Iterates the bound views: a null Newsletter becomes False, and Check1 is
                    ' reset, then filled from candidateStatus keyed by the row's first column.
                    For Each xrow As DataRowView In BindingSource1
                        If xrow.Row.IsNull("Newsletter") Then
                            xrow("Newsletter") = False
                        End If


                        xrow("Check1") = DBNull.Value
                        If candidateStatus.ContainsKey(xrow(0)) Then
                            xrow("Check1") = candidateStatus.Item(xrow(0))
                        End If
                    Next

                    ' Commits the pending edits on the current row view before filtering and
                    ' sorting rely on the new values.
                    BindingSource1.EndEdit()

                    'calc hit count and rank
                    If Controller.ActiveSearch.SearchFor = "Candidates" Then
                        DataGridView1.ContextMenuStrip = ContextMenuStrip1
                        ' Candidate searches show only Descriptor = 2 rows, and the rank is
                        ' calculated over that filtered set only.
                        BindingSource1.Filter = "Descriptor = 2"
                        isCalculatedRank = CalculatedRank()
                    Else
                        DataGridView1.ContextMenuStrip = ContextMenuStrip2
                        BindingSource1.RemoveFilter()
                    End If

                    If isCalculatedRank = True Then
                        BindingSource1.Sort = "Score DESC"
                    Else
                        ' Without a rank, rows are ordered by candidate status; in a descending
                        ' DataView sort null values come last, so rows with a status come first.
                        BindingSource1.Sort = "Check1 DESC"
                    End If

                    If BindingSource1.Count > 0 Then
                        ' Selecting the first row and calling the click handler directly loads
                        ' that row's details as if the user had clicked it.
                        DataGridView1.Rows(0).Selected = True
                        DataGridView1_Click(Me, Nothing)
                    End If


                    ' Marks the removals and the default values just written as unchanged, so they
                    ' are not treated as pending edits of the table.
                    Datasource.ContactsTable.AcceptChanges()

                    'sortable columns
                    If DataGridView1.Columns.Contains("Newsletter") Then
                        DataGridView1.Columns("Newsletter").SortMode = DataGridViewColumnSortMode.Automatic
                    End If

                Case "Companies"
                    Datasource.CompaniesTable.AcceptChanges()
                    BindingSource1.Sort = "CompanyName"
                    DataGridView1.ContextMenuStrip = ContextMenuStrip2

                Case "Vacancies"
                    Datasource.VacanciesTable.AcceptChanges()
            End Select
            DataGridView1.Refresh()

            ' The status reads, for example, "12 Candidates 1 selected": the visible count after
            ' filtering, the search type and the selected rows.
            RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " " & Controller.ActiveSearch.SearchFor & " " & DataGridView1.SelectedRows.Count.ToString & " selected")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Returns True when a CV or proximity score was written, False when the table has no Score
    ''' column or neither search applies. On an exception it shows the error and returns Nothing,
    ''' which for a Boolean is False.
    ''' </summary>
    Private Function CalculatedRank() As Boolean
        Dim isRanked As Boolean
        Try
            If Not Datasource.ContactsTable.Columns.Contains("Score") Then
                Return False
            End If
            ' A CV search scores each row as hit count times 100, so 3 hits give 300; a null
            ' HitCount is first set to 0 and scores 0.
            If Controller.ActiveSearch.SearchString.Contains("CVSearch") Then
                For Each xrow As DataRowView In BindingSource1
                    If xrow.Row.IsNull("HitCount") Then
                        xrow("HitCount") = 0
                    End If
                    xrow("Score") = CInt(xrow("HitCount")) * 100
                Next
                isRanked = True
            Else
                For Each xrow As DataRowView In BindingSource1
                    xrow("HitCount") = 0
                    ' Other searches give every row the same base score of 100 with no hits.
                    xrow("Score") = 100     'non-CV searched candidate
                Next
            End If
            BindingSource1.EndEdit()

            ' A proximity search takes a penalty of distance times a band rate: 0–15 gives 5,
            ' 16–30 gives 10, 31–40 gives 15, 41–70 gives 20, above 70 gives 25. A negative
            ' distance matches no band and is not penalised.
            If Controller.ActiveSearch.SearchString.Contains("Proximity") Then
                For Each xrow As DataRowView In BindingSource1
                    Dim lRank As Integer = 0
                    If xrow.Row.IsNull("Distance") Then
                        ' A missing distance counts as 100, band rate 25, so such a row loses 2500
                        ' and sorts near the bottom.
                        xrow("Distance") = 100
                    End If
                    Select Case CInt(xrow("Distance"))
                        Case 0 To 15
                            lRank = 5
                        Case 16 To 30
                            lRank = 10
                        Case 31 To 40
                            lRank = 15
                        Case 41 To 70
                            lRank = 20
                        Case Is > 70
                            lRank = 25
                    End Select
                    ' Example: 3 hits at distance 20 give 300 − 10 × 20 = 100; a non-CV row at
                    ' distance 10 gives 100 − 5 × 10 = 50.
                    xrow("Score") = CInt(xrow("Score")) - lRank * CInt(xrow("Distance"))
                Next
                isRanked = True
            Else
                For Each xrow As DataRowView In BindingSource1
                    ' Without proximity the distance is zeroed, so only the base or hit score
                    ' decides the order.
                    xrow("Distance") = 0
                Next

            End If
            BindingSource1.EndEdit()
            Return isRanked
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return Nothing
    End Function

    Private Sub OnTableChanged(ByVal table As String)
        'applies relevant view 
        Try
            BindingSource1.Sort = ""
            ' The data member is set again only when it differs, because each assignment resets
            ' the binding's position and list.
            If BindingSource1.DataMember <> table Then
                BindingSource1.DataMember = table
            End If
            BindGrid()
            listOfColumns = Nothing

            ' Table names other than these three get rebinding only, with no column view applied.
            Select Case table
                Case "Contacts"
                    ContactsCols()
                Case "Companies"
                    CompaniesCols()
                Case "Vacancies"
                    VacanciesCols()
            End Select
            ' Mono's grid fills its width again only on a layout, not when columns are hidden.
            DataGridView1.PerformLayout()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Binds the grid to BindingSource1 again. Mono's grid makes no columns for a new data member
    ''' until it is bound again, and makes them all again when its window is made, so the window
    ''' is made first.
    ''' </summary>
    Private Sub BindGrid()
        Dim gridWindow As IntPtr = DataGridView1.Handle
        DataGridView1.DataSource = Nothing
        DataGridView1.DataSource = BindingSource1
    End Sub

    Public ReadOnly Property ResultsCount As Integer
        Get
            ' Counts rows in the underlying table, so the BindingSource filter such as Descriptor
            ' = 2 is ignored, but rows already removed by OnShowResults are not counted.
            Return dsData.Tables(Controller.ActiveSearch.SearchTable).Rows.Count
        End Get
    End Property

    Public Property Newsletter As Boolean
        Get
            Return newsletterCheck
        End Get
        Set(ByVal value As Boolean)
            newsletterCheck = value
            ' Refreshing repaints the grid, which raises CellFormatting again so the newsletter
            ' tooltips follow the new flag.
            Me.DataGridView1.Refresh()
        End Set
    End Property

    Public Property SevenDayCheck As Boolean
        Get
            Return emailCheck
        End Get
        Set(ByVal value As Boolean)
            ' This property reads and writes emailCheck, the flag behind the recent mail-shot
            ' tooltip in CellFormatting.
            emailCheck = value
            Me.DataGridView1.Refresh()
        End Set
    End Property



    Public Sub SetMailDates(ByVal contactId As String, ByVal dateField As String)
        ' Looks the contact up by primary key and stamps the current time into the named date
        ' column; an unknown id changes nothing.
        Dim row As DataRow = Datasource.ContactsTable.Rows.Find(contactId)
        If row IsNot Nothing Then
            row(dateField) = Date.Now
        End If

    End Sub


    Public Sub SelectAll()
        Me.DataGridView1.SelectAll()
    End Sub

    Public Sub Clear()
        'This empties a table - The 'special' table itself can be emptied in special tab
        If Controller.ActiveSearch IsNot Nothing Then
            ' Empties only the table of the active search; with no active search nothing is
            ' cleared.
            dsData.Tables(Controller.ActiveSearch.SearchTable).Clear()
        End If
    End Sub


    ''' <summary>
    ''' Adds to the current results the rows of dt whose first-column key is not already there, a
    ''' union by key. Find requires a primary key on the results table.
    ''' </summary>
    Public Sub MergeOR(ByRef dt As DataTable)
        If dt.Rows.Count = 0 Then Exit Sub
        Dim dtResults As DataTable = dsData.Tables(Controller.ActiveSearch.SearchTable)
        ' Load mode suspends notifications and index upkeep during the import; EndLoadData
        ' restores them and checks constraints once.
        dtResults.BeginLoadData()
        For Each dr As DataRow In dt.Rows
            If dtResults.Rows.Find(dr(0)) Is Nothing Then
                dtResults.ImportRow(dr)
            End If
        Next
        dtResults.EndLoadData()
        RSObjectModel.Application.ShowStatus(Me, dtResults.Rows.Count.ToString & " " & Controller.ActiveSearch.SearchFor)
    End Sub

    ''' <summary>
    ''' Keeps only the current rows whose key is also found in dt, an intersection by key, so dt
    ''' must have a primary key for Find.
    ''' </summary>
    Public Sub MergeAND(ByRef dt As DataTable)
        Dim dtResults As DataTable = dsData.Tables(Controller.ActiveSearch.SearchTable)

        ' If either side is empty the intersection is empty, so the results are cleared outright.
        If dt.Rows.Count = 0 Or dtResults.Rows.Count = 0 Then
            dtResults.Clear()
            Exit Sub
        End If

        Dim delList As New ArrayList
        ' Doomed rows are collected first because removing from Rows during the For Each would
        ' throw.
        For Each dr As DataRow In dtResults.Rows
            If dt.Rows.Find(dr(0)) Is Nothing Then
                delList.Add(dr)
            End If
        Next

        If delList.Count > 0 Then
            'Delete rows here
            dtResults.BeginLoadData()
            For Each dr As DataRow In delList
                dtResults.Rows.Remove(dr)
            Next
            dtResults.EndLoadData()
        End If

        RSObjectModel.Application.ShowStatus(Me, dtResults.Rows.Count.ToString & " " & Controller.ActiveSearch.SearchFor)
    End Sub

    ''' <summary>
    ''' Removes from the current results every row whose key appears in dt, a difference by key; an
    ''' empty side leaves the results as they are.
    ''' </summary>
    Public Sub MergeNOT(ByRef dt As DataTable)
        Dim dtResults As DataTable = dsData.Tables(Controller.ActiveSearch.SearchTable)
        If dtResults.Rows.Count = 0 Or dt.Rows.Count = 0 Then Exit Sub
        dtResults.BeginLoadData()
        For Each dr As DataRow In dt.Rows
            Dim drToRemove As DataRow = dtResults.Rows.Find(dr(0))
            If drToRemove IsNot Nothing Then
                dtResults.Rows.Remove(drToRemove)
            End If
        Next
        dtResults.EndLoadData()
        RSObjectModel.Application.ShowStatus(Me, dtResults.Rows.Count.ToString & " " & Controller.ActiveSearch.SearchFor)
    End Sub


    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) _
            Handles DataGridView1.CellFormatting
        ' Index −1 is the column header row, which has no bound data to format.
        If e.RowIndex = -1 Then Exit Sub
        Dim sColumn As String
        ' Columns are matched by header text, so the email columns are recognised only while their
        ' headers read Email, Email2 or Email3.
        sColumn = DataGridView1.Columns(e.ColumnIndex).HeaderText

        If CType(RSObjectModel.Application.Settings, Settings).TruncateEmailAddresses = True Then
            If String.Equals(sColumn, "Email") Or String.Equals(sColumn, "Email2") Or String.Equals(sColumn, "Email3") Then
                Dim s As String
                s = e.Value.ToString
                ' Addresses of 7 or more characters are cut to their first 5 plus "....", so
                ' "abcdefgh" shows as "abcde....". The "...." check keeps an already shortened
                ' value from being cut again.
                If Not String.IsNullOrWhiteSpace(s) And Not s.Contains("....") And s.Length > 6 Then
                    e.Value = s.Substring(0, 5) & "...."
                End If
            End If
        End If

        'highlight bad email
        Select Case BindingSource1.DataMember
            Case "Contacts"
                Try
                    ' Formatting runs once per cell, so these tooltips land on every cell of the
                    ' row. A later tooltip in this block replaces an earlier one, so the
                    ' newsletter note wins over the mail note and the mail note over the invalid
                    ' address note.
                    If BindingSource1(e.RowIndex)("Email") IsNot DBNull.Value AndAlso (BindingSource1(e.RowIndex)("Email").ToString.StartsWith("?") Or BindingSource1(e.RowIndex)("Email").ToString.StartsWith("!")) Then
                        Me.DataGridView1(e.ColumnIndex, e.RowIndex).ToolTipText = "Invalid EMail Address"
                    End If
                    If Me.emailCheck = True Then
                        Dim lastMailShot As Object = BindingSource1(e.RowIndex)("LastMailShot")
                        If lastMailShot Is DBNull.Value Then
                            ' A missing date is compared as historicDate, without changing the row.
                            lastMailShot = historicDate
                        End If
                        ' Example: with a 7-day rule, a contact mailed 3 days ago is on or after
                        ' today minus 7 days and gets the tooltip; one mailed 10 days ago does
                        ' not.
                        If lastMailShot >= Date.Today.Date.AddDays(-CType(RSObjectModel.Application.Settings, Settings).BulkEMailRuleDays) Then
                            Me.DataGridView1(e.ColumnIndex, e.RowIndex).ToolTipText = "EMailed in last " & CType(RSObjectModel.Application.Settings, Settings).BulkEMailRuleDays.ToString & " days"
                        End If

                    End If

                    If Me.newsletterCheck = True Then
                        If BindingSource1(e.RowIndex)("Newsletter") Is DBNull.Value Then
                            ' Unlike the mail date, a null Newsletter is written back as False
                            ' into the row during painting.
                            BindingSource1(e.RowIndex)("Newsletter") = False
                        End If
                        If CBool(Not BindingSource1(e.RowIndex)("Newsletter")) Then
                            Me.DataGridView1(e.ColumnIndex, e.RowIndex).ToolTipText = "Do not send Newsletter"
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try
        End Select

    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        Try
            RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " " & Controller.ActiveSearch.SearchFor & " " & DataGridView1.SelectedRows.Count.ToString & " selected")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DataGridView1_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DataGridView1.UserDeletingRow
        ' The grid's own deletion is always cancelled; the handler removes the data row by key
        ' instead, so the grid drops it through the binding. The event fires once for each
        ' selected row being deleted.
        e.Cancel = True

        Dim count As Integer

        count = DataGridView1.SelectedRows.Count
        If count = 0 Then Exit Sub

        Try
            Dim rowId As String
            Dim xrow As DataRow

            Select Case BindingSource1.DataMember
                Case "Contacts"
                    ' Each table is keyed by a different id column, which must be present in the
                    ' grid to find the row; an id not in the table ends the handler quietly.
                    rowId = CStr(e.Row.Cells("ContactId").Value)
                    xrow = Datasource.ContactsTable.Rows.Find(rowId)
                    If xrow Is Nothing Then Exit Sub
                    Datasource.ContactsTable.Rows.Remove(xrow)
                Case "Companies"
                    rowId = CStr(e.Row.Cells("CompanyId").Value)
                    xrow = Datasource.CompaniesTable.Rows.Find(rowId)
                    If xrow Is Nothing Then Exit Sub
                    Datasource.CompaniesTable.Rows.Remove(xrow)
                Case "Vacancies"
                    rowId = CStr(e.Row.Cells("JobNumber").Value)
                    xrow = Datasource.VacanciesTable.Rows.Find(rowId)
                    If xrow Is Nothing Then Exit Sub
                    Datasource.VacanciesTable.Rows.Remove(xrow)
            End Select
            DataGridView1.Refresh()
            RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " " & Controller.ActiveSearch.SearchFor & " " & DataGridView1.SelectedRows.Count.ToString & " selected")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Public Sub RemoveSelected()
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        Dim rowId As String
        Dim xrow As DataRow
        Dim delList As New List(Of DataRow)
        Try
            Dim top As Integer = 10000000
            For Each dgrow As DataGridViewRow In DataGridView1.SelectedRows
                If dgrow.Index < top Then top = dgrow.Index

            Next
            top = top - 1
            ' Binding is suspended so the grid does not reposition and repaint after each single
            ' removal.
            BindingSource1.SuspendBinding()


            ' Rows are resolved to data rows first and removed afterwards, because removing while
            ' looping over SelectedRows would change that collection. Rows whose id is not found
            ' are skipped.
            For Each dgrow As DataGridViewRow In DataGridView1.SelectedRows
                Select Case BindingSource1.DataMember
                    Case "Contacts"
                        rowId = CStr(dgrow.Cells("ContactId").Value)
                        xrow = Datasource.ContactsTable.Rows.Find(rowId)
                        If xrow Is Nothing Then Continue For
                        delList.Add(xrow)
                    Case "Companies"
                        rowId = CStr(dgrow.Cells("CompanyId").Value)
                        xrow = Datasource.CompaniesTable.Rows.Find(rowId)
                        If xrow Is Nothing Then Continue For
                        delList.Add(xrow)
                    Case "Vacancies"
                        rowId = CStr(dgrow.Cells("JobNumber").Value)
                        xrow = Datasource.VacanciesTable.Rows.Find(rowId)
                        If xrow Is Nothing Then Continue For
                        delList.Add(xrow)
                End Select
            Next

            If delList.Count > 0 Then
                For Each xrow In delList
                    Select Case BindingSource1.DataMember
                        Case "Contacts"
                            Datasource.ContactsTable.Rows.Remove(xrow)
                        Case "Companies"
                            Datasource.CompaniesTable.Rows.Remove(xrow)
                        Case "Vacancies"
                            Datasource.VacanciesTable.Rows.Remove(xrow)
                    End Select
                Next
            End If
            ' Binding resumes after all removals, then the selection is cleared so the status
            ' reports 0 selected.
            BindingSource1.ResumeBinding()
            DataGridView1.Refresh()
            DataGridView1.ClearSelection()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        ' The status is updated even when removal failed, so the counts show whatever rows are
        ' left.
        RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " " & Controller.ActiveSearch.SearchFor & " " & DataGridView1.SelectedRows.Count.ToString & " selected")
    End Sub


End Class
