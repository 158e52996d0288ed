' Builds a weekly availability grid with one row per hot-listed operative and Mon to Sun columns
' that hold a contract's company name, a personal availability designator or "Unknown". Each
' refresh clears the working tables and grid, then runs four steps in a fixed order: load
' operatives into both dtOperatives and the Operatives collection, attach Contracts2 records to
' those operatives, attach availability days to each operative's personal list or contracts, and
' write the cell text. The order matters because each later step finds operatives, and then
' contracts, by id and skips anything an earlier step did not load. Controller events trigger the
' same refresh, and OnClose detaches them.
Imports System.Drawing

Public Class OpAvailControl

    ''' <summary>
    ''' Shared controller that supplies the week ending, the current user, the dataset schema and
    ''' the refresh events.
    ''' </summary>
    Private controller As Controller
    Dim dtOperatives As New DataTable
    ''' <summary>
    ''' Schema-only clone of the controller's TempDataSet, so the "Availability" and "Contracts2"
    ''' tables exist but start empty; both are cleared before every reload.
    ''' </summary>
    Dim ds As DataSet
    ''' <summary>
    ''' Sentinel meaning "no date"; it matches the '2000-01-01' literal in getAvailability, and
    ''' contracts with a null EndDate are given this value.
    ''' </summary>
    Dim nullDate As Date = Date.Parse("2000-01-01")
    Dim weekEnding1 As Date
    ''' <summary>
    ''' Operatives looked up by id; every lookup below treats a Nothing result as an operative that
    ''' was not loaded and skips the record.
    ''' </summary>
    Dim Operatives As New OperativesCollection

    ''' <summary>
    ''' {0} receives the week ending and {1} the date six days earlier, so rows overlap the
    ''' seven-day week: they start on or before its last day and have no end (null or the sentinel)
    ''' or end on or after its first day.
    ''' </summary>
    Dim getAvailability As String = "Select Distinct* From Availability Where " _
                                & "(StartDate <= '{0}') AND (EndDate = '2000-01-01' OR EndDate is Null " _
                                & "OR EndDate >= '{1}')"
    ''' <summary>
    ''' Reads the week ending, builds the grid columns and loads once before subscribing; the
    ''' handlers keep this control reachable from the controller until OnClose removes them.
    ''' </summary>
    Public Sub New()
        controller = ControllerObj
        ds = controller.TempDataSet.Clone
        weekEnding1 = controller.WeekEnding
        CreateDataTable()
        OnRefresh()
        AddHandler controller.RefreshLists, AddressOf OnRefresh
        AddHandler controller.OperativesListUpdated, AddressOf OnRefresh
        AddHandler controller.OperativeDeleted, AddressOf OnOperativeDeleted
        AddHandler controller.ShowInForm, AddressOf OnRefresh
    End Sub
    ''' <summary>
    ''' Returns the grid table itself, whose rows are cleared and refilled on each reload, so
    ''' anything bound to it sees the new rows.
    ''' </summary>
    Public ReadOnly Property DataTable() As DataTable
        Get
            Return dtOperatives
        End Get
    End Property
    ''' <summary>
    ''' Setting this only stores the date; nothing reloads until ShowWeekEnding runs, and any
    ''' controller refresh overwrites it with controller.WeekEnding.
    ''' </summary>
    Public Property WeekEnding() As Date
        Get
            Return weekEnding1
        End Get
        Set(value As Date)
            weekEnding1 = value
        End Set
    End Property
    ''' <summary>
    ''' Same reload as OnRefresh, except that it keeps a week ending set through the WeekEnding
    ''' property instead of re-reading the controller's.
    ''' </summary>
    Public Sub ShowWeekEnding()
        ds.Tables("Availability").Clear()
        ds.Tables("Contracts2").Clear()
        dtOperatives.Clear()
        Try
            ' The Finally block restores the cursor even when a step throws; the exception text is
            ' shown rather than rethrown.
            Cursor.Current = Cursors.WaitCursor
            GetOperativesList(controller.CurrentUser)
            GetContracts()
            GetAvailabilityData()
            ShowAvailability()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Must be called when the control is discarded, otherwise controller events keep refreshing
    ''' it.
    ''' </summary>
    Public Sub OnClose()
        RemoveHandler controller.RefreshLists, AddressOf OnRefresh
        RemoveHandler controller.OperativesListUpdated, AddressOf OnRefresh
        RemoveHandler controller.OperativeDeleted, AddressOf OnOperativeDeleted
        RemoveHandler controller.ShowInForm, AddressOf OnRefresh
    End Sub
    ''' <summary>
    ''' Re-reads the controller's week ending first, discarding any value set locally, then performs
    ''' the full ordered reload.
    ''' </summary>
    Private Sub OnRefresh()
        weekEnding1 = controller.WeekEnding
        ds.Tables("Availability").Clear()
        ds.Tables("Contracts2").Clear()
        dtOperatives.Clear()
        Try
            Cursor.Current = Cursors.WaitCursor

            GetOperativesList(controller.CurrentUser)
            GetContracts()
            GetAvailabilityData()
            ShowAvailability()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Both arguments are ignored; a full reload simply drops the deleted operative from the grid.
    ''' </summary>
    Private Sub OnOperativeDeleted(ByVal contactId As String, ByVal removeFromAll As Boolean)
        OnRefresh()
    End Sub

    ''' <summary>
    ''' Selects contacts with Descriptor 2 that appear on a type-4 hot list whose Username matches
    ''' the LIKE pattern in {0}; Distinct collapses a contact that appears on several matching hot
    ''' lists into one row.
    ''' </summary>
    Private Sub GetOperativesList(ByVal user As String)
        Dim getOperativeList As String = "SELECT Distinct Contacts.ContactId, Contacts.DisplayName, " _
                                     & "Contacts.FirstName, Contacts.LastName," _
                                     & "Contacts.Sector, Contacts.JobTitle, Contacts.Location, " _
                                     & "Contacts.ContactStatus, Contacts.MobileTel, Contacts.Username " _
                                     & "FROM Contacts INNER JOIN " _
                                     & "HotLists ON Contacts.ContactId = HotLists.ObjectId " _
                                     & "WHERE (Contacts.Descriptor = 2) " _
                                     & "AND (HotLists.Type=4) " _
                                     & "AND (HotLists.Username Like '{0}')"

        Dim ops As DataTable
        Dim thisOp As Operative
        Try
            ' New Operative objects are created on every load, so contracts and days attached
            ' during an earlier load are discarded.
            Operatives.Clear()
            dtOperatives.Clear()
            Dim myUser As String
            'Get operatives from Hot List
            If controller.ShowAllAvailableOperatives Then
                myUser = "%"
            Else
                myUser = Replace(user, "'", "''") & "%"

            End If
            ops = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(getOperativeList, myUser))
            ' A Nothing result leaves both the grid and the collection empty, so the later steps
            ' find no operatives and fill nothing.
            If ops Is Nothing Then Exit Sub
            ' MissingSchemaAction.Ignore copies only columns defined in CreateDataTable, leaving
            ' the day columns empty until ShowAvailability fills them.
            dtOperatives.Merge(ops, False, MissingSchemaAction.Ignore)
            ops.Dispose()
            'Each operative has a record of contracts and days 
            For Each row As DataRow In ops.Rows
                thisOp = New Operative
                thisOp.OperativeId = row.Item("ContactId").ToString
                thisOp.DisplayName = row.Item("DisplayName").ToString
                thisOp.JobTitle = row.Item("JobTitle").ToString
                thisOp.Location = row.Item("Location").ToString
                thisOp.Status = row.Item("ContactStatus").ToString
                thisOp.MobileTel = row.Item("MobileTel").ToString
                thisOp.Username = row.Item("Username").ToString
                Operatives.Add(thisOp)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Turns each availability row into Day records: personal days go to the operative's Personal
    ''' list, and contract days go to the matching contract's Days, which requires GetContracts to
    ''' have run first.
    ''' </summary>
    Private Sub GetAvailabilityData()
        'Put the availability data into the tempDataset
        'Op.Personal has a record for each day with a designator of available, unavailable or booked 
        'Op.Contracts have a record for each day from start to end date by day of week 

        Dim op As Operative
        Dim myDay As Day
        Dim myContract As Contract

        Try
            ' If the query fails, the message is shown and the loop below runs over the table
            ' cleared before the reload, so no days are added.
            ds.Tables("Availability").Merge _
                (RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(getAvailability, WeekEnding.ToString("yyyy-MM-dd"), WeekEnding.AddDays(-6).ToString("yyyy-MM-dd"))))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        'Now read through availability data for weekEnding 
        For Each row As DataRow In ds.Tables("Availability").Rows
            ' Rows with no allocation type or operative are skipped, as are rows for operatives
            ' outside the loaded hot list.
            If row.IsNull("AllocatedTo") Then Continue For
            If row.IsNull("OperativeId") Then Continue For
            op = Operatives(row("OperativeId").ToString)
            If op Is Nothing Then Continue For
            myDay = New Day()
            myDay.OperativeId = row("OperativeId").ToString
            myDay.Descriptor = row("Designator").ToString
            myDay.DayDate = CDate(row("StartDate")).Date 'Clear the time part to make the start date
            ' AllocatedTo selects the handling: 0 is a personal day, 1 is a single day on one
            ' contract, 2 is a recurring contract expanded over the week.
            Select Case CInt(row("AllocatedTo"))
                Case 0 'Personal
                    op.Personal.Add(myDay)
                Case 1 'Contract
                    'Look up Operative Contract for the day record and add the day to that contract
                    myContract = op.Contracts(row("ContractId").ToString)
                    If myContract Is Nothing Then Continue For
                    myDay.ContractId = row("ContractId").ToString
                    myContract.Days.Add(myDay)
                Case 2 'Contract
                    'Need to create all days from start to the weekending or the end date
                    'A contract or is updated to end on the last day worked
                    If row.IsNull("StartDate") Then Continue For
                    ' A row whose StartDate holds the sentinel has no real start and produces no
                    ' days.
                    If CDate(row("StartDate")) <> nullDate Then
                        myContract = op.Contracts(row("ContractId"))
                        If myContract Is Nothing Then
                        Else
                            ' Walks forward one day at a time from the contract start; dates
                            ' before the week's first day are only stepped past, so the number of
                            ' iterations grows with the contract's age.
                            Dim contractDate As Date = CDate(row("StartDate")).Date
                            'Add days up to the weekending
                            While contractDate <= WeekEnding.Date
                                If contractDate < WeekEnding.AddDays(-6) Then
                                    contractDate = contractDate.AddDays(1)
                                    Continue While
                                End If
                                ' A null or sentinel EndDate is open-ended; otherwise the walk
                                ' stops at the first date after EndDate. Example: EndDate two days
                                ' after the week's first day gives three dates checked, and the
                                ' fourth exits.
                                If Not row.IsNull("EndDate") Then
                                    If CDate(row("EndDate")) <> nullDate Then
                                        If CDate(row("EndDate")) < contractDate Then
                                            'New Op Days recs wont have EndDate so discontinue 
                                            Exit While
                                        End If
                                    End If
                                End If

                                ' The weekday flags come from GetContracts, where Monday to Friday
                                ' are always set and only Saturday and Sunday depend on the
                                ' record, so weekend dates are usually skipped.
                                Dim work As Boolean = False
                                Select Case contractDate.DayOfWeek
                                    Case DayOfWeek.Monday
                                        If myContract.WorkMon Then work = True
                                    Case DayOfWeek.Tuesday
                                        If myContract.WorkTue Then work = True
                                    Case DayOfWeek.Wednesday
                                        If myContract.WorkWed Then work = True
                                    Case DayOfWeek.Thursday
                                        If myContract.WorkThu Then work = True
                                    Case DayOfWeek.Friday
                                        If myContract.WorkFri Then work = True
                                    Case DayOfWeek.Saturday
                                        If myContract.WorkSat Then work = True
                                    Case DayOfWeek.Sunday
                                        If myContract.WorkSun Then work = True
                                End Select
                                If work Then
                                    ' A separate Day is built for each worked date, all carrying
                                    ' the row's designator and ContractId.
                                    myDay = New Day()
                                    myDay.OperativeId = row("OperativeId")
                                    myDay.Descriptor = row("Designator").ToString
                                    myDay.DayDate = contractDate.Date
                                    myDay.ContractId = row("ContractId")
                                    myContract.Days.Add(myDay)
                                End If

                                contractDate = contractDate.AddDays(1)
                            End While
                        End If
                    End If
            End Select
        Next

    End Sub
    ''' <summary>
    ''' Loads Contracts2 records starting after the date 60 days before today and attaches one
    ''' Contract to each loaded operative; older contracts are never loaded, so availability rows
    ''' pointing to them are dropped.
    ''' </summary>
    Private Sub GetContracts()
        Dim thisContract As Contract
        Dim getContract As String = "Select * From Contracts2 Where StartDate>'{0}'"
        Try
            ds.Tables("Contracts2").Merge _
                    (RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(getContract, Date.Today.AddDays(-60).ToString("yyyy-MM-dd"))))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        'Now read through Contracts2 data and add to the operative contracts
        For Each row As DataRow In ds.Tables("Contracts2").Rows
            If Not row.IsNull("OperativeId") Then
                Dim Op As Operative = Operatives(row("OperativeId"))
                If Op Is Nothing Then Continue For
                thisContract = New Contract
                thisContract.ContractId = row("ContractId").ToString
                thisContract.CompanyName = row("CompanyName").ToString
                thisContract.StartDate = CDate(row("StartDate"))
                ' A null EndDate is stored as the sentinel so later comparisons can treat it as
                ' open-ended.
                If row.IsNull("EndDate") Then
                    thisContract.EndDate = nullDate
                Else
                    thisContract.EndDate = CDate(row("EndDate"))
                End If
                'Working days are blank when contract is simple days from start to end
                If row.IsNull("WorkSat") Then
                    thisContract.WorkSat = False
                Else
                    thisContract.WorkSat = (CBool(row("WorkSat")))
                End If
                If row.IsNull("WorkSun") Then
                    thisContract.WorkSun = False
                Else
                    thisContract.WorkSun = (CBool(row("WorkSun")))
                End If
                ' Weekday flags are set to true whatever the record holds.
                thisContract.WorkMon = True
                thisContract.WorkThu = True
                thisContract.WorkTue = True
                thisContract.WorkWed = True
                thisContract.WorkFri = True
                Op.Contracts.Add(thisContract)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Fills each grid row's day columns for the seven dates ending on WeekEnding, then ends the
    ''' row edit.
    ''' </summary>
    Private Sub ShowAvailability()
        Dim Op As Operative
        Dim Contract As Contract
        Dim i As Integer
        Dim myDate As Date

        'Start on Sunday of previous week for colour coding to include earlier available on Mon column
        Dim startDate As Date = WeekEnding.AddDays(-6)
        Dim days() As String = {"Sun", "Mon", "Tue", "Wed", "Thu", "Fri", "Sat"}
        For Each row As DataRow In dtOperatives.Rows
            If Not row.IsNull("ContactId") Then
                Op = Operatives(row("ContactId"))
                If Op Is Nothing Then Continue For
                myDate = startDate
                While myDate <= WeekEnding
                    i = CInt(myDate.DayOfWeek)
                    'Show contract company name if op on contract
                    For Each Contract In Op.Contracts
                        If Contract.Days(myDate) IsNot Nothing Then
                            row(days(i)) = Contract.CompanyName
                        End If
                    Next
                    'Else show personnal day designator
                    If Op.Personal(myDate) IsNot Nothing Then
                        ' For weeks already past, "unknown" and "available" leave the cell as it
                        ' was, blank or a company name, so only other designators show.
                        If WeekEnding < Date.Today Then
                            'For previous weeks, only shows actions taken, hiding the default Unknown designator
                            'Except for Non Working days when set to "unavailable"
                            Select Case Op.Personal(myDate).Descriptor.ToLower
                                Case "unknown", "available"
                                Case Else
                                    row(days(i)) = Op.Personal(myDate).Descriptor
                            End Select

                        Else
                            row(days(i)) = Op.Personal(myDate).Descriptor
                        End If
                    End If
                    myDate = myDate.AddDays(1)
                End While
                'Reverse check. If no designator and remaining Op is not bookd nor on contract then its unknown
                Dim days1() As String = {"Mon", "Tue", "Wed", "Thu", "Fri", "Sat", "Sun"}
                'Only showing Unknown for week ahead. Blank past weeks represent unavailable 
                If WeekEnding > Date.Today Then
                    For i1 As Integer = 0 To 6
                        If row(days1(i1)).ToString = "" Then
                            row(days1(i1)) = "Unknown"
                        End If
                    Next
                End If

                ' Completes the edit on the row after its day cells have been written.
                row.EndEdit()
            End If

        Next

    End Sub

    ''' <summary>
    ''' Defines the grid's schema once, in the constructor; later reloads only clear rows, so these
    ''' columns and the ContactId key persist.
    ''' </summary>
    Private Sub CreateDataTable()
        Dim col As DataColumn
        Dim PrimaryKeyColumns(1) As DataColumn

        col = New DataColumn
        col.DataType = Type.GetType("System.String")
        col.ColumnName = "ContactId"
        ' ContactId is unique and the primary key, so the grid holds at most one row per
        ' operative.
        col.Unique = True
        dtOperatives.Columns.Add(col)
        PrimaryKeyColumns(0) = dtOperatives.Columns("ContactId")
        dtOperatives.PrimaryKey = PrimaryKeyColumns

        col = New DataColumn
        col.DataType = Type.GetType("System.String")
        col.ColumnName = "DisplayName"
        dtOperatives.Columns.Add(col)

        col = New DataColumn
        col.DataType = Type.GetType("System.String")
        col.ColumnName = "FirstName"
        dtOperatives.Columns.Add(col)

        col = New DataColumn
        col.DataType = Type.GetType("System.String")
        col.ColumnName = "LastName"
        dtOperatives.Columns.Add(col)

        col = New DataColumn
        col.DataType = Type.GetType("System.String")
        col.ColumnName = "Sector"
        dtOperatives.Columns.Add(col)


        col = New DataColumn
        col.DataType = Type.GetType("System.String")
        col.ColumnName = "JobTitle"
        dtOperatives.Columns.Add(col)

        col = New DataColumn
        col.DataType = Type.GetType("System.String")
        col.ColumnName = "Location"
        dtOperatives.Columns.Add(col)

        col = New DataColumn
        col.DataType = Type.GetType("System.String")
        col.ColumnName = "ContactStatus"
        dtOperatives.Columns.Add(col)

        col = New DataColumn
        col.DataType = Type.GetType("System.String")
        col.ColumnName = "MobileTel"
        dtOperatives.Columns.Add(col)

        col = New DataColumn
        col.DataType = Type.GetType("System.String")
        col.ColumnName = "Username"
        dtOperatives.Columns.Add(col)

#Region " Add fields for contract commitments"
        ' Day columns are plain text, holding a company name, a designator, "Unknown" or nothing.
        col = New DataColumn
        col.DataType = Type.GetType("System.String")
        col.ColumnName = "Mon"
        dtOperatives.Columns.Add(col)

        col = New DataColumn
        col.DataType = Type.GetType("System.String")
        col.ColumnName = "Tue"
        dtOperatives.Columns.Add(col)

        col = New DataColumn
        col.DataType = Type.GetType("System.String")
        col.ColumnName = "Wed"
        dtOperatives.Columns.Add(col)
        col = New DataColumn
        col.DataType = Type.GetType("System.String")
        col.ColumnName = "Thu"
        dtOperatives.Columns.Add(col)

        col = New DataColumn
        col.DataType = Type.GetType("System.String")
        col.ColumnName = "Fri"
        dtOperatives.Columns.Add(col)

        col = New DataColumn
        col.DataType = Type.GetType("System.String")
        col.ColumnName = "Sat"
        dtOperatives.Columns.Add(col)

        col = New DataColumn
        col.DataType = Type.GetType("System.String")
        col.ColumnName = "Sun"
        dtOperatives.Columns.Add(col)

#End Region

        col = New DataColumn
        col.DataType = Type.GetType("System.String")
        col.ColumnName = "ContractId"
        dtOperatives.Columns.Add(col)

    End Sub


End Class
