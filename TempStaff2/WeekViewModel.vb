' Loads one week of contract bookings into a bindable list for a week grid, and writes grid edits
' and deletions back through the application's data service. GetData queries the contracts that
' overlap the seven days ending on the given date. It then fills each row's daily units from
' TimeRegister, groups the rows by operative, applies the latest rate change to each row and
' attaches availability days, before raising WeekViewDataReady. The loaded week and user are kept
' so Refresh can repeat the load. ValueChanged, DeleteContract, GetHours, ChangeRates and
' CalculateGrossMargin all work against the list the last load built.
Imports System.ComponentModel
Imports System.Text.RegularExpressions

Public Class WeekViewModel

    ''' <summary>
    ''' Raised only at the end of a GetData load in which no exception reached its Catch.
    ''' </summary>
    Public Event WeekViewDataReady()
    ''' <summary>
    ''' Cleared and refilled in place on each load rather than replaced, so anything bound to
    ''' WeekViewData keeps the same instance.
    ''' </summary>
    Private WeekViewItems As New BindingList(Of WeekViewObj)
    ''' <summary>
    ''' Rebuilt on each load; each operative collects its rows in NewContracts and its availability
    ''' days.
    ''' </summary>
    Public Operatives As New OperativesCollection

    Private Controller1 As Controller

    ''' <summary>
    ''' Filled by GetData, read by GetContracts and disposed at the end of the same load.
    ''' </summary>
    Private dtRateInstances As DataTable = Nothing

    ''' <summary>
    ''' When True, GetData queries with an empty user, so the LIKE pattern becomes '%' and matches
    ''' every non-null Username.
    ''' </summary>
    Private showAllUsers As Boolean = False

    ''' <summary>
    ''' Sentinel matching the '2000-01-01' literal the queries treat as an open end; null EndDate
    ''' values are replaced with it.
    ''' </summary>
    Private nullDate As Date = Date.Parse("2000-01-01")

    Private lastUpdate As Date

    ''' <summary>
    ''' User last passed to GetData; Refresh reuses it.
    ''' </summary>
    Private currentUser As String = "%"
    Private currentWeekEnding As Date
    ''' <summary>
    ''' Default sort, used whenever GetData receives an empty order string or one that IsOrderByList
    ''' rejects.
    ''' </summary>
    Private orderBy As String = "Contracts2.CompanyName ASC, Contacts.DisplayName ASC"

    Private queryString0 As String = "SELECT Contracts2.ContractId, Contacts.ContactId, Contracts2.CompanyName, Contacts.DisplayName, Contracts2.Description, Contracts2.SiteName, Contracts2.ContractType,Contracts2.StartDate, Contracts2.EndDate, Contracts2.ShiftTimes, Contracts2.PayRate, Contracts2.ChargeRate, Contracts2.Shift, Contracts2.ShiftId, Contracts2.ParentContract,  "
    Private querystring1 As String = "WorkMon, WorkTue, WorkWed, WorkThu, WorkFri, WorkSat, WorkSun, Contracts2.Username, Contracts2.SiteReference, Contacts.LastName, Contracts2.Segment, COntracts2.WorkHours, Contracts2.EstimatedValue, Contracts2.PayPlan, Contracts2.IsExtension "
    Private queryString2 As String = "FROM Contracts2 INNER JOIN "
    Private querystring3 As String = "Contacts ON Contracts2.OperativeId = Contacts.ContactId  "

    ''' <summary>
    ''' {0} is the week end, {1} the week start six days earlier, {2} the user prefix and {3} the
    ''' sort. A contract is kept if it starts by the end of the last day and ends on or after the
    ''' first day, or has no end. With a Sunday week end, {1} is the Monday before, so a contract
    ''' that ended that Monday still appears.
    ''' </summary>
    Private querystring4 As String = "WHERE  (Contracts2.StartDate <= '{0}T23:59:59') AND (EndDate = '2000-01-01' OR EndDate is Null OR EndDate >= '{1}T00:00:00') AND (Contracts2.Username LIKE '{2}%') Order By {3} "

    Private query As New Text.StringBuilder

    ''' <summary>
    ''' Same overlap test for availability rows: {0} is the week end and {1} the week start.
    ''' </summary>
    Private availData As String = "Select * From Availability Where (StartDate <= '{0}T23:59:59') AND (EndDate = '2000-01-01' OR EndDate is Null OR EndDate >= '{1}T00:00:00')"

    ''' <summary>
    ''' Fetches every rate change starting on or before the week's last day; GetContracts picks the
    ''' one that applies to each contract.
    ''' </summary>
    Private sqlRateInstances As String = "Select RateInstanceId, ContractId, StartDate, ChargeRate, PayRate From RateInstances where StartDate<='{0}T23:59:59' "

    ''' <summary>
    ''' Takes effect at the next GetData or Refresh.
    ''' </summary>
    Public WriteOnly Property AllUsers As Boolean
        Set(value As Boolean)
            showAllUsers = value
        End Set
    End Property

    ''' <summary>
    ''' Assembles the query template once; GetData fills its placeholders on each load.
    ''' </summary>
    Public Sub New()
        query.Append(queryString0)
        query.Append(querystring1)
        query.Append(queryString2)
        query.Append(querystring3)
        query.Append(querystring4)
        lastUpdate = Date.Today
    End Sub

    Public ReadOnly Property WeekViewData As BindingList(Of WeekViewObj)
        Get
            Return WeekViewItems
        End Get
    End Property

    Public Property Controller As Controller
        Get
            Return Controller1
        End Get
        Set
            Controller1 = Value
        End Set
    End Property

    Public ReadOnly Property CurrentWeekEnd As Date
        Get
            Return currentWeekEnding
        End Get
    End Property

    ''' <summary>
    ''' Doubles each single quote, so text formatted inside a '...' literal stays a single literal;
    ''' Nothing is returned unchanged.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Accepts a comma-separated list in which each term is a dotted chain of plain or bracketed
    ''' identifiers with an optional ASC or DESC, case-insensitively. "Contacts.DisplayName DESC,
    ''' [Site Name]" passes. "Name; x" fails on the semicolon, and a trailing comma fails because
    ''' its empty term matches nothing.
    ''' </summary>
    Private Function IsOrderByList(ByVal value As String) As Boolean
        Const identifier As String = "(?:\[[^\]]+\]|[A-Za-z_][A-Za-z0-9_]*)"
        Dim pattern As String = "^" & identifier & "(?:\." & identifier & ")*(?:\s+(?:ASC|DESC))?$"
        For Each term As String In value.Split(","c)
            If Not Regex.IsMatch(term.Trim(), pattern, RegexOptions.IgnoreCase) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Reloads the week. The step order matters. AddTimeWorked needs the items, GetContracts looks
    ''' up operatives built by GetOperatives, and GetAvailability finds bookings in
    ''' operative.NewContracts. An empty or rejected order string falls back to orderBy. Errors are
    ''' shown, not rethrown.
    ''' </summary>
    Public Sub GetData(ByVal user As String, ByVal weekEnding As Date, ByVal orderByString As String)
        RSObjectModel.Application.ShowStatus(Me, "")
        Cursor.Current = Cursors.WaitCursor
        ' Stored before AllUsers can blank the user, so Refresh keeps the original value.
        currentUser = user
        currentWeekEnding = weekEnding
        Dim order As String = orderBy
        If Not String.IsNullOrEmpty(orderByString) AndAlso IsOrderByList(orderByString) Then order = orderByString
        If showAllUsers Then user = ""

        Try
            ' Cleared before querying, so a failed query leaves the grid empty.
            WeekViewItems.Clear()
            Dim dt As System.Data.DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(
                String.Format(query.ToString, weekEnding.ToString("yyyy-MM-dd"),
                weekEnding.AddDays(-6).ToString("yyyy-MM-dd"), SqlText(user), order))

            ' Rate changes are loaded here for GetContracts, which runs later in the same Try.
            dtRateInstances = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sqlRateInstances, weekEnding.ToString("yyyy-MM-dd")))

            Dim item As WeekViewObj = Nothing

            For Each row As DataRow In dt.Rows
                item = New WeekViewObj
                item.ContractId = row.Item("ContractId").ToString
                item.ParentContract = row.Item("ParentContract").ToString
                item.Company = row.Item("CompanyName").ToString
                item.Operative = row.Item("DisplayName").ToString
                item.OperativeId = row.Item("ContactId").ToString
                item.Role = row.Item("Description").ToString
                item.Site = row.Item("SiteName").ToString
                item.ContractType = row.Item("ContractType").ToString
                item.StartDate = CDate(row.Item("StartDate"))
                ' Writes nullDate back into the row so CDate never sees DBNull.
                If row.IsNull("EndDate") Then row.Item("EndDate") = nullDate
                item.EndDate = CDate(row.Item("EndDate"))
                item.Shift = row.Item("Shift").ToString
                item.ShiftId = row.Item("ShiftId").ToString
                item.ShiftHours = row.Item("ShiftTimes").ToString
                ' Null rates become 0 here; GetContracts may overwrite them with a rate change.
                If row.IsNull("PayRate") Then row.Item("PayRate") = 0.0
                If row.IsNull("ChargeRate") Then row.Item("ChargeRate") = 0.0
                item.PayRate = CDec(row.Item("PayRate"))
                item.ChargeRate = CDec(row.Item("ChargeRate"))
                item.LastName = row.Item("LastName").ToString
                item.UserName = row.Item("Username").ToString
                item.InvoiceGrp = row.Item("Segment").ToString
                ' IsExtension drives IsLocked, which DeleteContract checks before allowing a
                ' delete.
                If row.IsNull("IsExtension") Then
                    item.IsLocked = False
                Else
                    item.IsLocked = CBool(row.Item("IsExtension"))
                End If

                If row.IsNull("EstimatedValue") Then
                    item.EstimatedValue = 0D
                Else
                    ' TryParse sets EstimatedValue to 0 when the text can't be parsed.
                    Decimal.TryParse(row.Item("EstimatedValue").ToString, item.EstimatedValue)
                End If
                If row.IsNull("PayPlan") Then
                    item.PayPlan = 0
                Else
                    item.PayPlan = CInt(row.Item("PayPlan"))
                End If

                ' Each null work-day flag becomes False; GetAvailability uses these flags to
                ' decide which dates of a range to add.
                If row.IsNull("WorkMon") Then
                    item.WorkMon = False
                Else
                    item.WorkMon = CBool(row.Item("WorkMon"))
                End If

                If row.IsNull("WorkTue") Then
                    item.WorkTue = False
                Else
                    item.WorkTue = CBool(row.Item("WorkTue"))
                End If

                If row.IsNull("WorkWed") Then
                    item.WorkWed = False
                Else
                    item.WorkWed = CBool(row.Item("WorkWed"))
                End If

                If row.IsNull("WorkThu") Then
                    item.WorkThu = False
                Else
                    item.WorkThu = CBool(row.Item("WorkThu"))
                End If

                If row.IsNull("WorkFri") Then
                    item.WorkFri = False
                Else
                    item.WorkFri = CBool(row.Item("WorkFri"))
                End If

                If row.IsNull("WorkSat") Then
                    item.WorkSat = False
                Else
                    item.WorkSat = CBool(row.Item("WorkSat"))
                End If

                If row.IsNull("WorkSun") Then
                    item.WorkSun = False
                Else
                    item.WorkSun = CBool(row.Item("WorkSun"))
                End If

                WeekViewItems.Add(item)
            Next
            AddTimeWorked(weekEnding)
            GetOperatives(user)
            GetContracts()
            GetAvailability(weekEnding)
            ' Disposed only after GetContracts has filtered it.
            dtRateInstances.Dispose()
            RaiseEvent WeekViewDataReady()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Passing "" fails the order check, so a refresh always uses the default sort. lastUpdate is
    ''' stamped even when GetData showed an error, because GetData catches its own exceptions.
    ''' </summary>
    Public Sub Refresh()
        GetData(currentUser, currentWeekEnding, "")
        lastUpdate = Date.Now
    End Sub

    ''' <summary>
    ''' Fills the Mon–Sun units of loaded rows from TimeRegister entries, from the week start at
    ''' 00:00 to just before 23:59:59 on the week end. Entries for contracts not in the list, and
    ''' entries with null units, are skipped. A second entry on the same weekday for the same
    ''' contract overwrites the first.
    ''' </summary>
    Private Sub AddTimeWorked(ByVal weekEnding As Date)
        Dim sqlTimeWorked As String = "Select * from TimeRegister Where (TimeRegister.StartTime >= '{0}T00:00:00') AND (TimeRegister.StartTime < '{1}T23:59:59')"

        Dim dt As System.Data.DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sqlTimeWorked, weekEnding.AddDays(-6).ToString("yyyy-MM-dd"), weekEnding.ToString("yyyy-MM-dd")))

        Dim item As WeekViewObj

        For Each row As DataRow In dt.Rows
            item = GetContractItem(row.Item("ContractId").ToString)
            If item IsNot Nothing Then
                If row.IsNull("UnitsWorked") Then Continue For
                Dim units As Decimal = CDec(row.Item("UnitsWorked"))
                Dim startTime As Date = CDate(row.Item("StartTime"))

                ' The entry's weekday picks the cell; an entry starting on a Wednesday sets Wed.
                Select Case startTime.DayOfWeek
                    Case DayOfWeek.Monday
                        item.Mon = units
                    Case DayOfWeek.Tuesday
                        item.Tue = units
                    Case DayOfWeek.Wednesday
                        item.Wed = units
                    Case DayOfWeek.Thursday
                        item.Thu = units
                    Case DayOfWeek.Friday
                        item.Fri = units
                    Case DayOfWeek.Saturday
                        item.Sat = units
                    Case DayOfWeek.Sunday
                        item.Sun = units
                    Case Else
                        Continue For
                End Select
            End If
        Next
        dt.Dispose()
    End Sub

    ''' <summary>
    ''' Linear search that returns the first row with this id, or Nothing when the week has none.
    ''' </summary>
    Private Function GetContractItem(ByVal contractId As String) As WeekViewObj
        For Each row As WeekViewObj In WeekViewItems
            If String.Equals(row.ContractId, contractId) Then Return row
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Creates one Operative per distinct OperativeId, in list order, taking the display name from
    ''' the first row seen.
    ''' </summary>
    Private Sub GetOperatives(ByVal userName As String)
        Dim item As Operative
        Try
            Operatives.Clear()
            For Each row As WeekViewObj In WeekViewItems
                ' A lookup that returns Nothing is taken to mean the operative hasn't been added
                ' yet.
                If Operatives.Item(row.OperativeId) Is Nothing Then
                    item = New Operative
                    item.OperativeId = row.OperativeId
                    item.DisplayName = row.Operative
                    Operatives.Add(item)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("Get Operatives " & ex.ToString)
        End Try
    End Sub

    Private Sub GetContracts()
        Try
            Dim dvRateInstances As DataView = Nothing
            dvRateInstances = New DataView(dtRateInstances)
            For Each item As WeekViewObj In WeekViewItems
                Dim operative As Operative = Operatives.Item(item.OperativeId)

                If operative IsNot Nothing Then
                    ' Clearing the filter makes Count reflect the whole rate table; when the table
                    ' is empty, each row keeps the rates read from Contracts2.
                    dvRateInstances.RowFilter = ""

                    If dvRateInstances.Count > 0 Then
                        dvRateInstances.RowFilter = String.Format("ContractId='{0}'", item.ContractId)
                        ' Rows run in ascending start order, and each one starting before
                        ' currentWeekEnding overwrites the rates, so the latest such change wins.
                        ' Example: changes starting eight and two weeks before the week end with
                        ' pay 10 and 12 are both applied in turn, leaving 12. A change dated
                        ' exactly at the week end's midnight passes the query but not this test.
                        dvRateInstances.Sort = "StartDate ASC"

                        For Each row As DataRowView In dvRateInstances
                            If CDate(row.Item("StartDate")).CompareTo(currentWeekEnding) < 0 Then
                                ' Null rates are written back as 0 into the table row before
                                ' conversion.
                                If row.Row.IsNull("ChargeRate") Then
                                    row.Item("ChargeRate") = 0.0
                                End If
                                If row.Row.IsNull("PayRate") Then
                                    row.Item("PayRate") = 0.0
                                End If
                                item.ChargeRate = CDec(row.Item("ChargeRate"))
                                item.PayRate = CDec(row.Item("PayRate"))
                            End If
                        Next
                    End If
                    ' Operatives was built from this same list, so each row is added under its own
                    ' operative.
                    operative.NewContracts.Add(item)
                End If
            Next
            dvRateInstances.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Turns availability rows into Day entries on operatives or on their contract rows, according
    ''' to AllocatedTo.
    ''' </summary>
    Private Sub GetAvailability(ByVal weekending As Date)
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim dt As DataTable = RSObjectModel.Application.DataService.DataServer.
                SQLQuery(String.Format(availData, weekending.ToString("yyyy-MM-dd"),
                weekending.AddDays(-6).ToString("yyyy-MM-dd")))

            ' Exit Sub inside the Try still runs the Finally, which restores the cursor.
            If dt.Rows.Count = 0 Then Exit Sub
            Dim day As Day = Nothing
            Dim operative As Operative
            Dim contract As WeekViewObj
            For Each row As DataRow In dt.Rows
                ' Rows missing either column are skipped, as are rows whose operative has no
                ' contract loaded this week.
                If row.IsNull("AllocatedTo") OrElse row.IsNull("OperativeId") Then Continue For
                operative = Operatives.Item(row("OperativeId").ToString)
                If operative Is Nothing Then Continue For
                day = New Day
                day.OperativeId = row("OperativeId").ToString
                day.Descriptor = row("Designator").ToString
                day.DayDate = CDate(row.Item("StartDate")).Date

                ' 0 adds the day to the operative's Personal list, 1 adds a single day to the
                ' matching contract row, and 2 expands a date range onto that row; other values
                ' are ignored.
                Select Case CInt(row.Item("AllocatedTo"))
                    Case 0
                        operative.Personal.Add(day)
                    Case 1
                        contract = operative.NewContracts.Find(Function(p) p.ContractId = row("ContractId").ToString)
                        If contract Is Nothing Then Continue For
                        day.ContractId = row("ContractId").ToString
                        contract.Days.Add(day)
                    Case 2
                        ' A range needs a real start; a null or sentinel start is skipped.
                        If row.IsNull("StartDate") Then Continue For
                        If CDate(row.Item("StartDate")) = nullDate Then Continue For
                        contract = operative.NewContracts.Find(Function(p) p.ContractId = row("ContractId").ToString)

                        If contract IsNot Nothing Then
                            Dim endDate As Date
                            Dim dteAvailability As Date = CDate(row.Item("StartDate")).Date
                            ' An open end (null or sentinel) stops the range seven days after the
                            ' week end.
                            If row.IsNull("EndDate") Then
                                endDate = weekending.Date.AddDays(7)
                            Else
                                If CDate(row.Item("EndDate")) = nullDate Then
                                    endDate = weekending.Date.AddDays(7)
                                Else
                                    endDate = CDate(row.Item("EndDate"))
                                End If
                            End If

                            ' Dates are not clipped to the week. Example: a range starting the
                            ' Wednesday before a Sunday week end, with an open end, on a
                            ' Monday–Friday contract adds Wed, Thu and Fri, then Monday to Friday
                            ' of the following week: eight days. A range starting months earlier
                            ' adds every flagged date since then.
                            While dteAvailability <= endDate
                                Dim addAvail As Boolean = False
                                Select Case dteAvailability.DayOfWeek
                                    Case DayOfWeek.Monday
                                        If contract.WorkMon Then addAvail = True
                                    Case DayOfWeek.Tuesday
                                        If contract.WorkTue Then addAvail = True
                                    Case DayOfWeek.Wednesday
                                        If contract.WorkWed Then addAvail = True
                                    Case DayOfWeek.Thursday
                                        If contract.WorkThu Then addAvail = True
                                    Case DayOfWeek.Friday
                                        If contract.WorkFri Then addAvail = True
                                    Case DayOfWeek.Saturday
                                        If contract.WorkSat Then addAvail = True
                                    Case DayOfWeek.Sunday
                                        If contract.WorkSun Then addAvail = True
                                    Case Else
                                        addAvail = True
                                End Select
                                If addAvail = True Then
                                    day = New Day
                                    day.OperativeId = CStr(row("OperativeId"))
                                    day.Descriptor = row("Designator").ToString
                                    day.DayDate = dteAvailability.Date
                                    day.ContractId = CStr(row("ContractId"))
                                    ' The row's first column becomes the AvailabilityId.
                                    day.AvailabilityId = CStr(row.Item(0))
                                    contract.Days.Add(day)
                                End If
                                dteAvailability = dteAvailability.AddDays(1)
                            End While
                        End If
                End Select
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns the ShiftHours of the first row with this id, or "" when none is loaded.
    ''' </summary>
    Public Function GetHours(ByVal contractId As String) As String
        For Each item As WeekViewObj In WeekViewItems
            If String.Equals(item.ContractId, contractId) Then Return item.ShiftHours
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Deletes a booking after a confirmation prompt, removing its row and its Contracts2,
    ''' Availability and TimeRegister records.
    ''' </summary>
    Public Sub DeleteContract(ByVal Id As String)

        Dim sqlDeleteContract As String = "Delete From Contracts2 Where ContractId = '{0}'"
        Dim sqlDeleteAvailability As String = "Delete From Availability Where ContractId= '{0}'"
        Dim sqlDeleteTimeWorked As String = "Delete from TimeRegister Where ContractId = '{0}'"

        Dim item As WeekViewObj = Nothing

        For Each item In WeekViewItems
            If item.ContractId = Id Then
                ' Locked rows can only be deleted when the settings mark the user as an
                ' administrator.
                If item.IsLocked AndAlso Not RSObjectModel.Application.Settings.IsAdministrator Then
                    MessageBox.Show("This booking is locked. You do not have to permission to delete it")
                    Exit Sub
                End If

                ' The second button (No) is the default, so pressing Enter cancels.
                Dim ret As DialogResult = MessageBox.Show("Are you sure you want to delete the booking with " & item.Company, "Delete Booking", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If ret = DialogResult.No Then
                    Exit Sub
                Else
                    Exit For
                End If
            End If
        Next

        ' If nothing matched, item holds the last row visited, or Nothing for an empty list, so
        ' the id is checked again.
        If item Is Nothing OrElse item.ContractId <> Id Then Exit Sub
        ' The row leaves the list first; the three deletes then remove the contract, its
        ' availability and its time entries by id.
        WeekViewItems.Remove(item)
        RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(sqlDeleteContract, SqlText(Id)))
        RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(sqlDeleteAvailability, SqlText(Id)))
        RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(sqlDeleteTimeWorked, SqlText(Id)))

    End Sub

    ''' <summary>
    ''' Replaces the units for one contract on one date. Returns True once both statements ran, and
    ''' False if the contract isn't loaded or an error was shown.
    ''' </summary>
    Public Function ValueChanged(ByVal cellDate As Date, ByVal contractId As String, ByVal value As Object) As Boolean
        Try
            Dim timeItem As WeekViewObj = Nothing
            For Each row As WeekViewObj In WeekViewItems
                If String.Equals(row.ContractId, contractId) Then
                    timeItem = row
                    Exit For
                End If
            Next
            If timeItem Is Nothing Then Return False
            Cursor.Current = Cursors.WaitCursor

            Dim operativeId As String = timeItem.OperativeId

            ' The delete clears any entry at midnight of that date for the operative and contract,
            ' so the insert that follows leaves a single entry there.
            RSObjectModel.Application.
                DataService.Datasave.SQLNonQuery(String.Format("Delete From TimeRegister Where OperativeId ='{0}' AND StartTime='{1}T00:00:00' AND ContractId='{2}'", SqlText(operativeId), cellDate.ToString("yyyy-MM-dd"), SqlText(contractId)))

            ' InvariantCulture keeps '.' as the decimal separator in the numbers. The rates come
            ' from the row as set by GetContracts. DBNull.Value formats as empty text, so RateId
            ' is stored as ''. The new key comes from Factory.GetStringKey.
            RSObjectModel.Application.
                DataService.Datasave.SQLNonQuery(String.Format(System.Globalization.CultureInfo.InvariantCulture, "Insert Into TimeRegister(RegisterId,OperativeId,ContractId,StartTime,UnitsWorked, PayRate, ChargeRate, AllocateTimeTo, RateId) Values('{0}','{1}','{2}','{3}',{4},{5},{6},0,'{7}')",
                RSObjectModel.Application.Factory.GetStringKey(),
                SqlText(operativeId), SqlText(contractId), cellDate.ToString("yyyy-MM-dd"), CDec(value), timeItem.PayRate, timeItem.ChargeRate, DBNull.Value))
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Sums (ChargeRate − PayRate) × EstimatedValue × days for top-level rows with a non-zero
    ''' estimate; any error shows a message and returns 0.
    ''' </summary>
    Public Function CalculateGrossMargin() As Decimal
        Try
            Dim totalGrossMargin As Decimal = 0.0

            For Each contract As WeekViewObj In WeekViewData
                If String.IsNullOrEmpty(contract.ParentContract) Then
                    If contract.EstimatedValue <> 0 Then
                        Dim numDays As Integer = 0
                        For Each day As Day In contract.Days
                            ' Only days inside the loaded week count, since range expansion can
                            ' add dates outside it.
                            If day.DayDate <= currentWeekEnding And day.DayDate >= currentWeekEnding.AddDays(-6) Then numDays += 1
                        Next
                        Dim grossMargin As Decimal = contract.ChargeRate - contract.PayRate
                        ' Negative margins are left out. Example: charge 20, pay 15, estimate 8, 5
                        ' days gives 5 × 8 × 5 = 200.
                        If grossMargin >= 0 Then
                            totalGrossMargin += grossMargin * contract.EstimatedValue * numDays
                        End If
                    End If
                End If
            Next
            Return totalGrossMargin
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return 0.0
    End Function

    Public Sub UpdateCyfeDashboard(ByVal grossMargin As Decimal)
        Dim dbSettings As DataRow() = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Services").Select("ServiceType=36 AND ItemValue1='grossmargin'")
        If dbSettings.Length > 0 Then
            Dim json As New Text.StringBuilder
            json.Append("{!data!:[{!Date!:")
            json.Append("!" & currentWeekEnding.ToString("yyyyMMdd") & "!,")
            json.Append("!XXX!: !" & grossMargin.ToString("f2") & "!}],!onduplicate!:{!XXX!: !replace!}}")
            json.ToString().Replace("!", """").Replace("XXX", dbSettings(0).Item("Description").ToString)
        End If
    End Sub

    ''' <summary>
    ''' Opens the RateChange dialog modally for the row with this id and does nothing when no row
    ''' matches; the list is not reloaded afterwards.
    ''' </summary>
    Public Sub ChangeRates(ByVal Id As String)
        Dim item As WeekViewObj = GetContractItem(Id)
        If item IsNot Nothing Then
            Dim rc As New RateChange(item)
            rc.ShowDialog()
            rc.Dispose()

        End If
    End Sub


End Class
