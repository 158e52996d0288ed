Imports RSObjectModel
Imports RSBusinessObjects

''' <summary>
''' Turns the first selected day tile into a new Contract for the operative selected in the left
''' panel. The selection and tile lists are the caller's own List instances, so later changes by the
''' caller are seen here.
''' </summary>
Public Class CreateBooking

    Private Controller1 As Controller

    Private selected As List(Of SelectedItem)
    Private dayTiles1 As List(Of ClientViewItem)
    Private operativeId As String
    Private replacedIds As New List(Of String)

    Public Sub New(ctrl As Controller, ByRef selection As List(Of SelectedItem), ByRef tiles As List(Of ClientViewItem))
        selected = selection
        Controller1 = ctrl
        dayTiles1 = tiles
    End Sub

    ''' <summary>
    ''' Returns True once the contract form has been opened, even if the user never saves it.
    ''' Returns False if any check fails or the user declines a warning.
    ''' </summary>
    Public Function MakeBookings() As Boolean
        'User may have selected multiple cells - but not the same day twice -
        'and must decide in which day cell to place the contract
        'If a day contains the same clientId more than once it will display summary only -
        'it should only contain one tile no matter how many bookings the client may have SAME DAY ONLY

        Dim tile As ClientViewItem = GetSelectedTileItem()
        If tile Is Nothing Then Return False

        If tile.TempsRequired <= 0 Then
            MessageBox.Show("There are zero positions remaining in this pending job")
            Return False
        End If

        'No operative has been selected
        If OperativeCheck(tile) = False Then
            Return False
        End If

        Dim bk As Contract = NewBooking(tile)
        If bk Is Nothing Then Return False
        bk.ReplacedAvailabilityIds.AddRange(replacedIds)
        Controller1.OpenContractForm(bk)

        'ok we have booked it but we may not save it -
        'its up to the user then whether or not to set up a cell again - 
        Return True

    End Function

    ''' <summary>
    ''' Returns Nothing when the operative query gives no table, when a supply-room client has no
    ''' user, or on any exception, which is shown in full.
    ''' </summary>
    Private Function NewBooking(item As ClientViewItem) As Contract

        Try

            Cursor.Current = Cursors.WaitCursor

            Dim sql As String = String.Format("SELECT Contacts.ContactId, Contacts.UserName, Candidates.NINumber, Candidates.PayRollNo, Candidates.UmbrellaCompany
                                        FROM Contacts INNER JOIN
                                        Candidates ON Contacts.ContactId = Candidates.ContactId
                                        Where Contacts.ContactId='{0}'", SqlText(operativeId))
            Dim dtOperative As DataTable = Application.DataService.DataServer.SQLQuery(sql)
            If dtOperative Is Nothing Then
                Return Nothing
            End If

            Dim bk As New Contract
            bk.NewContract()
            bk.PendingContractId = item.ContractId
            bk.StartDate = item.StartDate.Date
            'ITP-1811 If end date not set by user use default in the DB - can be set to default from the dates tile
            If item.EndDate = Nothing Then
                bk.EndDate = Today.AddMonths(9)
            Else
                bk.EndDate = item.EndDate.Date
            End If
            bk.CompanyName = item.CompanyName
            bk.ClientId = item.ClientId
            bk.DisplayName = Controller1.CustomersModel.GetClientDetails(bk.ClientId)("DisplayName").ToString
            bk.ClientName = bk.DisplayName

            bk.Shift = item.Shift
            bk.ShiftHours = item.ShiftHours
            bk.OperativeId = operativeId
            bk.Operative = Controller1.OperativesModel.GetOperativeName(operativeId)
            bk.Description = item.PrimarySkill
            bk.CompanyId = item.CompanyId
            bk.Sector = Application.DataService.DataServer.GetItem("Companies", bk.CompanyId, "Sector")
            ' Sector is forced to a string so later code never sees Nothing from GetItem.
            If bk.Sector Is Nothing Then bk.Sector = String.Empty
            bk.KeySkill1 = item.KeySkill1
            bk.KeySkill2 = item.KeySkill2
            bk.CustomerOrderNo = ""
            bk.SiteName = item.SiteName
            bk.WorkHours = item.ShiftHours
            bk.SiteReference = item.RequestedBy
            bk.Notes = item.Notes 'this is set with the site reference in the tile summary
            bk.TextOperative = False
            ' The PAYE field is filled from the operative's UmbrellaCompany column.
            bk.PAYE = dtOperative.Rows(0)("UmbrellaCompany").ToString
            bk.PayRollNo = dtOperative.Rows(0)("PayRollNo").ToString
            ' This default owner is replaced below when the supply-room branch finds the client's
            ' user.
            bk.UserId = Controller1.UserId

            'The Id=229 setting determines whether the contract owner is assigned from the operative.
            'if true , the contract Username : The Contact (candidate/operative) username is used
            ' RSTIME uses the Username to manage access whether you can see / amend according to company
            ' Otherwise the username is the current logged in user.

            Dim ds As DataRow() = Application.CustomTables.Tables("Settings").Select()
            ' A row with Id 229 counts only when its BoolValue1 flag is set or empty, as for the
            ' program's other settings.
            Dim count As Integer = ds.Count(Function(p) p("Id") = 229 AndAlso (p.IsNull("BoolValue1") OrElse CBool(p("BoolValue1"))))

            If count > 0 Then
                ' DataRow lookup by name ignores case, so "Username" finds the UserName column
                ' selected above.
                bk.Username = dtOperative.Rows(0)("Username").ToString
            Else
                bk.Username = Application.LoginName

                If Application.Settings.IsSupplyRoom Then
                    'set the client as the UserId if its not already

                    Dim clientSql As String = String.Format("SELECT Users.UserName, Users.UserId FROM Contacts INNER JOIN Users ON Contacts.UserName = Users.UserName Where ContactId='{0}'", SqlText(item.ClientId))
                    Dim dt As DataTable = Application.DataService.DataServer.SQLQuery(clientSql)
                    ' A client contact with no matching Users row stops the whole booking, not
                    ' just the ownership step.
                    If dt.Rows.Count = 0 Then
                        MessageBox.Show("Client Username not found")
                        Return Nothing
                    End If
                    Dim dr As DataRow = dt.Rows(0)
                    bk.UserId = dr("UserId").ToString
                    bk.Username = dr("Username").ToString
                    dt.Dispose()
                End If
            End If

            bk.WorkMon = item.WorkMon
            bk.WorkTue = item.WorkTue
            bk.WorkWed = item.WorkWed
            bk.WorkThu = item.WorkThu
            bk.WorkFri = item.WorkFri
            bk.WorkSat = item.WorkSat
            bk.WorkSun = item.WorkSun

            ' Locked only when some Settings row with Id 207 has StrValue1 equal to this shift.
            bk.IsLocked = SetLocked(bk.Shift)

            Dim setRows As DataRow() = Application.CustomTables.Tables("Settings").Select("Id=170")
            'Note the return value may need inverting
            If setRows.Length > 0 Then
                ' VB converts True to -1, so an enabled setting stores -1 and a disabled one
                ' stores 0.
                bk.Payplan = CInt(CBool(setRows(0)("BoolValue1")))
            Else
                bk.Payplan = 0
            End If

            dtOperative.Dispose()
            Return bk

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally

            ' Runs on every exit, including the early Returns inside the Try.
            Cursor.Current = Cursors.Default

        End Try

        Return Nothing

    End Function

    Private Function SetLocked(shift As String) As Boolean
        'Returns whether or not lock can be set on this shift
        Dim ds As DataRow() = Application.CustomTables.Tables("Settings").Select(String.Format("Id=207 AND StrValue1='{0}'", SqlText(shift)))
        If ds.Length = 0 Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' The first selected cell whose AvailabilityId matches a tile wins, and later cells are
    ''' ignored. An empty selection returns Nothing.
    ''' </summary>
    Private Function GetSelectedTileItem() As ClientViewItem
        'Find the item from the selected cells - should be only one item found
        For Each cell As SelectedItem In selected
            Dim item As ClientViewItem = dayTiles1.Find(Function(p) (p.AvailabilityId = cell.AvailabilityId))
            If Not item Is Nothing Then
                Return item
            End If
        Next
        Return Nothing
    End Function
    Private Function OperativeCheck(item As ClientViewItem) As Boolean
        'Operative check - no operative currently selected - user must select operative in left panel
        'and blacklist check

        Dim cm As CalendarModel = Nothing
        Try
            'This should be the currently selected operative ( but may be none )
            operativeId = Controller1.OperativesModel.SelectedOperativeId
            ' The name lookup runs before the empty check, so it is also called when no operative
            ' is selected.
            item.OperativeName = Controller1.OperativesModel.GetOperativeName(operativeId)

            If String.IsNullOrEmpty(operativeId) Then
                MessageBox.Show("There is no Operative selected in the left panel")
                Return False
            End If

            'If we havent opened an availability wall containing the dates proposed then check if the operative
            'has been assigned to the same days in another client/job

            'check the operative is not blacklisted FOR THIS COMPANY - otherwise 
            'the contract wont show in the grid

            If Controller1.HasBlacklist AndAlso IsBlacklisted(operativeId, item.CompanyId) Then
                Dim res As DialogResult = MessageBox.Show("This candidate is blacklisted at this company - Continue anyway ?", "Blacklist Warning", MessageBoxButtons.YesNo)
                If res = DialogResult.No Then
                    Return False
                End If
            End If


            'Check availability
            cm = New CalendarModel
            Dim filledDays As List(Of CalendarDayDetails) = cm.GetCalendarData(item.StartDate, item.EndDate, operativeId)
            'Note - if we have a day off - it is possible that an existing event covers just that day off which is ok - alternatively this should not be possible
            'as you should not be able to set a day off if the operative is already working
            If filledDays.Count = 0 Then
                Return True
            End If

            ' Open availability rows found on earlier working days are only noted, so a No keeps
            ' them; they go when the booking is saved.
            If CheckAvailability(item, filledDays) = True Then
                Dim result As DialogResult = MessageBox.Show(item.OperativeName & " already has bookings/unavailable on these dates - Continue to book ?", "Availability Check", MessageBoxButtons.YesNo)
                If result = DialogResult.Yes Then
                    Return True
                End If
                Return False
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' The null check covers an exception thrown before the model was created.
            cm?.CloseDown()
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Returns True at the first working day marked booked or unavailable, so later days are left
    ''' unprocessed. Open availability rows on the days it passes are noted, for the booking's save
    ''' to delete. Exceptions are shown and give False.
    ''' </summary>
    Private Function CheckAvailability(item As ClientViewItem, filledDays As List(Of CalendarDayDetails)) As Boolean
        'Check for an existing availability or booked event for the requested period and selected operative
        Try

            Dim dt As Date = item.StartDate
            ' Inclusive walk over the tile's working days: Monday to Wednesday with Tuesday off
            ' checks Monday and Wednesday.
            While dt <= item.EndDate
                Select Case dt.DayOfWeek
                    Case DayOfWeek.Monday
                        If item.WorkMon = False Then
                            dt = dt.AddDays(1)
                            Continue While
                        End If
                    Case DayOfWeek.Tuesday
                        If item.WorkTue = False Then
                            dt = dt.AddDays(1)
                            Continue While
                        End If
                    Case DayOfWeek.Wednesday
                        If item.WorkWed = False Then
                            dt = dt.AddDays(1)
                            Continue While
                        End If
                    Case DayOfWeek.Thursday
                        If item.WorkThu = False Then
                            dt = dt.AddDays(1)
                            Continue While
                        End If
                    Case DayOfWeek.Friday
                        If item.WorkFri = False Then
                            dt = dt.AddDays(1)
                            Continue While
                        End If
                    Case DayOfWeek.Saturday
                        If item.WorkSat = False Then
                            dt = dt.AddDays(1)
                            Continue While
                        End If
                    Case DayOfWeek.Sunday
                        If item.WorkSun = False Then
                            dt = dt.AddDays(1)
                            Continue While
                        End If
                End Select

                ' A match needs equal Date values, time of day included.
                Dim calDay As CalendarDayDetails = filledDays.Find(Function(p) (p.DayDate = dt))
                If calDay Is Nothing Then
                    'Not a day we are looking for , 
                    dt = dt.AddDays(1)
                    Continue While
                End If

                'Note any availability found, to be deleted when our new entry replacing it is saved
                'If an operative is "on leave or unavailable" flag the fact and give the user the option to save or not
                'If the operative is already booked for another job then do not save
                'If the date is valid then we can set set our event
                'The designator can be Availability,Booked,Off or Leave

                If calDay.Designator.ToLower.StartsWith("availabl") Then
                    replacedIds.Add(calDay.AvailabilityId)
                Else
                    Select Case calDay.Designator.ToLower
                        Case "booked", "unavailable"
                            Return True
                        Case Else
                            ' Other designators, such as Off or Leave, only warn, and the walk
                            ' carries on.
                            MessageBox.Show("Operative is " & calDay.Designator & " on " & dt.ToString("dd MMM"))
                    End Select
                End If

                dt = dt.AddDays(1)

            End While

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Return False

    End Function

    ''' <summary>
    ''' A Nothing result or no rows give False. An exception is passed on to the caller.
    ''' </summary>
    Public Function IsBlacklisted(contactId As String, companyId As String) As Boolean

        Dim dt As DataTable = Nothing
        Dim sql As String = "Select * From Blacklists where ContactId = '{0}' AND CompanyId = '{1}'"
        Try
            dt = Application.DataService.DataServer.SQLQuery(String.Format(sql, SqlText(contactId), SqlText(companyId)))
            If dt Is Nothing Then Return False

            If dt.Rows.Count = 0 Then Return False
            Return True
        Catch ex As Exception
            Throw
        Finally
            If dt IsNot Nothing Then dt.Dispose()
        End Try

    End Function

    Private Shared Function SqlText(value As String) As String
        'Doubles any quotes so the value stays inside its SQL literal
        If value Is Nothing Then Return String.Empty
        Return value.Replace("'", "''")
    End Function

End Class
