' Keeps one client's week of schedule tiles. GetTileList loads availability records for a client
' id and week-ending date through TilesDataSource, turns each Pending or Booked record into
' ClientViewItem tiles for the days that fall in that week, and then colours them. The week is the
' seven days from WeekEnding minus six through WeekEnding. Week navigation moves WeekEnding and
' asks the attached TilesView to repopulate. Clicked pending tiles are recorded in a SelectedItem
' list, which SetAppearance reads to recolour tiles and BookSelectedDays passes with the tiles to
' CreateBooking.
Imports System.Windows.Forms
Public Class ClientViewData
    Private Controller1 As Controller
    ''' <summary>
    ''' Held date-only by the WeekEnding setter; every in-week test compares against this value and
    ''' this value minus six days.
    ''' </summary>
    Private weekEnding1 As Date
    Private clientId1 As String = ""
    Private companyName1 As String
    Private companyId1 As String
    Private TileView1 As TilesView
    Private showAllCompanyContracts As Boolean = False
    Private showClosedTiles1 As Boolean = False
    ''' <summary>
    ''' Id from the previous GetTileList call, used to tell a new client from a reload of the same
    ''' one.
    ''' </summary>
    Private currentClientId As String
    Private operativeId As String
    ''' <summary>
    ''' Tiles for the loaded week: one per in-week day for period records, one per record for single
    ''' records; rebuilt on every GetTileList.
    ''' </summary>
    Private dayTiles1 As New List(Of ClientViewItem)
    ''' <summary>
    ''' Selected tile days keyed by date plus AvailabilityId; kept across reloads of the same client
    ''' so SetAppearance can mark the matching tiles again.
    ''' </summary>
    Private selected As New List(Of SelectedItem)
    Public TDS As TilesDataSource
    '*** Constructor
    Public Sub New(ctrl As Controller)

        Controller1 = ctrl
        TDS = New TilesDataSource()
    End Sub
    Public Property ShowClosedTiles As Boolean
        Get
            Return showClosedTiles1
        End Get
        Set(value As Boolean)
            showClosedTiles1 = value
        End Set
    End Property
    Public ReadOnly Property AvailabilityItems() As List(Of Availability)
        Get
            Return TDS.AvailabilityItems
        End Get

    End Property
    Public ReadOnly Property SelectedItems As List(Of SelectedItem)
        Get
            Return selected
        End Get
    End Property
    Public Property AllCompanyTileView As Boolean
        Get
            Return showAllCompanyContracts
        End Get
        Set(value As Boolean)
            showAllCompanyContracts = value
        End Set
    End Property
    Public Property TileViewObj As TilesView
        Get
            Return TileView1
        End Get
        Set(value As TilesView)
            TileView1 = value
        End Set
    End Property
    '*** Returns the current Days Tiles list
    Public ReadOnly Property TilesDays As List(Of ClientViewItem)
        Get
            Return dayTiles1
        End Get
    End Property

    '*** Week Ending Date for the Data Requested
    Public Property WeekEnding As Date
        Get
            Return weekEnding1
        End Get
        Set(value As Date)
            ' The time part is dropped so date comparisons are by day, e.g. 14th 15:30 is stored
            ' as 14th 00:00 and the week runs 8th to 14th.
            weekEnding1 = value.Date
        End Set
    End Property

    Public Property ClientId As String
        Get
            Return clientId1
        End Get
        Set(value As String)
            clientId1 = value
        End Set
    End Property

    Public Property CompanyName As String
        Get
            Return companyName1
        End Get
        Set(value As String)
            companyName1 = value
        End Set
    End Property
    Public Property CompanyId As String
        Get
            Return companyId1
        End Get
        Set(value As String)
            companyId1 = value
            ' The data source receives the same company id, so later loads use it.
            TDS.CompanyId = value
        End Set
    End Property


    ''' <summary>
    ''' Example: WeekEnding Sunday 14th becomes Sunday 21st; the view is repopulated only when both
    ''' a view and a client id are present.
    ''' </summary>
    Public Function WeekForward() As Date
        WeekEnding = WeekEnding.AddDays(7)
        If TileViewObj IsNot Nothing And ClientId IsNot Nothing Then
            TileViewObj.PopulateView(ClientId)
        End If
        Return WeekEnding
    End Function
    Public Function WeekBack() As Date
        WeekEnding = WeekEnding.AddDays(-7)
        If TileViewObj IsNot Nothing And ClientId IsNot Nothing Then
            TileViewObj.PopulateView(ClientId)
        End If
        Return WeekEnding
    End Function

    ''' <summary>
    ''' Unlike the forward and back moves, this jumps to any date; the setter still trims it to the
    ''' day.
    ''' </summary>
    Public Sub SetClientViewWeek(dt As Date)
        WeekEnding = dt
        If TileViewObj IsNot Nothing And ClientId IsNot Nothing Then
            TileViewObj.PopulateView(ClientId)
        End If
    End Sub
    ''' <summary>
    ''' Selection survives only when the same id is requested again; the tile list is always cleared
    ''' before the fetch. Any exception during loading is shown in a message box, and the tiles
    ''' built up to that point stay in the list.
    ''' </summary>
    Public Sub GetTileList(Id As String)
        If Not String.Equals(Id, currentClientId) Then
            ClientId = Id
            selected.Clear()
        End If
        currentClientId = Id
        dayTiles1.Clear()
        Try
            TDS.GetData(Id, WeekEnding)
            ProcessTileData()
            SetAppearance()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' DayDate must equal dt exactly, so dt should carry no time part; no match gives an empty
    ''' list, and an exception gives Nothing.
    ''' </summary>
    Public Function GetTilesListByDate(dt As Date) As List(Of ClientViewItem)
        Try
            Return dayTiles1.FindAll(Function(p) p.DayDate = dt)
        Catch
            MessageBox.Show("Error in tile data request by date")
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Each availability record is routed by its designator; any value other than Pending or Booked
    ''' produces a message box for that record and no tile.
    ''' </summary>
    Private Sub ProcessTileData()
        For Each item In TDS.AvailabilityItems
            Select Case item.Designator
                Case "Pending"
                    ProcessPendingRecord(item)
                Case "Booked"
                    ProcessBookedRecord(item)
                Case Else
                    MessageBox.Show("Error In processing availability pending")
            End Select
        Next

    End Sub
    ''' <summary>
    ''' AllocatedTo 3 (demand) gives one tile if the start is in the week, spanning start to end; 4
    ''' (period) gives one candidate tile per in-week day; other values give none. Example: start
    ''' Wed 10th, end Tue 16th, WeekEnding Sun 14th, so tiles are tried for the 10th to the 14th and
    ''' the loop stops on the 15th.
    ''' </summary>
    Private Sub ProcessPendingRecord(avail As Availability)
        Dim firstDate As Date = avail.StartDate
        Select Case avail.AllocatedTo
            Case 3 ' *Demand 
                If Not InWeekCheck(avail.StartDate) Then Exit Sub
                CreatePendingTileItem(avail.StartDate, avail.EndDate, avail, 3)
                Exit Sub
            Case 4 '*Period Cover
                Dim dt As Date = avail.StartDate
                Do While dt <= avail.EndDate

                    ' Dates only increase, so once past WeekEnding no later day can be in the
                    ' week.
                    If dt > WeekEnding Then Exit Sub
                    If dt < WeekEnding.AddDays(-6) Then
                        ' Not in current week Ignore
                    Else
                        ' Each day tile keeps the whole period's end date, while booked period
                        ' tiles end on their own day.
                        CreatePendingTileItem(dt, avail.EndDate, avail, 4)
                    End If
                    dt = dt.AddDays(1)
                Loop
        End Select
    End Sub
    ''' <summary>
    ''' Both bounds are inclusive: with WeekEnding Sun 14th, the 8th and the 14th pass, and the 7th
    ''' and the 15th fail.
    ''' </summary>
    Private Function InWeekCheck(dt As Date) As Boolean
        If dt < WeekEnding.AddDays(-6) Then
            ' Pending start is not in current tile week
            Return False
        End If
        If dt > WeekEnding Then
            ' Pending start is not in current tile week
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Linear scan comparing the first column's text to the key; returns the first match or
    ''' Nothing.
    ''' </summary>
    Public Function FindRowByKey(ByRef dt As DataTable, keyValue As String) As DataRow
        For Each row As DataRow In dt.Rows
            If String.Equals(keyValue, row(0).ToString) Then
                Return row
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The pending row is matched by PendingId against the availability's ContractId; with no row
    ''' there is no tile.
    ''' </summary>
    Private Sub CreatePendingTileItem(startDate As Date, endDate As Date, avail As Availability, allocatedTo As Integer)
        Try
            Dim row = TDS.PendingItems.Find(Function(p) p.PendingId = avail.ContractId)
            If row Is Nothing Then Exit Sub
            ' Period tiles are dropped on days the pending row does not work, e.g. a Saturday with
            ' row.Sat False adds nothing.
            If allocatedTo = 4 Then
                Select Case startDate.DayOfWeek
                    Case DayOfWeek.Monday
                        If Not row.Mon Then Exit Sub

                    Case DayOfWeek.Tuesday
                        If Not row.Tue Then Exit Sub

                    Case DayOfWeek.Wednesday
                        If Not row.Wed Then Exit Sub

                    Case DayOfWeek.Thursday
                        If Not row.Thu Then Exit Sub

                    Case DayOfWeek.Friday
                        If Not row.Fri Then Exit Sub

                    Case DayOfWeek.Saturday
                        If Not row.Sat Then Exit Sub

                    Case DayOfWeek.Sunday
                        If Not row.Sun Then Exit Sub

                End Select
            End If
            'if allocatedTo 3 tile is a tile dmand pending availability

            Dim tileItem As New ClientViewItem(startDate, avail.ContractId, row.Position)
            If tileItem Is Nothing Then Exit Sub
            With tileItem
                .TileType = "Pending"
                .PrimarySkill = row.Position  ' The job title
                .ClientId = avail.ContactId
                .AllocatedTo = allocatedTo
                .AvailabilityId = avail.AvailabilityId
                .CompanyName = CompanyName
                .CompanyId = avail.CompanyId
                .ContractId = avail.ContractId
                .SiteName = row.Sitename
                .StartDate = startDate
                .EndDate = endDate
                .KeySkill1 = row.KeySkill1
                .KeySkill2 = row.KeySkill2
                .Shift = row.Shift
                .ShiftHours = row.ShiftHours
                .RequestedBy = row.RequestedBy
                .Notes = row.Notes
                .WorkMon = row.Mon
                .WorkTue = row.Tue
                .WorkWed = row.Wed
                .WorkThu = row.Thu
                .WorkFri = row.Fri
                .WorkSat = row.Sat
                .WorkSun = row.Sun
                .Postcode = row.Postcode
                ' A period tile takes its head count from the pending row, and a demand tile from
                ' the availability record.
                If .AllocatedTo = 4 Then
                    ' demands not used for repeating bookings
                    .TempsRequired = row.PositionsCount
                Else
                    .TempsRequired = avail.PositionsCount
                End If
                ' Only a negative count starts as Closed here; SetAppearance later also turns an
                ' Open tile with zero into Closed.
                If .TempsRequired < 0 Then
                    .Status = "Closed"
                Else
                    .Status = "Open"
                End If
                dayTiles1.Add(tileItem)
            End With
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' AllocatedTo 1 gives one tile if the start is in the week; 2 gives one tile per in-week day
    ''' with start and end both set to that day; other values show a message.
    ''' </summary>
    Private Sub ProcessBookedRecord(avail As Availability)
        Dim firstDate As Date = avail.StartDate
        Select Case avail.AllocatedTo

            Case 1 ' single temp
                If Not InWeekCheck(avail.StartDate) Then Exit Sub
                CreateBookedTileItem(avail.StartDate, avail.EndDate, avail, 1)
            Case 2
                Dim dt As Date = avail.StartDate
                Do While dt <= avail.EndDate

                    If dt > WeekEnding Then Exit Sub
                    If dt < WeekEnding.AddDays(-6) Then
                        ' Not in current week Ignore
                    Else
                        CreateBookedTileItem(dt, dt, avail, 2)
                    End If
                    dt = dt.AddDays(1)
                Loop

            Case Else
                MessageBox.Show("Error In processing availability booking ")
        End Select

    End Sub
    ''' <summary>
    ''' The contract is looked up by the availability's ContractId; if it is missing, no tile is
    ''' made.
    ''' </summary>
    Private Sub CreateBookedTileItem(startDate As Date, endDate As Date, avail As Availability, allocatedTo As Integer)

        Try
            Dim contract As ContractLite
            '*Pending or offer booking 
            contract = TDS.FindContract(avail.ContractId)
            If contract Is Nothing Then Exit Sub
            Dim tileItem As ClientViewItem = New ClientViewItem(startDate, avail.ContractId, contract.Description)

            If tileItem Is Nothing Then Exit Sub

            If allocatedTo = 2 Then '*single day assign
                ' For day assignments the tile is discarded on days the contract does not work,
                ' e.g. a Monday with WorkMon False.
                If startDate.DayOfWeek = DayOfWeek.Monday And contract.WorkMon = False Then Exit Sub
                If startDate.DayOfWeek = DayOfWeek.Tuesday And contract.WorkTue = False Then Exit Sub
                If startDate.DayOfWeek = DayOfWeek.Wednesday And contract.WorkWed = False Then Exit Sub
                If startDate.DayOfWeek = DayOfWeek.Thursday And contract.WorkThu = False Then Exit Sub
                If startDate.DayOfWeek = DayOfWeek.Friday And contract.WorkFri = False Then Exit Sub
                If startDate.DayOfWeek = DayOfWeek.Saturday And contract.WorkSat = False Then Exit Sub
                If startDate.DayOfWeek = DayOfWeek.Sunday And contract.WorkSun = False Then Exit Sub
            End If

            With tileItem
                .TileType = "Booked"
                ' Every booked tile is Filled, so the Open/Closed recalculation in SetAppearance
                ' never changes it.
                .Status = "Filled"
                .PrimarySkill = contract.Description
                .ClientId = avail.ContactId
                .AllocatedTo = allocatedTo
                .AvailabilityId = avail.AvailabilityId
                .CompanyId = avail.CompanyId
                .CompanyName = CompanyName
                .ContractId = avail.ContractId
                .OperativeId = avail.OperativeId

                .StartDate = startDate 'for day assign - shift date for week assign or top assign week start
                .EndDate = endDate   '*Day assign end date also shift date
                .Shift = contract.Shift
                .ShiftHours = contract.ShiftTimes
                .WorkMon = contract.WorkMon
                .WorkTue = contract.WorkTue
                .WorkWed = contract.WorkWed
                .WorkThu = contract.WorkThu
                .WorkFri = contract.WorkFri
                .WorkSat = contract.WorkSat
                .WorkSun = contract.WorkSun
                .Comment = contract.Notes.ToString
                .SiteName = contract.Sitename.ToString
                .PayRate = contract.PayRate
                .TempsRequired = avail.PositionsCount
                .Notes = contract.Notes
                dayTiles1.Add(tileItem)
            End With
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Only Pending tiles react. Clicking a selected tile deselects it (the whole contract for a
    ''' period tile). A period click replaces any selection with all of that contract's days. A
    ''' demand or single-day click drops period selections, clears everything if another contract is
    ''' selected, and then adds this day.
    ''' </summary>
    Public Sub SetSelected(item As ClientViewItem)
        If Not String.Equals(item.TileType, "Pending") Then Exit Sub
        If item.IsSelected Then
            RemoveTileSelection(item)
            SetAppearance()
            Exit Sub
        End If
        If item.AllocatedTo = 4 Then ' Period Assignment
            ClearSelected()
            SelectPeriodDays(item)
        Else ' *demand & single day 
            ClearPeriodBookings()
            ' Example: with contract A days selected, clicking a B tile clears them first;
            ' clicking another A day just adds it.
            If CheckOtherSelections(item) Then ClearSelected()
            item.IsSelected = True
            Dim newSel As New SelectedItem(item.DayDate, item.AvailabilityId)
            selected.Add(newSel)
        End If
        SetAppearance()
    End Sub
    ''' <summary>
    ''' Only tiles in the loaded week share the ContractId, so only in-week days are added; this
    ''' runs after ClearSelected, so no entries are duplicated.
    ''' </summary>
    Private Sub SelectPeriodDays(item As ClientViewItem)
        Dim dateSelection = dayTiles1.FindAll(Function(p) p.ContractId = item.ContractId)
        For Each sel In dateSelection
            sel.IsSelected = True
            Dim newSel As New SelectedItem(sel.DayDate, sel.AvailabilityId)
            selected.Add(newSel)
        Next
    End Sub
    ''' <summary>
    ''' True as soon as any selected tile belongs to a different contract than the clicked one.
    ''' </summary>
    Private Function CheckOtherSelections(item As ClientViewItem)
        Dim otherSelections = dayTiles1.FindAll(Function(p) p.IsSelected = True)
        For Each Sel In otherSelections
            If Not String.Equals(item.ContractId, Sel.ContractId) Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Non-period tiles are matched on the start date and AvailabilityId; period tiles clear every
    ''' tile of the contract, each matched on its own DayDate.
    ''' </summary>
    Private Sub RemoveTileSelection(item As ClientViewItem)
        If item.AllocatedTo <> 4 Then
            item.IsSelected = False
            Dim selection = selected.Find(Function(p) p.SelectedDate.Date = item.StartDate.Date And p.AvailabilityId = item.AvailabilityId) ' contract in scheduler only has days selected if clicked on
            If selection IsNot Nothing Then
                selected.Remove(selection)
            End If
        Else
            Dim matchList As List(Of ClientViewItem) = dayTiles1.FindAll(Function(p) p.ContractId = item.ContractId)
            For Each row In matchList
                row.IsSelected = False

                Dim selRow = selected.Find(Function(p) p.SelectedDate.Date = row.DayDate.Date And p.AvailabilityId = row.AvailabilityId)
                If selRow IsNot Nothing Then
                    selected.Remove(selRow)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Removes selected entries whose availability is a period allocation (4). AllocatedTo comes
    ''' from the loaded records, or from the database when the entry is not among them, for example
    ''' one kept from an earlier week.
    ''' </summary>
    Private Sub ClearPeriodBookings()
        Dim periodList As New List(Of SelectedItem)
        Dim allocatedTo As Integer = 0
        Try

            For Each selItem In selected
                Dim avail As Availability = TDS.AvailabilityItems.Find(Function(p) p.AvailabilityId = selItem.AvailabilityId)
                If avail Is Nothing Then
                    ' Single quotes in the id are doubled so it stays inside the SQL string
                    ' literal.
                    Dim query As String = $"Select AllocatedTo From Availability Where AvailabilityId='{If(selItem.AvailabilityId, "").Replace("'", "''")}'"
                    Dim dt = RSObjectModel.Application.DataService.DataServer.SQLQuery(query)
                    ' With no database row, the method returns before the removal loop, so nothing
                    ' collected so far is removed.
                    If dt.Rows.Count = 0 Then Exit Sub
                    Dim dRow = dt.Rows(0)
                    If dRow Is Nothing Then Exit Sub
                    allocatedTo = CType(dRow("AllocatedTo"), Integer)
                Else
                    allocatedTo = avail.AllocatedTo
                End If
                If allocatedTo = 4 Then
                    periodList.Add(selItem)
                End If
            Next
            ' Removal happens after the scan, because removing from selected while enumerating it
            ' would throw.
            For Each perItem In periodList
                selected.Remove(perItem)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    Public Sub ClearSelected()
        selected.Clear()
        For Each item In dayTiles1
            item.IsSelected = False
        Next

        SetAppearance()
    End Sub
    ''' <summary>
    ''' Open and Closed are recomputed from TempsRequired, e.g. 0 turns Open into Closed and 2 turns
    ''' Closed into Open; Filled and other statuses are left as they are. Each tile's colours then
    ''' follow its status.
    ''' </summary>
    Public Sub SetAppearance()
        For Each tileitem In dayTiles1
            If tileitem.TempsRequired <= 0 And String.Equals(tileitem.Status, "Open") Then
                tileitem.Status = "Closed"
            End If
            If tileitem.TempsRequired > 0 And String.Equals(tileitem.Status, "Closed") Then
                tileitem.Status = "Open"
            End If
            Select Case tileitem.Status
                Case "Open"
                    tileitem.BackColor = Color.FromArgb(0, 204, 0)
                    tileitem.SelectedBackColor = Color.FromArgb(0, 204, 102)
                    tileitem.BorderColor = Color.Blue
                    tileitem.ForeColor = Color.Black
                    ' IsSelected is reset from the selected list here, so the list decides which
                    ' tiles show as selected after every reload.
                    If selected.Find(Function(p) p.SelectedDate.Date = tileitem.StartDate.Date And p.AvailabilityId = tileitem.AvailabilityId) IsNot Nothing Then
                        tileitem.IsSelected = True
                        tileitem.SelectedBackColor = Color.FromArgb(0, 204, 204)
                        tileitem.BackColor = Color.FromArgb(0, 204, 204)
                    Else
                        tileitem.IsSelected = False
                        ' Unselected open period tiles get a different green from single-day ones.
                        If tileitem.AllocatedTo = 4 Then
                            tileitem.BackColor = Color.FromArgb(102, 204, 0)
                        End If

                    End If
                Case "Closed"
                    tileitem.BackColor = Color.FromArgb(255, 255, 153)
                    tileitem.SelectedBackColor = Color.FromArgb(255, 255, 153)
                    tileitem.BorderColor = Color.Blue
                    tileitem.ForeColor = Color.Black
                ' Booked tiles get a blue fill with a lighter selected shade.
                Case "Filled", "Cancelled"
                    tileitem.BackColor = Color.FromArgb(45, 138, 244)
                    tileitem.SelectedBackColor = Color.FromArgb(94, 187, 249)
                    tileitem.BorderColor = Color.Blue
                Case Else
                    tileitem.BackColor = Color.FromArgb(45, 138, 244)
                    tileitem.SelectedBackColor = Color.FromArgb(45, 138, 244)
                    tileitem.BorderColor = Color.Blue
            End Select

        Next
    End Sub
    ''' <summary>
    ''' Booking needs at least one selected day; the selection and the current tiles are handed to
    ''' CreateBooking together.
    ''' </summary>
    Public Sub BookSelectedDays()
        If selected.Count = 0 Then
            MessageBox.Show("There are no selected tiles")
            Exit Sub
        End If
        Dim create As New CreateBooking(Controller1, selected, dayTiles1)
        create.MakeBookings()
    End Sub

    ''' <summary>
    ''' Drops the controller, view and data source references; TDS is Nothing afterwards.
    ''' </summary>
    Public Sub CloseDown()
        Controller1 = Nothing
        TileView1 = Nothing
        TDS = Nothing
    End Sub


End Class

''' <summary>
''' Identifies one selected tile day by its date and availability id; other code compares only the
''' date part of SelectedDate.
''' </summary>
Public Class SelectedItem
    Private selectedDate1 As Date
    Private availabilityId1 As String
    Public Sub New(dt As Date, availId As String)
        selectedDate1 = dt
        availabilityId1 = availId
    End Sub
    Public Property SelectedDate As Date
        Get
            Return selectedDate1
        End Get
        Set(value As Date)
            selectedDate1 = value
        End Set
    End Property
    Public Property AvailabilityId As String
        Get
            Return availabilityId1
        End Get
        Set(value As String)
            availabilityId1 = value
        End Set
    End Property


End Class
''' <summary>
''' Groups tiles under a single day date; the list starts empty and is exposed for callers to fill.
''' </summary>
Public Class TileDay

    Private dayDate1 As Date
    Private tilesList1 As New List(Of ClientViewItem)

    Public Sub New(dt As Date)
        dayDate1 = dt

    End Sub

    Public ReadOnly Property DayDate As Date
        Get
            Return dayDate1
        End Get
    End Property
    Public ReadOnly Property TilesList As List(Of ClientViewItem)
        Get
            Return tilesList1
        End Get
    End Property


End Class
