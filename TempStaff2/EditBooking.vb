Imports RSObjectModel
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls

''' <summary>
''' Lets the user pick a contract's booked days. Save replaces all of the contract's Availability
''' rows with runs of consecutive days built from the selection.
''' </summary>
Public Class EditBooking

    Private contractId As String
    Private operativeId As String
    Private booking As Contract

    Private startDate1 As Date
    Private endDate1 As Date

    Private dtAvailability As DataTable
    Private dsData As DataSet
    Private Controller1 As Controller

    Public Sub New(bk As Contract)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        booking = bk
        ' The controller comes from the global object, not from the caller.
        Controller1 = GlobalVariables.ControllerObj

    End Sub

    'Passed back to caller - ContractForm checks the captured values against the booking's start and end
    Public Property StartDate() As Date
        Get
            Return startDate1
        End Get
        Set(ByVal Value As Date)
            startDate1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Set only by a Save that has at least one day selected. Otherwise it stays Date.MinValue.
    ''' </summary>
    Public Property EndDate() As Date
        Get
            Return endDate1
        End Get
        Set(ByVal Value As Date)
            endDate1 = Value
        End Set
    End Property

    Private Sub EditBooking_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'if we have a contract then book assign whatever days are already booked using colours for the bookings/day off
        ' need records only from this day forward
        DateNavigator1.ShowTodayButton = False
        DateNavigator1.ShowWeekNumbers = False
        ' Multiple selection is what lets Ctrl+click add separate days.
        DateNavigator1.SelectionMode = CalendarSelectionMode.Multiple
        DateNavigator1.SelectedRanges.Clear()
        DateNavigator1.DateTime = Date.Today
        Populate()

    End Sub

    Private Sub Populate()

        'Select the days already booked for this contract
        Dim sql As String = "Select * From Availability where ContractId='{0}' and AllocatedTo < 3"
        Dim dt As DataTable = Application.DataService.DataServer.SQLQuery(String.Format(sql, SqlText(booking.ContractId)))
        If Not dt.Rows.Count = 0 Then
            Dim dateRange As DateRange
            For Each dr As DataRow In dt.Rows
                Select Case CInt(dr("AllocatedTo"))
                    Case 1 'half-day AM
                        dateRange = New DateRange
                        dateRange.StartDate = CDate(dr("StartDate"))
                        dateRange.EndDate = CDate(dr("StartDate")).AddDays(1)
                        DateNavigator1.SelectedRanges.Add(dateRange)
                    Case 2 'half-day PM , day and multiday
                        dateRange = New DateRange
                        dateRange.StartDate = CDate(dr("StartDate"))
                        dateRange.EndDate = CDate(dr("EndDate")).AddDays(1)
                        DateNavigator1.SelectedRanges.Add(dateRange)
                End Select
            Next
            DateNavigator1.Refresh()
        End If

    End Sub
    ''' <summary>
    ''' Order matters here: every existing row for the contract is deleted before the new ones are
    ''' built. With an empty selection, confirmed by the user, the contract is left with no rows.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        'Unbook - the dates can be deleted if the contractId is deleted
        'This is meant to unbook the booked dates for this contract
        'but will not delete day off or leave for the operative as they are not booked but marked unavailable

        'Delete any existing Availability by contractId - then get the grid selection for this contract 
        'The datasource of the grid for first time will be an empty table - the easiest method is to 
        'delete the existing availability and then add all the days as new (without the contractId)
        'if the user deselects all days then they wish to unbook all days and so delete all availability


        'Get the start and end dates as currently displayed on screen
        'If the start or end dates do not match the original dates then this indicates that the client 
        'Availability details have been changed and will now display differently on the wall
        'If the client details are left unchanged then the start and end dates displayed will be unchanged.


        'At this point whatever the current dates are they must include the size of the array
        'from the Contract start and end dates which should be checked - if they are different then
        'warn the user that there are now unavailable periods which will be visible on the screen.
        'It is the responsibility of the user to take note of these and amend the details to match the client details
        'which will make these dates visible again in future 
        '(=Unavailability caused by ... not confirming... or any operative issue which must be resolved )

        Dim sql As String = "Delete From Availability Where contractId='{0}'"

        DateNavigator1.Refresh()
        If DateNavigator1.SelectedRanges.Count = 0 Then

            Dim result As DialogResult = MessageBox.Show("Are you sure you want to remove all booked days ?", "Days Check", MessageBoxButtons.YesNo)

            If result = DialogResult.No Then
                Exit Sub
            End If

        End If

        'Delete the existing availability days

        Application.DataService.Datasave.SQLNonQuery(String.Format(sql, SqlText(booking.ContractId)))


        'if the user has selected at least one day then set the new selection 
        If DateNavigator1.SelectedRanges.Count > 0 Then
            'setup a blank availability        

            Dim dr As DataRow = Nothing

            ' Clone copies the schema without rows, so the saved DataSet holds only the new runs.
            dtAvailability = Controller1.TempDataSet.Tables("Availability").Clone
            dtAvailability.TableName = "Availability"
            dsData = New DataSet
            dsData.Tables.Add(dtAvailability)

            Dim days As New List(Of Date)
            Dim dtDay As Date = Date.MinValue
            For Each dr1 As DateRange In DateNavigator1.SelectedRanges
                dtDay = dr1.StartDate
                ' The range EndDate itself is not added: a range from day 3 to day 6 yields days
                ' 3, 4 and 5.
                While dtDay < dr1.EndDate
                    days.Add(dtDay)
                    dtDay = dtDay.AddDays(1D)
                End While
            Next

            ' Sorting puts consecutive days next to each other so they merge into one row, and
            ' makes the first and last items the overall start and end.
            If days.Count > 0 Then
            days.Sort()
            StartDate = days(0).Date
            EndDate = days(days.Count - 1).Date

            For Each d1 As Date In days
                ' dr carries the open run from one call to the next.
                dr = AddAvailability(d1.Date, dr)
            Next

            ' AddAvailability never adds the final run, so it is finished and added here.
            dr.EndEdit()
            dr("Designator") = "Booked"
            dr("ContractId") = Me.booking.ContractId
            dr("OperativeId") = Me.booking.OperativeId
            dr("CompanyId") = Me.booking.CompanyId.ToString
            dr("ContactId") = Me.booking.ClientId
            'Determine if this is a day because start and end dates are same else multiday
            If CDate(dr("StartDate")).DayOfYear = CDate(dr("EndDate")).DayOfYear Then
                dr("AllocatedTo") = 1
            Else
                dr("AllocatedTo") = 2
            End If

            dr.EndEdit()
            dtAvailability.Rows.Add(dr)

            Application.DataService.Datasave.SaveData(dsData)
            End If
        End If


        If Not dtAvailability Is Nothing Then
            dtAvailability.Dispose()
        End If
        If Not dsData Is Nothing Then
            dsData.Dispose()
        End If

        Controller1 = Nothing
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
    ''' <summary>
    ''' Extends the open row when dt is the day after its end. Otherwise it stores that row and
    ''' starts a new one. The row returned has not yet been added to the table.
    ''' </summary>
    Private Function AddAvailability(dt As Date, ByRef dr As DataRow) As DataRow

        If dr Is Nothing Then
            ' Defines the first and last date as the first selected
            dr = dtAvailability.NewRow
            dr(0) = Application.Factory.GetStringKey
            dr("StartDate") = dt
            dr("EndDate") = dt
            dr.EndEdit()
            Return dr
        End If


        'if it is the next organization day, define it as the end of period
        If CDate(dr("EndDate")).Date.AddDays(1D) = dt.Date Then
            dr("EndDate") = dt
        Else
            dr("Designator") = "Booked"
            dr("ContractId") = Me.booking.ContractId
            dr("OperativeId") = Me.booking.OperativeId
            dr("CompanyId") = Me.booking.CompanyId.ToString
            dr("ContactId") = Me.booking.ClientId
            'Determine if this is a day (because start and end dates will be same ) else multiday
            If CDate(dr("StartDate")).DayOfYear = CDate(dr("EndDate")).DayOfYear Then
                dr("AllocatedTo") = 1
            Else
                dr("AllocatedTo") = 2
            End If
            dr.EndEdit()
            'Different organization day, this is not a period. Add the previous one and create a new one
            dtAvailability.Rows.Add(dr)

            dr = dtAvailability.NewRow
            dr(0) = Application.Factory.GetStringKey
            dr("StartDate") = dt
            dr("EndDate") = dt
        End If

        dr.EndEdit()
        Return dr

    End Function

    ''' <summary>
    ''' Nothing is written, and StartDate and EndDate keep their previous values.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Controller1 = Nothing
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Shared Function SqlText(value As String) As String
        'Doubles any quotes so the value stays inside its SQL literal
        If value Is Nothing Then Return String.Empty
        Return value.Replace("'", "''")
    End Function
End Class
