' Builds an in-memory list of calendar day entries for one operative over a date window, and
' writes booking and availability changes straight to the database with SQL. GetCalendarData must
' run first: it records the window and operative, has CalendarDataSource load availability and
' contract rows, and expands them into CalendarDayDetails. The other public methods read that
' cached list and CDS data, then issue inserts, deletes or updates. The cached list is not updated
' after a write, so callers reload with GetCalendarData to see the change. Every change that
' touches a contract checks controller.IsContractLocked first and stops on a locked one.
Imports RSObjectModel.Application

Public Class CalendarModel

#Region " Declarations "
    ''' <summary>
    ''' The list is rebuilt in place on each load, so a reference taken from CalendarDaysList keeps
    ''' pointing at the current contents.
    ''' </summary>
    Private calendarDays As New List(Of CalendarDayDetails) ' this holds the items to be displayed on the screen, will be populated from avail and contract data
    ''' <summary>
    ''' Set by GetCalendarData and used by AddAvailabilityItem, so an insert made before any load
    ''' writes an empty operative.
    ''' </summary>
    Private operativeId As String
    ''' <summary>
    ''' ProcessPeriodAvailability uses these to clip period bookings to the visible window.
    ''' </summary>
    Private calendarStartDate, calendarEndDate As Date ' set the current limits of the data
    Private CDS As New CalendarDataSource
    ''' <summary>
    ''' Taken from the global controller when the model is created; used only for contract lock
    ''' checks.
    ''' </summary>
    Private controller As Controller = GlobalVariables.ControllerObj
#End Region

#Region " New Properties "
    ReadOnly Property CalendarDaysList As List(Of CalendarDayDetails)
        Get
            Return calendarDays
        End Get
    End Property

    ''' <summary>
    ''' The raw availability rows from the last load, before expansion into day entries.
    ''' </summary>
    ReadOnly Property AvailabilityList As List(Of Availability)
        Get
            Return CDS.AvailabilityItems
        End Get
    End Property

#End Region

#Region " Data Input and Output "
    ''' <summary>
    ''' The fields are set before CDS loads because period expansion reads the window. The list is
    ''' cleared first so a reload does not duplicate entries. The caller gets the same list object
    ''' that CalendarDaysList exposes.
    ''' </summary>
    Function GetCalendarData(st As DateTime, en As DateTime, operId As String) As List(Of CalendarDayDetails) 'the arraylist now becomes a generic list of type calendar item Details
        operativeId = operId
        calendarStartDate = st ' capture the start and end dates
        calendarEndDate = en

        calendarDays.Clear() ' empty the current list

        CDS.GetCalendarData(st, en, operId) ' populate the Available and Contracts property
        CreateDayDetails() 'get the raw data into a more manageable form

        GetCalendarData = calendarDays
    End Function

    ''' <summary>
    ''' Matches only where DayDate equals dt exactly, so a dt carrying a time of day finds nothing
    ''' unless the stored day has the same time.
    ''' </summary>
    Function GetDayItems(dt As DateTime) As List(Of CalendarDayDetails)  'the arraylist now becomes a generic list of type calendar item Details
        Return calendarDays.FindAll(Function(p) p.DayDate = dt)
    End Function

    ''' <summary>
    ''' Each availability row yields at most one entry here, except period bookings, which can yield
    ''' one per worked day. An empty source leaves the list empty.
    ''' </summary>
    Private Sub CreateDayDetails()
        If CDS.AvailabilityItems.Count = 0 Then Exit Sub
        For Each avl As Availability In CDS.AvailabilityItems
            ' Matching ignores case and surrounding spaces, but booked entries are always stored
            ' as "Booked". Other designators keep their original text and get no company name.
            Select Case avl.Designator.ToLower.Trim
                Case "booked"
                    ProcessBooking(avl)
                Case Else
                    Dim c As New CalendarDayDetails(avl.StartDate, avl.Designator, "", avl.AvailabilityId)
                    calendarDays.Add(c)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' AllocatedTo 1 means one row per booked day, and 2 means one row covering a period. Any
    ''' exception is caught and shown with the AvailabilityId, and no entry is added for that row.
    ''' </summary>
    Private Sub ProcessBooking(item As Availability)
        Dim strCompany As String = ""
        Try
            Select Case item.AllocatedTo
                Case 1 ' a day booking
                    ' The company name comes from the first contract item with the same CompanyId.
                    ' If none matches, the resulting exception skips this day.
                    strCompany = CDS.ContractItems.Find(Function(p) p.CompanyId = item.CompanyId).CompanyName.ToString
                    Dim calItem As New CalendarDayDetails(item.StartDate, "Booked", strCompany, item.AvailabilityId)
                    'now capture the other important data
                    Dim contract = CDS.ContractItems.Find(Function(p) p.ContractId = item.ContractId)
                    ' Without a matching contract the entry keeps its default work-day flags,
                    ' shift and role, but it is still added.
                    If contract IsNot Nothing Then
                        calItem.WorkMon = contract.WorkMon
                        calItem.WorkTue = contract.WorkTue
                        calItem.WorkWed = contract.WorkWed
                        calItem.WorkThu = contract.WorkThu
                        calItem.WorkFri = contract.WorkFri
                        calItem.WorkSat = contract.WorkSat
                        calItem.WorkSun = contract.WorkSun
                        calItem.Shift = contract.Shift.ToString
                        calItem.Role = contract.Role.ToString
                    End If
                    calItem.ContractId = item.ContractId.ToString
                    calItem.CompanyId = item.CompanyId.ToString
                    'end of getting other data
                    calendarDays.Add(calItem)
                    'next item
                Case 2 ' a period booking
                    ProcessPeriodAvailability(item)

                Case Else
                    MessageBox.Show("Invalid booking AllocatedTo " & strCompany) 'if we get here then there is an issue with the data
            End Select

        Catch ex As Exception
            MessageBox.Show(item.AvailabilityId & " " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Clips the booking to the calendar window. Example: with a window of 1–31 March, a booking
    ''' from 20 Feb to 10 Mar gives srd = 1 Mar and erd = 10 Mar. A booking starting after 31 Mar
    ''' adds nothing. A booking ending before 1 Mar gives erd earlier than srd, so the loop never
    ''' runs.
    ''' </summary>
    Private Sub ProcessPeriodAvailability(item As Availability)
        Dim srd As Date = Nothing
        Dim erd As Date = Nothing

        If item.StartDate.Date < calendarStartDate.Date Then
            srd = calendarStartDate.Date
        ElseIf item.StartDate.Date > calendarEndDate.Date Then
            Exit Sub
        Else
            srd = item.StartDate.Date
        End If

        'cater for open ended avail dates
        If item.EndDate.Date = Date.Parse("2000-01-01").Date Then
            erd = calendarEndDate
        ElseIf item.EndDate.Date <= calendarEndDate.Date Then
            erd = item.EndDate.Date
        Else
            erd = calendarEndDate
        End If

        Dim crd As Date = srd
        Dim contract As CalendarContract = Nothing
        Dim strCompany As String = ""
        Dim cal As CalendarDayDetails = Nothing
        Try
            contract = CDS.ContractItems.Find(Function(p) p.ContractId = item.ContractId) ' get the matching contract record
            ' A period booking with no matching contract produces no day entries.
            If contract Is Nothing Then Exit Sub

            ' Days the contract does not work are skipped. Example: with WorkSat and WorkSun
            ' False, a Friday-to-Monday period yields entries only for Friday and Monday.
            Do While crd.Date <= erd.Date
                If crd.DayOfWeek = DayOfWeek.Monday AndAlso contract.WorkMon = False Then
                    crd = crd.AddDays(1)
                    Continue Do
                End If

                If crd.DayOfWeek = DayOfWeek.Tuesday AndAlso contract.WorkTue = False Then
                    crd = crd.AddDays(1)
                    Continue Do
                End If

                If crd.DayOfWeek = DayOfWeek.Wednesday AndAlso contract.WorkWed = False Then
                    crd = crd.AddDays(1)
                    Continue Do
                End If

                If crd.DayOfWeek = DayOfWeek.Thursday AndAlso contract.WorkThu = False Then
                    crd = crd.AddDays(1)
                    Continue Do
                End If

                If crd.DayOfWeek = DayOfWeek.Friday AndAlso contract.WorkFri = False Then
                    crd = crd.AddDays(1)
                    Continue Do
                End If

                If crd.DayOfWeek = DayOfWeek.Saturday AndAlso contract.WorkSat = False Then
                    crd = crd.AddDays(1)
                    Continue Do
                End If

                If crd.DayOfWeek = DayOfWeek.Sunday AndAlso contract.WorkSun = False Then
                    crd = crd.AddDays(1)
                    Continue Do
                End If

                ' The company lookup repeats for every worked day, and an empty name is shown as
                ' "Not Known".
                strCompany = CDS.ContractItems.Find(Function(p) p.CompanyId = item.CompanyId).CompanyName
                If String.IsNullOrEmpty(strCompany) Then strCompany = "Not Known"
                cal = New CalendarDayDetails(crd, "Booked", strCompany, item.AvailabilityId)
                cal.ContractId = item.ContractId
                cal.CompanyId = item.CompanyId
                cal.Role = contract.Role
                cal.Shift = contract.Shift
                calendarDays.Add(cal)
                crd = crd.AddDays(1)
            Loop ' keep going until loop 'crd goes beyond the end date
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

#End Region

#Region " Booking Changes "

#Region " Adding Availability "
    ''' <summary>
    ''' Any non-booking entries already cached for that day are deleted from the database first, so
    ''' a day holds one availability marker plus any bookings.
    ''' </summary>
    Sub AddAvailabilityItem(dt As Date, designator As String)
        Dim strSql As String
        ClearNonBookingsByDate(dt) 'remove any held nonBooking data

        Try
            Cursor.Current = Cursors.WaitCursor
            ' The new row has empty ContractId and CompanyId and AllocatedTo 0. On reload it
            ' therefore becomes a plain day entry, unless its designator is "booked".
            strSql = "Insert Into Availability (AvailabilityId, Designator, ContactId, OperativeId, StartDate, EndDate, ContractId, CompanyId, PositionsCount, AllocatedTo) 
                                                      Values('{0}','{1}','{2}','{3}','{4}','{5}','','',0,0)"
            ' ContactId and OperativeId both receive the current operative. StartDate gets a
            ' date-only string and EndDate the same day at midnight.
            strSql = String.Format(strSql, Factory.GetStringKey, SqlText(designator), SqlText(operativeId), SqlText(operativeId), dt.ToString("yyyy-MM-dd"), dt.ToString("yyyy-MM-ddT00:00:00"))
            DataService.Datasave.SQLNonQuery(strSql)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

#End Region

#Region " Adding / Deleting Booking "
    ''' <summary>
    ''' Copies the contact, contract, company and positions count from an existing cached
    ''' availability row into a new single-day booking (AllocatedTo 1) for dt. If availId is not in
    ''' the cache, the exception is caught and shown, and nothing is inserted.
    ''' </summary>
    Sub CreateBooking(dt As Date, availId As String, operativeId As String)

        Dim avail As Availability = CDS.AvailabilityItems.Find(Function(p) p.AvailabilityId = availId)

        Dim strKey As String = Factory.GetStringKey
        Try
            Dim strSql As String = "Insert Into Availability (AvailabilityId, DateAvailable, Designator, ContactId, OperativeId, StartDate,EndDate,AllocatedTo, ContractId, CompanyId, PositionsCount) Values('{0}', '{1}','Booked','{2}','{3}','{4}','{5}',{6},'{7}','{8}', {9})"
            strSql = String.Format(strSql, strKey, dt.ToString("yyyy-MM-ddT00:00:00"), SqlText(avail.ContactId), SqlText(operativeId), dt.ToString("yyyy-MM-ddT00:00:00"), dt.ToString("yyyy-MM-ddT00:00:00"), 1, SqlText(avail.ContractId), SqlText(avail.CompanyId), avail.PositionsCount.ToString)
            DataService.Datasave.SQLNonQuery(strSql)
        Catch ex As Exception
            MessageBox.Show(ex.ToString) ' this creates the booking ready to be populated by weekcalendar
        End Try
    End Sub
#End Region

#Region " Deleting Availability "
    ''' <summary>
    ''' Uses the cached day entries, not a fresh query, so it only deletes rows seen at the last
    ''' load. The comparison with "Booked" is case-sensitive, and matching rows are kept.
    ''' </summary>
    Sub ClearNonBookingsByDate(dt As Date)
        Const strDeleteAvailItem = "Delete From Availability where AvailabilityId='{0}'"

        Dim items As List(Of CalendarDayDetails)
        Try
            Cursor.Current = Cursors.WaitCursor
            items = Me.GetDayItems(dt)
            For Each item As CalendarDayDetails In items
                If Not String.Equals(item.Designator, "Booked") Then
                    DataService.Datasave.SQLNonQuery(String.Format(strDeleteAvailItem, SqlText(item.AvailabilityId)))
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Deletion order is rates and time register, then availability rows, then the contract header.
    ''' A locked contract stops the whole method, including any later bookings on the same day.
    ''' Declining the prompt only skips that one booking.
    ''' </summary>
    Sub DeleteBooking(dt As Date)
        Dim booking As List(Of CalendarDayDetails) = Me.GetDayItems(dt)
        Dim strCompany As String
        For Each line As CalendarDayDetails In booking
            strCompany = line.CompanyName
            If String.Equals(line.Designator, "Booked") Then ' stops blanks deleting
                If MessageBox.Show("Are you sure you want to delete the booking with " & strCompany & "?", "Delete Booking", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = vbNo Then Continue For
                If controller.IsContractLocked(line.ContractId) Then
                    MessageBox.Show("This booking is locked. You cannot delete it.")
                    Exit Sub
                End If
                Try
                    DeleteTimeAndRateRecords(line.ContractId) ' delete the lines in linked tables
                    DeleteAvailabilityRecords(line) ' delete the lines in the avail table which is the base table
                Catch
                    Exit Sub
                End Try
                DeleteContract(line.ContractId) ' last of all delete the contract header record
            End If
        Next

    End Sub

    ''' <summary>
    ''' Errors are shown and then rethrown so DeleteBooking can stop before removing the contract.
    ''' </summary>
    Private Sub DeleteTimeAndRateRecords(contractId As String)
        Const strDeleteRates = "Delete From RateInstances Where ContractId='{0}'"
        Const strDeleteTimeRegister = "Delete From TimeRegister Where ContractId='{0}'"

        Try
            Cursor.Current = Cursors.WaitCursor
            DataService.Datasave.SQLNonQuery(String.Format(strDeleteRates, SqlText(contractId)))
            DataService.Datasave.SQLNonQuery(String.Format(strDeleteTimeRegister, SqlText(contractId)))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Removes every availability row of the contract, not only the selected day. An entry with no
    ''' ContractId deletes nothing.
    ''' </summary>
    Private Sub DeleteAvailabilityRecords(item As CalendarDayDetails)
        Const strDeleteAvail = "Delete From Availability Where ContractId = '{0}'"

        Try
            Cursor.Current = Cursors.WaitCursor
            If Not String.IsNullOrEmpty(item.ContractId) Then
                DataService.Datasave.SQLNonQuery(String.Format(strDeleteAvail, SqlText(item.ContractId)))
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Errors here are shown but not rethrown, so DeleteBooking finishes normally even if the
    ''' header delete fails.
    ''' </summary>
    Private Sub DeleteContract(contractId As String)
        Const strDeleteContract = "Delete From Contracts2 Where ContractId='{0}'"
        Const strDeleteRates = "Delete From RateInstances Where ContractId='{0}'"
        Try
            Cursor.Current = Cursors.WaitCursor
            DataService.Datasave.SQLNonQuery(String.Format(strDeleteContract, SqlText(contractId)))
            DataService.Datasave.SQLNonQuery(String.Format(strDeleteRates, SqlText(contractId)))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The prompt appears only when the day holds more than one booking. A single booking is
    ''' cancelled without asking.
    ''' </summary>
    Sub CancelDayBooking(dt As Date)
        Dim lines = calendarDays.FindAll(Function(p) p.DayDate = dt And p.Designator = "Booked")

        For Each line As CalendarDayDetails In lines
            If lines.Count > 1 Then
                If MessageBox.Show("Do you want to cancel the booking with " & line.CompanyName & "?", "Cancel Booking", MessageBoxButtons.YesNo) = DialogResult.No Then Continue For
            End If


            Dim avail As Availability = CDS.AvailabilityItems.Find(Function(v) v.AvailabilityId = line.AvailabilityId) ' get the relevant Avail Record
            If avail Is Nothing Then Continue For ' do not process further

            Dim contractId As String = avail.ContractId

            If controller.IsContractLocked(contractId) Then
                MessageBox.Show("This booking is locked. You cannot make changes.")
                Exit Sub
            End If

            ' Example for a day booking: a contract with rows on 3, 4 and 5 May, cancelled on 5
            ' May. The 5 May row is deleted, the descending query returns 4 May first, and that
            ' becomes the contract end date. If no rows remain, the end date is left unchanged.
            Select Case avail.AllocatedTo
                Case 1
                    'simply delete this availability record;
                    DeleteBookingById(avail.AvailabilityId) 'as a single day booking there is no further action
                    'need to remove the end date from the contract record
                    Dim strSql = "Select StartDate from Availability where ContractId='{0}' order by startDate DESC"
                    Dim ds As DataTable = DataService.DataServer.SQLQuery(String.Format(strSql, SqlText(contractId)))
                    If ds.Rows.Count <= 0 Then Continue For
                    Dim lastDate As Date = ds.Rows(0)(0)
                    UpdateContractEndDate(lastDate, avail)
                Case 2
                    ' A period whose start equals its end covers one day, so its row is simply
                    ' deleted. Exit Sub then skips any other bookings on that date.
                    If avail.StartDate = avail.EndDate Then
                        DeleteBookingById(avail.AvailabilityId)
                        Exit Sub
                    End If
                    Dim CB As New ChangeBooking(contractId) ' make the relevant changes to the contract record
                    CB.CancelSelectedDay(dt) 'change the end date of the contract to the selected date
            End Select

        Next

    End Sub

    Private Sub DeleteBookingById(availId As String)
        Const strDeleteBooking = "Delete From Availability Where AvailabilityId = '{0}'"
        Try
            Cursor.Current = Cursors.WaitCursor
            DataService.Datasave.SQLNonQuery(String.Format(strDeleteBooking, SqlText(availId)))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Only period bookings can be shortened here. A day booking shows a message and stops, leaving
    ''' its later day rows untouched.
    ''' </summary>
    Sub MakeLastDay(dt As Date)
        Dim lines = calendarDays.FindAll(Function(p) p.DayDate = dt And p.Designator = "Booked")

        For Each line As CalendarDayDetails In lines
            If lines.Count > 1 Then
                If MessageBox.Show("Do you want to amend the booking with " & line.CompanyName & "?", "Change Booking", MessageBoxButtons.YesNo) = DialogResult.No Then Continue For
            End If
            'Need to modify the details of the Contract Record
            Dim avail As Availability = CDS.AvailabilityItems.Find(Function(v) v.AvailabilityId = line.AvailabilityId) ' get the relevant Avail Record
            If avail Is Nothing Then Continue For ' do not process further

            Dim contractId As String = avail.ContractId

            If controller.IsContractLocked(contractId) Then
                MessageBox.Show("This booking is locked. You cannot make changes.")
                Exit Sub
            End If

            Select Case avail.AllocatedTo
                Case 1 ' single day
                    MessageBox.Show("Please manually cancel the future bookings")
                    Exit Sub
                Case 2 'periodic booking
                    Dim CB As New ChangeBooking(contractId) ' make the relevant changes to the contract record
                    CB.MakeLastDay(dt) 'change the end date of the contract to the selected date
            End Select

        Next

    End Sub

    ''' <summary>
    ''' Placeholders are not in order: {0} is the new end date, {1} the contract id and {2} today's
    ''' date, which goes into CurrentWeekend.
    ''' </summary>
    Sub UpdateContractEndDate(lastDate As DateTime, ByRef avail As Availability)
        Const strSetEndDateContract As String = "Update Contracts2 Set EndDate='{0}', CurrentWeekend='{2}' Where ContractId='{1}'"

        If controller.IsContractLocked(avail.ContractId) Then
            MessageBox.Show("This booking is locked. You cannot make changes.")
            Exit Sub
        End If
        'Need to modify the details of the Contract Record
        'going to change the end date to the selected date
        DataService.Datasave.SQLNonQuery(String.Format(strSetEndDateContract, lastDate.ToString("yyyy-MM-dd"), SqlText(avail.ContractId), Date.Today.ToString("yyyy-MM-dd")))
    End Sub

    ''' <summary>
    ''' Reads CompanyName from Contracts2 for the availability's contract id through
    ''' DataServer.GetItem.
    ''' </summary>
    Private Function GetCompanyFromAvail(ByRef avail As Availability) As String
        Return DataService.DataServer.GetItem("Contracts2", avail.ContractId, "CompanyName")
    End Function

    Sub UpdateContractStartDate(firstDate As DateTime, ByRef avail As Availability)
        Const strSetStartDateContract As String = "Update Contracts2 Set StartDate='{0}' Where ContractId='{1}'"

        If controller.IsContractLocked(avail.ContractId) Then
            MessageBox.Show("This booking is locked. You cannot make changes.")
            Exit Sub
        End If
        'Need to modify the details of the Contract Record
        'going to change the start date to the selected date
        DataService.Datasave.SQLNonQuery(String.Format(strSetStartDateContract, firstDate.ToString("yyyy-MM-dd"), SqlText(avail.ContractId)))
    End Sub

    ''' <summary>
    ''' For each booking the user confirms, a date is picked in DateSelector, and cancelling the
    ''' dialog aborts everything.
    ''' </summary>
    Sub NewEnddate(dt As Date)
        Dim lines = calendarDays.FindAll(Function(p) p.DayDate = dt And p.Designator = "Booked")

        For Each line As CalendarDayDetails In lines
            If lines.Count > 1 Then
                If MessageBox.Show("Do you want to amend the booking with " & line.CompanyName & "?", "Change Booking", MessageBoxButtons.YesNo) = DialogResult.No Then Continue For
            End If

            Dim avail As Availability = CDS.AvailabilityItems.Find(Function(v) v.AvailabilityId = line.AvailabilityId) ' get the relevant Avail Record
            If avail Is Nothing Then Continue For ' do not process further

            Dim contractId As String = avail.ContractId

            If controller.IsContractLocked(contractId) Then
                MessageBox.Show("This booking is locked. You cannot make changes.")
                Exit Sub
            End If

            Dim DS As New DateSelector
            If DS.ShowDialog = DialogResult.Cancel Then
                DS.Dispose()
                Exit Sub
            End If
            Dim SelectedDate As Date = DS.DaySelected
            DS.Dispose()

            Select Case avail.AllocatedTo
                ' The day booking is extended by adding one more booking day on the chosen date,
                ' copied from this row, under CDS.OpId. Example: cancelling on 10 May and choosing
                ' 12 May moves the contract end date to 12 May. Choosing 8 May moves the start
                ' date instead. Exit Sub means only the first matching booking is handled.
                Case 1 ' single day
                    'create a new booking
                    CreateBooking(SelectedDate, avail.AvailabilityId, CDS.OpId)
                    If SelectedDate > dt Then 'old end date was before the new date so change the end date and current date
                        UpdateContractEndDate(SelectedDate, avail)
                    End If
                    If SelectedDate < dt Then ' has to be the start date
                        UpdateContractStartDate(SelectedDate, avail)
                    End If
                    Exit Sub

                Case 2 'periodic booking
                    Dim CB As New ChangeBooking(contractId) ' make the relevant changes to the contract record
                    CB.NewEndDate(SelectedDate) 'change the end date of the contract to the selected date
            End Select

        Next
    End Sub

#End Region

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal, so it's becomes it''s.
    ''' Nothing becomes an empty string through Convert.ToString.
    ''' </summary>
    Private Shared Function SqlText(value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' After this call, any method that uses CDS or controller throws, so call it only once the
    ''' model is finished with.
    ''' </summary>
    Sub CloseDown() 'shuts the project down in the correct order so as to overcome fixed object error
        CDS = Nothing
        controller = Nothing
    End Sub

End Class
