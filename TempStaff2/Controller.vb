' Coordinates the application's tabbed views and the shared data behind them. The constructor
' loads one DataSet holding booking, rate, shift, log, list and pending tables, then reads
' per-user flags from the custom Settings and Users tables. The controller also keeps a registry
' of open tab pages. Most Show/Open methods look in that registry for a TabItem with a fixed
' ItemId: if one exists, they select the page with the matching title; if not, they build the
' view, wrap it in a TabPage and register it. Many public methods only raise an event, so views,
' ribbons and panels signal each other through this object without holding references to one
' another. A few methods write straight to the database with formatted SQL strings.
Imports DevExpress.XtraScheduler.Localization

Imports System.ComponentModel

Public Class Controller

    ''' <summary>
    ''' Registry of TabItem entries, one for each tab page built here. The duplicate-tab checks in
    ''' the Show methods and the lookup in CloseTabPage both scan it, so a page added without a
    ''' matching TabItem is invisible to them.
    ''' </summary>
    Private TabBase1 As New TabBase
    ''' <summary>
    ''' Scratch TabItem reused by the methods that build their tab entry by hand. Each such call
    ''' overwrites it, so it only ever refers to the most recent one.
    ''' </summary>
    Private TabItem1 As TabItem
    ''' <summary>
    ''' Assigned from outside through ActiveTab. CloseActiveTab reads its Tab, so this must be set
    ''' before that call.
    ''' </summary>
    Private currentTab As TabItem = Nothing

    '** User name  ***
    Private userId1 As String
    Private allOperativesShow As Boolean = False
    ''' <summary>
    ''' Keeps its default value until SetWeekending is called. OnWeekForward and OnWeekBack then
    ''' move it in whole weeks.
    ''' </summary>
    Private currentWeekEnding As DateTime
    Private currentUser1 As String

    ''' <summary>
    ''' Initial clearance filter. Assigning it through StatusInClearances also raises
    ''' ClearanceStatusChanged.
    ''' </summary>
    Private statusForClearances As String = "All Candidates"
    ''' <summary>
    ''' Cache mapping each hot-list name to its id. GetLists fills it and AddList extends it, and
    ''' AddList's duplicate-name check only sees what is held here.
    ''' </summary>
    Dim listsTable As New Dictionary(Of String, String)
    Private hasBlacklistTable As Boolean = False
    Private prePaidDays As Boolean = False

    Private opsModel As OperativesModel
    Public custModel As CustomerModel
    Private tempDetails As TempDetails


    ''' <summary>
    ''' Created at field initialisation so the constructor can set its week ending. CloseForms and
    ''' the closing of the ClientView tab set it to Nothing, and ShowClientView recreates it, so the
    ''' methods that use it check for Nothing first.
    ''' </summary>
    Private ClientContracts1 As New ClientViewData(Me)

    ''' <summary>
    ''' The TilesView shown in the ClientView tab. It is Nothing until ShowClientView first runs and
    ''' is cleared again when that tab closes.
    ''' </summary>
    Private ClientTileView As TilesView = Nothing

    Private Searcher As SearchTemps = New SearchTemps(Me)

    Public Journaliser1 As New Journaliser

    Private TabControl1 As Crownwood.DotNetMagic.Controls.TabControl

    Private Contracts2 As DataTable
    Private TimeRegister As DataTable
    Private Availability As DataTable


    Private isSolsano1 As Boolean = False

    Private sectorBasedSelection As Boolean = False
    Private selectedContract1 As String

    Private fullView As Boolean = False

    Private workWeek1 As New WorkWeek
    Private currencyInRates1 As Boolean = False
    ''' <summary>
    ''' Inserts one default shift row. The constructor runs it only when the Shifts table is empty.
    ''' The values are positional, so the statement depends on the column order of the Shifts table.
    ''' </summary>
    Private createShiftRecord As String = _
      "Insert Into Shifts Values ('654323-7291','" _
      & "Daily" _
      & "','2009-01-01T09:00:00','2009-01-01T17:30:00','Standard Day')"

    Public dsTemps As DataSet

    ''' <summary>
    ''' The order matters here: dsTemps must be loaded before ShiftsUpdated runs, because that
    ''' method clears and refills dsTemps.Tables("Shifts").
    ''' </summary>
    Public Sub New()

        MyBase.New()

        ' Starts as the login name; CurrentUser or NewUser change it later.
        currentUser1 = RSObjectModel.Application.LoginName


        'Calendar dataset tables
        Dim tableList As New ArrayList

        tableList.Add("Contracts2")
        tableList.Add("TimeRegister")
        tableList.Add("Availability")
        tableList.Add("Rates")
        tableList.Add("RateInstances")
        tableList.Add("LogItems")
        tableList.Add("Shifts")
        tableList.Add("Blacklists")
        tableList.Add("SearchItems")
        tableList.Add("PendingContracts")

        ' Returns one DataSet holding the listed tables. Only Blacklists is checked for presence
        ' below; the other tables are indexed by name later without a check.
        dsTemps = RSObjectModel.Application.DataService.DataProperties.GetSubDataSet(tableList)

        'See if there is a blacklist table
        If dsTemps.Tables.Contains("Blacklists") = True Then
            HasBlacklistTable = True
        End If


        ' Reloads Shifts from the database so that the empty-table test below sees current rows.
        ShiftsUpdated()



        ' When no shift rows exist, the default row is inserted and then merged back from a fresh
        ' query, so the in-memory table matches the database.
        If dsTemps.Tables("Shifts").Rows.Count = 0 Then

            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(createShiftRecord)

            dsTemps.Tables("Shifts").Merge(RSObjectModel.Application.DataService.DataServer.SQLQuery("Select * from Shifts"))
        End If

        ' The presence of any Settings row with Id 143 turns on sector-based selection; none of
        ' that row's values are read.
        If CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Settings").Select("Id=143").Length > 0 Then

            sectorBasedSelection = True

        End If


        ' Seeds the client view with the week ending that contains today, as computed by
        ' WorkWeek.GetWeekEnding.
        ClientContracts1.WeekEnding = WorkWeek.GetWeekEnding(Date.Today)

        ' Linear scan for the login name, using an ordinal, case-sensitive comparison; the first
        ' match wins. If no row matches, userId1 stays Nothing.
        For Each drow As DataRow In CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Users").Rows

            If String.Equals(drow("Username").ToString(), RSObjectModel.Application.LoginName) Then
                userId1 = drow("UserId").ToString()
                Exit For

            End If

        Next

        ' Fixed at construction: true only if the loaded Rates table has a Currency column.
        If dsTemps.Tables("Rates").Columns.Contains("Currency") Then

            currencyInRates1 = True

        End If

        ' The controller subscribes to its own week events here, before any other code can. Its
        ' handlers therefore run first, updating currentWeekEnding and raising RefreshLists before
        ' other OneWeekForward/OneWeekBack subscribers are called.
        AddHandler OneWeekForward, AddressOf OnWeekForward
        AddHandler OneWeekBack, AddressOf OnWeekBack

    End Sub

    Public Property UseLogger As Boolean

    Public ReadOnly Property CurrencyInRates As Boolean
        Get
            Return currencyInRates1
        End Get
    End Property

    Public Property UserId As String
        Get
            Return userId1
        End Get
        Set(value As String)
            userId1 = value
        End Set
    End Property

    Public ReadOnly Property WorkWeek As WorkWeek
        Get
            Return workWeek1
        End Get
    End Property
    Public ReadOnly Property SectorSelection As Boolean
        Get
            Return sectorBasedSelection
        End Get
    End Property

    Public ReadOnly Property ClientViewObj As TilesView
        Get
            Return ClientTileView
        End Get

    End Property

    Public ReadOnly Property SearchObj As SearchTemps
        Get
            Return Searcher
        End Get

    End Property

    Public ReadOnly Property ClientViewData As ClientViewData
        Get
            Return ClientContracts1
        End Get
    End Property

    Public Property HasFullView As Boolean
        Get
            Return fullView
        End Get
        Set(value As Boolean)
            fullView = value
        End Set
    End Property

    Public Property SelectedContract As String
        Get
            Return selectedContract1
        End Get
        Set(value As String)
            selectedContract1 = value
        End Set
    End Property

    Public Property IsSolsano As Boolean
        Get
            Return isSolsano1
        End Get
        Set(value As Boolean)
            isSolsano1 = value
        End Set
    End Property

    Public Property HasPrePaidDays As Boolean
        Get
            Return prePaidDays
        End Get
        Set(value As Boolean)
            prePaidDays = value
        End Set
    End Property

    Public ReadOnly Property TabCollection As TabBase
        Get
            Return TabBase1
        End Get
    End Property

    Public ReadOnly Property HasBlacklist As Boolean
        Get
            Return hasBlacklistTable
        End Get
    End Property

    Public ReadOnly Property Lists As Dictionary(Of String, String)
        Get
            Return listsTable
        End Get
    End Property

    ''' <summary>
    ''' Raises ClearanceStatusChanged on every assignment, even when the value is unchanged.
    ''' </summary>
    Public Property StatusInClearances As String
        Get
            Return statusForClearances
        End Get
        Set(value As String)
            statusForClearances = value
            RaiseEvent ClearanceStatusChanged()
        End Set
    End Property

    ''' <summary>
    ''' The setter does not raise UserChanged; NewUser updates the same field and notifies
    ''' subscribers.
    ''' </summary>
    Public Property CurrentUser As String
        Get
            Return currentUser1
        End Get
        Set(value As String)
            currentUser1 = value
        End Set
    End Property

    ''' <summary>
    ''' The events below carry requests between views. Most public methods further down only raise
    ''' one of them, and the subscribers do the actual work.
    ''' </summary>
    Public Event UserChanged(user As String)

    Public Event OperativeToList(Id As String)

    Public Event OperativesListUpdated()

    Public Event OperativeDeleted(contactId As String, removeFromAll As Boolean)

    Public Event AddedBooking(ContractId As String)

    Public Event OnContractDeleted(ContractId As String)

    Public Event AddNewRate()

    Public Event DeleteRate()

    Public Event SendEmail(descriptor As Integer, isActiveBooking As Boolean)

    Public Event SendMobileText(descriptor As Integer, isActiveBooking As Boolean)

    Public Event SetCallBack(descriptor As Integer, isActiveBooking As Boolean)

    Public Event RefreshLists()

    Public Event OneWeekForward()

    Public Event OneWeekBack()

    Public Event SetWeekEnd(dt As DateTime)

    Public Event SaveActiveData()

    Public Event CalendarForward()

    Public Event CalendarBack()

    Public Event CalendarShowToday()

    Public Event CalendarShowDetails()

    Public Event CalendarDeleteCurrentContract()

    Public Event CalendarSaveData()

    Public Event CalendarContractSelected(ByVal Id As String)

    Public Event ActiveTabChanged()

    Public Event ClearContracts()

    Public Event AddContractToRibbon(ByVal company As String, ByVal Id As String)
    Public Event SelectContract(ByVal ContractId As String)

    Public Event RemoveContractInRibbon(ByVal ContractId As String)

    Public Event ShowInForm()

    Public Event ToClipBoard()

    Public Event CloseTab(tab As Crownwood.DotNetMagic.Controls.TabPage)

    Public Event UpdateCalendar(OperativeId As String)

    Public Event DeleteSelectedShift()

    Public Event AddNewShift()

    Public Event ComplianceIssueClicked()

    Public Event ComplianceExpiryClicked()

    Public Event ListSelected(list As String)

    Public Event AddNewList(name As String)

    Public Event RemoveSelectedListItem()

    Public Event RefreshListRecords()

    Public Event DeleteList()

    Public Event ResetLists()

    Public Event ClearanceStatusChanged()

    Public Event ShowOperativeDetails(ContactId As String)

    Public Event ResetExplorerPanel()

    Public Event OnCalendarClosing()

    Public Event RefreshPending()

    Public Event RefreshAvailabilityCalendar()

    Public Event RefreshData()

    Public Event ClientView(Id As String, weekending As DateTime)

    Public Event CustomersListUpdated()


    Public Function IsLoggerAvail() As Boolean

        'Check user version of RS Booker
        Dim row() As DataRow = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Users").Select(String.Format("Username='{0}'", Replace(RSObjectModel.Application.LoginName, "'", "''")))

        ' Expects the Users table to hold a row for the login name. A null RSClientVersion means
        ' the logger is treated as unavailable.
        If row(0).IsNull("RSClientVersion") Then Return False

        Dim versions() As String = row(0)("RSClientVersion").ToString().Split("."c)

        Dim minorVersion As Integer = CType(versions(1), Integer)

        If minorVersion < 20 Then Return False

        If minorVersion > 20 Then Return True

        If minorVersion = 20 Then

            If CType(versions(2), Integer) <> 183 Then Return False

            If CType(versions(3), Integer) < 23 Then Return False

            Return True


        End If

        Return False

    End Function

    ''' <summary>
    ''' Applies the closed-tiles flag, rebuilds the tiles, then raises ClientView with the same
    ''' client and week so listeners redraw. It does nothing while no client view data exists.
    ''' </summary>
    Public Sub ShowClosedTiles(showSetting As Boolean)

        If ClientContracts1 IsNot Nothing Then

            ClientContracts1.ShowClosedTiles = showSetting

            RefreshClientView()

            RaiseEvent ClientView(ClientContracts1.ClientId, ClientContracts1.WeekEnding)

        End If

    End Sub

    ''' <summary>
    ''' Same sequence as ShowClosedTiles, but it toggles AllCompanyTileView on the view data's TDS
    ''' object.
    ''' </summary>
    Public Sub ShowAllContractsInTiles(showSetting As Boolean)

        If ClientContracts1 IsNot Nothing Then

            ClientContracts1.TDS.AllCompanyTileView = showSetting

            RefreshClientView()

            RaiseEvent ClientView(ClientContracts1.ClientId, ClientContracts1.WeekEnding)

        End If

    End Sub

    ''' <summary>
    ''' Reloads the tile list for the current client from ClientViewData, then redraws the
    ''' TilesView. Each step is skipped if its object is Nothing.
    ''' </summary>
    Public Sub RefreshClientView()

        If ClientContracts1 IsNot Nothing Then ClientContracts1.GetTileList(ClientContracts1.ClientId)

        If ClientTileView IsNot Nothing Then ClientTileView.ShowTiles()

    End Sub

    ''' <summary>
    ''' Returns DateTime.MinValue when the client view is closed, so callers can test for that
    ''' value. Otherwise it returns the new week ending produced by ClientViewData.
    ''' </summary>
    Public Function ClientViewForward() As DateTime

        If ClientContracts1 Is Nothing Then Return DateTime.MinValue

        Return ClientContracts1.WeekForward()

    End Function

    Public Function ClientViewBack() As DateTime

        If ClientContracts1 Is Nothing Then Return DateTime.MinValue

        Return ClientContracts1.WeekBack()

    End Function

    ''' <summary>
    ''' Stores whatever it is given; only SetWeekending normalises the value to a week-ending date.
    ''' </summary>
    Public Property WeekEnding() As DateTime
        Get
            Return currentWeekEnding
        End Get
        Set(ByVal Value As DateTime)
            currentWeekEnding = Value

        End Set

    End Property

    ''' <summary>
    ''' Reports whether a contract's IsExtension flag is set in the database. Administrators are
    ''' never locked out, and any error shows a message box and yields False.
    ''' </summary>
    Public Function IsContractLocked(contractId As String) As Boolean


        Dim contractLock As String = "Select IsExtension from Contracts2 Where ContractId='{0}'"
        Dim dt As DataTable = Nothing

        Try

            If RSObjectModel.Application.Settings.IsAdministrator Then Return False

            dt = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(contractLock, Replace(contractId, "'", "''")))

            ' An unknown contract, or a null IsExtension, counts as unlocked.
            If dt.Rows.Count = 0 Then Return False

            Dim dRow As DataRow = dt.Rows(0)

            If dRow.IsNull(0) Then Return False

            Return CBool(dRow(0))

        Catch ex As Exception
            MessageBox.Show(ex.ToString())


        Finally

            ' The Finally block also runs on the early Returns above, so the query table is
            ' disposed on every path where it was created.
            If dt IsNot Nothing Then dt.Dispose()

        End Try

        Return False


    End Function
    Public Property ActiveTab() As TabItem
        Get
            Return currentTab
        End Get
        Set(value As TabItem)
            currentTab = value
        End Set
    End Property

    

    Public ReadOnly Property TempDataSet() As DataSet
        Get
            Return dsTemps
        End Get
    End Property

    Public Property TabControl() As Crownwood.DotNetMagic.Controls.TabControl
        Get
            Return TabControl1
        End Get
        Set(value As Crownwood.DotNetMagic.Controls.TabControl)
            TabControl1 = value
        End Set
    End Property

    Public Property OperativesModel() As OperativesModel
        Get
            Return opsModel
        End Get
        Set(ByVal Value As OperativesModel)
            opsModel = Value
        End Set
    End Property

    Public Property CustomersModel As CustomerModel

        Get
            Return custModel
        End Get
        Set(value As CustomerModel)
            custModel = value
        End Set

    End Property

    Public Property OperativeDetails() As TempDetails
        Get
            Return tempDetails
        End Get
        Set(ByVal Value As TempDetails)
            tempDetails = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads straight from the shared DataSet, so it reflects the latest ShiftsUpdated reload.
    ''' </summary>
    Public ReadOnly Property Shifts() As DataTable

        Get
            Return TempDataSet.Tables("Shifts")
        End Get

    End Property

    Public Sub ReFreshPlanData()

        RaiseEvent RefreshData()

    End Sub
    Public Sub RefreshCalendar()
        RaiseEvent RefreshAvailabilityCalendar()

    End Sub

    Public Sub RefreshPendingContracts()
        RaiseEvent RefreshPending()

    End Sub

    Public Sub CalendarClosing()
        RaiseEvent OnCalendarClosing()

    End Sub
    Public Sub ResetExplorers()
        RaiseEvent ResetExplorerPanel()
    End Sub

    Public Sub InputLists()

        RaiseEvent ResetLists()
    End Sub

    ''' <summary>
    ''' Writes an SMS to the log as three linked rows: a LogItems header, a LogData row holding the
    ''' text, and a LogDataIndex row joining them. Empty or null text writes nothing at all.
    ''' </summary>
    Public Sub SMSLog(operativeId As String, subj As String, text As String)

        If String.IsNullOrEmpty(text) Then Return

        Dim rowId As String = RSObjectModel.Application.Factory.GetStringKey()


        ' LogDate keeps minutes but forces seconds to zero; a send at 14:37:52 is stored as
        ' "…T14:37:00". String.Format writes the Boolean HasLogData as the text "True".
        RSObjectModel.Application.DataService.Datasave.SQLNonQuery _
            (String.Format("Insert Into LogItems (LogItemId, ItemId, LogDate, Subject, Type, ShortUser, Icon, HasLogData) Values('{0}', '{1}', '{2}', N'{3}', 5, '{4}', 4, '{5}')", _
                           rowId, Replace(operativeId, "'", "''"), Date.Now.ToString("yyyy-MM-ddTHH:mm:00"), Replace(subj, "'", "''"), RSObjectModel.Application.ShortUser, True))

        ' The index row inserted last needs both rowId and dataId, so both keys must exist before
        ' that final insert.
        Dim dataId As String = RSObjectModel.Application.Factory.GetStringKey()

        Dim SQL As String = "Insert Into LogData (LogDataId, Text, SeqNo) Values('{0}',N'{1}',0)"

        RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(SQL, dataId, text.Replace("'", "''")))

        RSObjectModel.Application.DataService.Datasave.SQLNonQuery( _
        String.Format("Insert Into LogDataIndex (LogDataIndexId, LogItemId, LogDataId) Values ('{0}', '{1}', '{2}')", _
                       RSObjectModel.Application.Factory.GetStringKey(), rowId, dataId))

    End Sub

    ''' <summary>
    ''' Recomputes every company's status in four ordered updates, using a cutoff 14 days before
    ''' today. For example, a company with no contracts becomes Not Using. A company whose D2D
    ''' contract started 10 days ago becomes Using. One with only older D2D contracts and no recent
    ''' TimeRegister entries is reset to Lapsed by the second step and stays Lapsed.
    ''' </summary>
    Public Sub SetCompanyStatus()

        Dim sqlNotUsing As String = "Update Companies Set CompanyStatus = 'Not Using' " _
                                    & "Where Not Exists (Select *  FROM Contracts2 Where Contracts2.CompanyId = Companies.CompanyId)"

        Dim sqlUsing As String = "Update Companies set CompanyStatus='Using' " _
                                 & "FROM Companies INNER JOIN Contracts2 ON Companies.CompanyId = Contracts2.CompanyId " _
                                 & "Where ContractType='D2D' AND (Contracts2.StartDate > '{0}' " _
                                 & "OR Exists (SELECT Contracts2.ContractId FROM Contracts2 INNER JOIN  " _
                                 & "TimeRegister ON Contracts2.ContractId = TimeRegister.ContractId WHERE  " _
                                 & " Contracts2.ContractType='D2D' AND Contracts2.CompanyId = Companies.CompanyId AND TimeRegister.StartTime > '{0}'))"

        Dim sqlLapsed As String = "Update Companies Set CompanyStatus= 'Lapsed' where CompanyStatus <> 'Not Using' AND CompanyStatus <> 'Using'"

        Try

            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(sqlNotUsing)

            ' All Using rows are reset to Lapsed first, so only companies that still qualify in
            ' the next statement get Using back.
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery("Update Companies Set CompanyStatus = 'Lapsed' Where CompanyStatus = 'Using'")

            ' The cutoff is written as an invariant yyyy-MM-dd literal, so the SQL does not depend
            ' on the machine's culture.
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(sqlUsing, Date.Today.AddDays(-14).ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture)))

            ' Any other status value becomes Lapsed. Rows with a NULL CompanyStatus do not satisfy
            ' the <> comparisons and keep NULL.
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(sqlLapsed)

            MessageBox.Show("Company Statuses updated")


        Catch ex As Exception

            MessageBox.Show(ex.ToString())


        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the list cache from HotLists rows of Type 6. It returns Nothing, leaving the cache
    ''' unchanged, when the query yields no table or no rows, so callers must handle Nothing.
    ''' </summary>
    Public Function GetLists() As Dictionary(Of String, String)

        Dim dt As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery _
                ("Select * From HotLists Where Type = 6")


        If dt Is Nothing Then Return Nothing

        If dt.Rows.Count = 0 Then Return Nothing

        listsTable.Clear()

        For Each dRow As DataRow In dt.Rows
            ' The key is HotListName and the value is the row's first column. A repeated name
            ' makes Dictionary.Add throw, and that exception propagates to the caller.
            listsTable.Add(CStr(dRow("HotListName")), CStr(dRow(0)))

        Next
        dt.Dispose()


        Return listsTable

    End Function
    Public Sub DeleteTempsList()
        RaiseEvent DeleteList()

    End Sub

    ''' <summary>
    ''' Brings up the single Lists tab, creating it if needed. ListSelected is raised in both paths
    ''' only after the tab is in place.
    ''' </summary>
    Public Sub ListChanged(list As String)

        Dim tab As TabItem = New TabItem

        For Each tab In Me.TabBase1

            If tab.ItemId = "Lists" Then
                TabControl.TabPages("Lists").Selected = True
                RaiseEvent ListSelected(list)
                Return
            End If

        Next

        Dim dg As New ListView
        Dim p As New Crownwood.DotNetMagic.Controls.TabPage("Lists", dg)

        p.Tag = AddTabItem("Lists", dg, p)

        TabControl1.TabPages.Add(p)
        TabControl1.TabPages("Lists").Selected = True

        RaiseEvent ListSelected(list)

    End Sub

    ''' <summary>
    ''' Returns False without writing when the name is already in the cache. Insert errors are shown
    ''' in a message box and also return False.
    ''' </summary>
    Public Function AddList(name As String) As Boolean

        Try

            If listsTable.ContainsKey(name) Then
                MessageBox.Show("This list name already exists")
                Return False

            End If


            Dim id As String = RSObjectModel.Application.Factory.GetStringKey()

            ' The values are positional against the HotLists columns. The name is sent as a
            ' Unicode literal with its quotes doubled.
            RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format("Insert Into HotLists Values ('{0}','','{1}','',6,N'{2}')", id, RSObjectModel.Application.LoginName, Replace(name, "'", "''")))

            ' The cache and the AddNewList event change only after the insert returns, so a failed
            ' insert leaves both untouched.
            listsTable.Add(name, id)

            RaiseEvent AddNewList(name)

            Return True

        Catch ex As Exception

            MessageBox.Show(ex.ToString())

            Return False

        End Try


    End Function


    Public Sub RemoveSelectedItem()

        RaiseEvent RemoveSelectedListItem()

    End Sub

    Public Sub RefreshList()

        RaiseEvent RefreshListRecords()

    End Sub


    Public Sub ComplianceIssue()

        RaiseEvent ComplianceIssueClicked()
    End Sub

    Public Sub ComplianceExpiry()

        RaiseEvent ComplianceExpiryClicked()
    End Sub

    ''' <summary>
    ''' Raises ShowInForm on every assignment.
    ''' </summary>
    Public Property ShowAllAvailableOperatives() As Boolean
        Get
            Return allOperativesShow
        End Get
        Set(ByVal Value As Boolean)
            allOperativesShow = Value
            RaiseEvent ShowInForm()
        End Set
    End Property


    ''' <summary>
    ''' Clears before merging because Merge on its own keeps local rows that no longer exist in the
    ''' database.
    ''' </summary>
    Public Sub ShiftsUpdated()

        dsTemps.Tables("Shifts").Clear()
        dsTemps.Tables("Shifts").Merge(RSObjectModel.Application.DataService.DataServer.SQLQuery("Select * from Shifts"))

    End Sub

    Public Sub UpdateCalendarView(ByVal OperativeId As String)

        RaiseEvent UpdateCalendar(OperativeId)

    End Sub


    ''' <summary>
    ''' The duplicate check matches on ItemId, but selection uses the page title. For fixed-name
    ''' tabs like this one the two strings are identical, and this method depends on that.
    ''' </summary>
    Public Sub ShowShifts()
        '**** Only one tab per Operative  ***
        Dim tab As TabItem
        Dim showformId As String = "Shifts"
        For Each tab In Me.TabBase1


            If tab.ItemId = showformId Then
                TabControl.TabPages(showformId).Selected = True
                Return

            End If

        Next

        Dim js As New ShiftList
        Dim p As New Crownwood.DotNetMagic.Controls.TabPage("Shifts", js)

        p.Tag = AddTabItem("Shifts", js, p)

        TabControl1.TabPages.Add(p)
        TabControl1.TabPages("Shifts").Selected = True

    End Sub

    ''' <summary>
    ''' Same single-tab pattern; PreSearch receives the controller so it can reach shared state.
    ''' </summary>
    Public Sub QuickSearch()

        '**** Only one tab per Operative  ***
        Dim tab As TabItem
        Dim showformId As String = "Search"
        For Each tab In Me.TabBase1


            If tab.ItemId = showformId Then
                TabControl.TabPages(showformId).Selected = True
                Return

            End If

        Next

        Dim js As New PreSearch(Me)
        Dim p As New Crownwood.DotNetMagic.Controls.TabPage("Search", js)

        p.Tag = AddTabItem("Search", js, p)

        TabControl1.TabPages.Add(p)
        TabControl1.TabPages("Search").Selected = True

    End Sub

    Public Sub NewShift()
        RaiseEvent AddNewShift()

    End Sub


    Public Sub DeleteShift()
        RaiseEvent DeleteSelectedShift()
    End Sub

    ''' <summary>
    ''' Same single-tab pattern for the Accounts view.
    ''' </summary>
    Public Sub ShowAccounts()


        '**** Only one tab per Operative  ***
        Dim tab As TabItem
        Dim showformId As String = "Accounts"
        For Each tab In Me.TabBase1

            If tab.ItemId = showformId Then
                TabControl.TabPages(showformId).Selected = True
                Return

            End If

        Next


        Dim ob As New Accounts
        Dim p As New Crownwood.DotNetMagic.Controls.TabPage("Accounts", ob)
         
        p.Tag = AddTabItem("Accounts", ob, p)

        TabControl1.TabPages.Add(p)
        TabControl1.TabPages("Accounts").Selected = True

    End Sub


    ''' <summary>
    ''' Checks a status against the Settings rows with Id 51 and IntValue1 = 1. When no such rows
    ''' exist, every status passes. Otherwise the comparison ignores case: with rows "Active" and
    ''' "Cleared", "ACTIVE" passes and "Pending" does not.
    ''' </summary>
    Public Function StatusCheck(status As String) As Boolean


        Dim statusRows As DataRow() = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Settings").Select("Id = 51 And IntValue1 = 1")

        If statusRows.Length = 0 Then Return True

        For Each dRow As DataRow In statusRows

            If status.ToLower() = dRow("StrValue1").ToString().ToLower() Then Return True

        Next

        Return False

    End Function

    Public Sub OutputToClipBoard()

        RaiseEvent ToClipBoard()
    End Sub

    Public Sub ClearContractsInRibbon()
        RaiseEvent ClearContracts()
    End Sub

    Public Sub AddContract(company As String, Id As String)
        RaiseEvent AddContractToRibbon(company, Id)
    End Sub

    Public Sub SelectContractInRibbon(ContractId As String)
        RaiseEvent SelectContract(ContractId)
    End Sub


    Public Sub RemoveContract(ContractId As String)

        RaiseEvent RemoveContractInRibbon(ContractId)
    End Sub


    Public Sub CalendarViewForward()

        RaiseEvent CalendarForward()

    End Sub

    Public Sub CalendarViewBack()

        RaiseEvent CalendarBack()

    End Sub

    Public Sub CalendarTodayView()

        RaiseEvent CalendarShowToday()

    End Sub

    Public Sub CalendarContractDetails()

        RaiseEvent CalendarShowDetails()
    End Sub

    Public Sub CalendarDeleteContract()

        RaiseEvent CalendarDeleteCurrentContract()

    End Sub

    Public Sub CalendarSave()

        RaiseEvent CalendarSaveData()
    End Sub

    Public Sub CalendarSelectContract(ByVal Id As String)

        RaiseEvent CalendarContractSelected(Id)
    End Sub

    Public Sub SaveData()

        RaiseEvent SaveActiveData()

    End Sub

    ''' <summary>
    ''' Raising this also runs the controller's own OnWeekForward handler, which advances
    ''' currentWeekEnding and raises RefreshLists.
    ''' </summary>
    Public Sub WeekForward()
        RaiseEvent OneWeekForward()
    End Sub

    Public Sub WeekBack()
        RaiseEvent OneWeekBack()
    End Sub






    ''' <summary>
    ''' The title "&lt;name&gt; Details" serves as both ItemId and page title. Two operatives with
    ''' the same name therefore share one tab, and the second call only selects the first one's
    ''' record.
    ''' </summary>
    Public Sub ShowWorkRecord(ByVal contactId As String, name As String)

        '**** Only one tab per Operative  ***
        Dim tab As TabItem
        Dim showformId As String = name & " Details"
        For Each tab In Me.TabBase1

            If tab.ItemId = showformId Then
                TabControl.TabPages(showformId).Selected = True
                Return

            End If

        Next

        Dim ob As New TempRecord(contactId)
        Dim p As New Crownwood.DotNetMagic.Controls.TabPage(showformId, ob)

        p.Tag = AddTabItem(showformId, ob, p)

        TabControl1.TabPages.Add(p)
        TabControl1.TabPages(showformId).Selected = True

    End Sub


    ''' <summary>
    ''' Single Week View tab; WeekViewForm receives the controller.
    ''' </summary>
    Public Sub ShowPlan()

        Dim tab As TabItem = New TabItem
        For Each tab In Me.TabBase1

            If tab.ItemId = "Week View" Then
                TabControl.TabPages("Week View").Selected = True
                Return
            End If

        Next

        Dim plan = New WeekViewForm(Me)
        Dim p As New Crownwood.DotNetMagic.Controls.TabPage("Week View", plan)

        p.Tag = AddTabItem("Week View", plan, p)

        TabControl1.TabPages.Add(p)
        TabControl1.TabPages("Week View").Selected = True


    End Sub


    ''' <summary>
    ''' Building UnFilledBookings happens inside the Try, so if that fails the error is shown and no
    ''' tab is added.
    ''' </summary>
    Public Sub ShowUnFilled()

        For Each tab As TabItem In Me.TabBase1
            If tab.ItemId = "UnFilled" Then
                TabControl.TabPages("UnFilled").Selected = True
                Exit Sub
            End If
        Next

        Try
            Dim unf As New UnFilledBookings

            Dim p As New Crownwood.DotNetMagic.Controls.TabPage("UnFilled", unf)


            p.Tag = AddTabItem("UnFilled", unf, p)

            TabControl1.TabPages.Add(p)
            TabControl1.TabPages("UnFilled").Selected = True

        Catch ex As Exception

            MessageBox.Show(ex.ToString())

        End Try


    End Sub

    ''' <summary>
    ''' Single Summary tab.
    ''' </summary>
    Public Sub ShowSummary()
        '**** Only one tab per Operative  ***
        Dim tab As TabItem
        For Each tab In Me.TabBase1

            If tab.ItemId = "Summary" Then
                TabControl.TabPages("Summary").Selected = True
                Return
            End If

        Next

        Dim ops As New OpSummary
        Dim p As New Crownwood.DotNetMagic.Controls.TabPage("Summary", ops)

        p.Tag = AddTabItem("Summary", ops, p)

        TabControl1.TabPages.Add(p)
        TabControl1.TabPages("Summary").Selected = True


    End Sub

    ''' <summary>
    ''' Normalises dt to the week ending of its week before storing it and raising SetWeekEnd.
    ''' Unlike week stepping, it does not raise RefreshLists.
    ''' </summary>
    Public Sub SetWeekending(ByVal dt As DateTime)
        WeekEnding = GetWeekEnding(dt)
        currentWeekEnding = WeekEnding
        RaiseEvent SetWeekEnd(WeekEnding)

    End Sub

    Public Function GetWeekEnding(ByVal dt As DateTime) As DateTime
        Return WorkWeek.GetWeekEnding(dt)

    End Function

    Public Sub RefreshAvailability()
        RaiseEvent RefreshLists()

    End Sub


    ''' <summary>
    ''' Opens a new Booking tab on every call; there is no duplicate check. The page is selected
    ''' directly because several pages may share the title "Booking". Returns the form, or Nothing
    ''' after showing an error.
    ''' </summary>
    Public Function OpenContractForm(ByRef booking As Contract) As ContractForm

        TabItem1 = New TabItem



        Try

            Dim b As New ContractForm(booking)

            Dim p As New Crownwood.DotNetMagic.Controls.TabPage("Booking", b)

            p.Tag = AddTabItem("Booking", b, p)
            TabControl1.TabPages.Add(p)
            p.Selected = True

            Return b


        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Matches the id as a LIKE prefix with its quotes doubled, so any % or _ in the input also act
    ''' as wildcards. For example, "AB12" opens the first returned contract whose id starts with
    ''' AB12; no ORDER BY fixes which row that is.
    ''' </summary>
    Public Function OpenContractForm(Contractid As String) As ContractForm

        Try

            Dim sql As String = "Select ContractId From Contracts2 Where ContractId like '{0}%'"

            Dim dt As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sql, Replace(Contractid, "'", "''")))

            If dt.Rows.Count = 0 Then

                MessageBox.Show("Booking " & Contractid & " not found")

                Return Nothing

            End If

            ' The form is built from the full ContractId found in the database, not from the
            ' prefix that was typed.
            Dim b As New ContractForm(dt.Rows(0)(0).ToString())

            dt.Dispose()

            TabItem1 = New TabItem

            Dim p As New Crownwood.DotNetMagic.Controls.TabPage("Booking", b)

            p.Tag = AddTabItem("Booking", b, p)

            TabControl1.TabPages.Add(p)
            p.Selected = True

            Return b

        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try

        Return Nothing


    End Function


    ''' <summary>
    ''' Single Availability tab.
    ''' </summary>
    Public Sub OpenAvailability()

        '**** Only one tab per Operative  ***
        Dim tab As TabItem
        For Each tab In Me.TabBase1


            If tab.ItemId = "Availability" Then
                TabControl.TabPages("Availability").Selected = True
                Return

            End If

        Next
        TabItem1 = New TabItem
        Dim ob As New OpAvailability
        Dim p As New Crownwood.DotNetMagic.Controls.TabPage("Availability", ob)

        p.Tag = AddTabItem("Availability", ob, p)

        TabControl1.TabPages.Add(p)
        TabControl1.TabPages("Availability").Selected = True


    End Sub

    ''' <summary>
    ''' The descriptor and booking flag pass unchanged to subscribers of SendMobileText;
    ''' EmailContact and CallBack below do the same for their events.
    ''' </summary>
    Public Sub SMSText(descriptor As Integer, isActiveBooking As Boolean)

        RaiseEvent SendMobileText(descriptor, isActiveBooking)

    End Sub

    Public Sub EmailContact(descriptor As Integer, isActiveBooking As Boolean)

        RaiseEvent SendEmail(descriptor, isActiveBooking)

    End Sub

    Public Sub CallBack(descriptor As Integer, isActiveBooking As Boolean)

        RaiseEvent SetCallBack(descriptor, isActiveBooking)


    End Sub


    ''' <summary>
    ''' Asks each registered view to close through its late-bound CloseForm, then drops the model
    ''' references and the client view data. TabBase1 itself is not emptied. Any error message
    ''' includes the tab being processed.
    ''' </summary>
    Public Sub CloseForms()


        Dim shifttab As TabItem = Nothing


        Try
            For Each shifttab In Me.TabBase1

                If shifttab IsNot Nothing Then shifttab.ItemInstance.CloseForm()

            Next

            If opsModel IsNot Nothing Then opsModel = Nothing
            If custModel IsNot Nothing Then custModel = Nothing
            If tempDetails IsNot Nothing Then tempDetails = Nothing

            ClientContracts1 = Nothing


        Catch ex As Exception
            MessageBox.Show(shifttab.ToString() & "  " & ex.ToString)

        End Try

    End Sub


    ''' <summary>
    ''' Keeps two separate single tabs, "My Rates" and "Public Rates", chosen by the flag. The entry
    ''' is built by hand, and both the RatesList's Tag and the page's Tag refer to the same TabItem.
    ''' </summary>
    Public Sub ShowAllRates(ByVal publicRates As Boolean)

        Dim tab As TabItem
        Dim showformId As String = "My Rates"

        If publicRates = True Then showformId = "Public Rates"

        For Each tab In Me.TabBase1

            If tab.ItemId = showformId Then
                TabControl.TabPages(showformId).Selected = True
                Return

            End If

        Next

        TabItem1 = New TabItem

        Dim list As New RatesList(publicRates)

        TabItem1.ItemInstance = list
        TabItem1.ItemId = showformId
        list.Tag = TabItem1
        Dim p As New Crownwood.DotNetMagic.Controls.TabPage(showformId, list)

        p.Tag = TabItem1

        TabControl1.TabPages.Add(p)
        TabControl1.TabPages(showformId).Selected = True

        TabItem1.Tab = p

        TabBase1.Add(TabItem1)

    End Sub

    Public Sub NewRate()

        RaiseEvent AddNewRate()

    End Sub

    Public Sub DeleteRateRecord()
        RaiseEvent DeleteRate()

    End Sub

    Public Sub ContractDeleted(ContractId As String)

        RaiseEvent OnContractDeleted(ContractId)
    End Sub

    Public Sub BookingAdded(ContractId As String)
        RaiseEvent AddedBooking(ContractId)

    End Sub

    ''' <summary>
    ''' ItemId is empty, which none of the single-tab lookups search for, so each call adds another
    ''' "New Booking" tab.
    ''' </summary>
    Public Sub ShowBookingForm()

        TabItem1 = New TabItem

        Dim list As New NewBookingForm
        TabItem1.ItemInstance = list
        TabItem1.ItemId = ""
        list.Tag = TabItem1
        Dim p As New Crownwood.DotNetMagic.Controls.TabPage("New Booking", list)

        p.Tag = TabItem1

        TabControl1.TabPages.Add(p)
        TabControl1.TabPages("New Booking").Selected = True

        TabItem1.Tab = p

        TabBase1.Add(TabItem1)

    End Sub

    ''' <summary>
    ''' Points the client view at a company and week. The existing ClientView tab is reused if one
    ''' is open; otherwise a new one is created.
    ''' </summary>
    Public Sub ShowClientView(Id As String, companyId As String, companyName As String, dt As DateTime)

        ' Recreates the view data after a ClientView tab close or CloseForms set it to Nothing.
        If ClientContracts1 Is Nothing Then ClientContracts1 = New ClientViewData(Me)
        Try

            With ClientContracts1

                .ClientId = Id
                .CompanyId = companyId
                .CompanyName = companyName
                .WeekEnding = GetWeekEnding(dt)


            End With

            ' An open ClientView tab is repopulated for the new client, ClientView is raised, and
            ' the method returns. An exception here is shown, and execution then falls through to
            ' create a new tab.
            For Each tab As TabItem In Me.TabBase1

                If String.Equals(tab.ItemId, "ClientView") Then
                    TabControl.TabPages("ClientView").Selected = True
                    CType(tab.ItemInstance, TilesView).PopulateView(Id)
                    RaiseEvent ClientView(Id, ClientContracts1.WeekEnding)
                    Return
                End If

            Next


        Catch ex As Exception
            MessageBox.Show("ShowClientView " & ex.ToString())
        End Try


        TabItem1 = New TabItem

        ClientTileView = New TilesView(Me)


        ' Links the new TilesView back into the view data; the week ending is set again after
        ' linking.
        ClientContracts1.TileViewObj = ClientTileView
        ClientContracts1.WeekEnding = GetWeekEnding(dt)

        Dim p As New Crownwood.DotNetMagic.Controls.TabPage("ClientView", ClientTileView)
        p.Tag = TabItem1

        TabControl1.TabPages.Add(p)
        TabControl1.TabPages("ClientView").Selected = True

        TabItem1.Tab = p

        TabItem1.ItemInstance = ClientTileView
        TabItem1.ItemId = "ClientView"

        TabBase1.Add(TabItem1)

        ClientTileView.PopulateView(Id)

        RaiseEvent ClientView(Id, ClientContracts1.WeekEnding)


    End Sub


    ''' <summary>
    ''' Adds a new SearchResults tab on every call and copies the five job criteria into the results
    ''' view.
    ''' </summary>
    Public Sub ShowSearchResults(dt As DataTable, jdata As JobData)

        TabItem1 = New TabItem
        Dim c As New SearchResults(Me, dt)

        With jdata
            c.PrimarySkill = .PrimarySkill
            c.StartDate = .StartDate
            c.EndDate = .EndDate
            c.ShiftHours = .ShiftHours
            c.Shift = .Shift

        End With

        Dim p As New Crownwood.DotNetMagic.Controls.TabPage("SearchResults", c)

        p.Tag = TabItem1

        TabControl1.TabPages.Add(p)
        TabControl1.TabPages("SearchResults").Selected = True

        TabItem1.Tab = p

        TabItem1.ItemInstance = c
        TabItem1.ItemId = "SearchResults"

        TabBase1.Add(TabItem1)

    End Sub

    ''' <summary>
    ''' Optionally raises ShowOperativeDetails first, then returns the operative's Availability2
    ''' tab, creating one if needed. Entries are keyed by operative Id, but pages are titled with
    ''' the name, so selection is by name.
    ''' </summary>
    Public Function OperativeDblClick(ByVal Id As String, ByVal name As String, showOpPanel As Boolean) As Availability2

        If showOpPanel Then RaiseEvent ShowOperativeDetails(Id)

        For Each tab As TabItem In Me.TabBase1

            If tab.ItemId = Id Then
                TabControl.TabPages(name).Selected = True
                Return CType(tab.ItemInstance, Availability2)
            End If

        Next

        TabItem1 = New TabItem

        Dim form As New Availability2(Id, name)

        TabItem1.ItemInstance = form
        TabItem1.ItemId = Id
        form.Tag = TabItem1
        Dim p As New Crownwood.DotNetMagic.Controls.TabPage(name, form)

        p.Tag = TabItem1

        TabControl1.TabPages.Add(p)
        TabControl1.TabPages(name).Selected = True

        TabItem1.Tab = p

        TabBase1.Add(TabItem1)

        Return form

    End Function

    Public Sub OperativeDelete(contactId As String, removeFromAll As Boolean)

        RaiseEvent OperativeDeleted(contactId, removeFromAll)

    End Sub

    Public Sub OperativesUpdated()
        RaiseEvent OperativesListUpdated()

    End Sub


    Public Sub ClientListUpdated()

        RaiseEvent CustomersListUpdated()

    End Sub

    Public Sub AddToOperatives(Id As String)
        RaiseEvent OperativeToList(Id)
    End Sub

    ''' <summary>
    ''' Unlike the CurrentUser setter, this also raises UserChanged.
    ''' </summary>
    Public Sub NewUser(user As String)

        currentUser1 = user
        RaiseEvent UserChanged(user)

    End Sub

    ''' <summary>
    ''' OpenEmailTab returns a late-bound object, and the contact id is passed to its Recipient
    ''' method.
    ''' </summary>
    Public Function ShowEmailer(contactId As String) As Object

        Dim mailer As Object = RSObjectModel.Application.Factory.OpenEmailTab

        mailer.Recipient(contactId)

        Return mailer

    End Function

    ''' <summary>
    ''' Looks up the operative's mobile number, falling back to the MobileTel field of Contacts,
    ''' normalises it, and opens the quick-text dialog. It returns the text left in the dialog, or
    ''' "" when there is no usable number or an error occurs.
    ''' </summary>
    Public Function SendText(contactId As String, text As String) As String

        Dim number As String
        Dim quickText As Object

        Try

            ' OperativesModel must be set. A Nothing model or number throws into the Catch, which
            ' shows the error and returns "".
            number = OperativesModel.GetOperativesMobileTel(contactId)

            If String.IsNullOrEmpty(number.ToString.Trim()) Then number = _
                RSObjectModel.Application.DataService.DataServer.GetItem("Contacts", contactId, "MobileTel").ToString()

            number = MobileTelConditioning(number.ToString())

            If number IsNot Nothing Then

                quickText = RSObjectModel.Application.Factory.GetQuickText(number)

                If Not String.IsNullOrEmpty(text) Then quickText.SetText(text)

                quickText.showDialog()

                ' The text is read before Dispose, while the dialog object is still usable.
                Dim display As String = quickText.GetText

                quickText.Dispose()

                Return display


            Else
                MessageBox.Show("Cannot send text - there is no mobile number for this person")
                Return ""

            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString())

        End Try


        Return ""

    End Function

    ''' <summary>
    ''' Normalises a phone number to a digits-only form with a 44 prefix, or returns Nothing when
    ''' the number cannot be mapped.
    ''' </summary>
    Private Function MobileTelConditioning(rawNumber As String) As String

        rawNumber = rawNumber.Trim()

        ' Only digits survive, so spaces, dashes, brackets and a leading + are all dropped before
        ' the prefix tests.
        rawNumber = New String(rawNumber.Where(Function(c) Char.IsDigit(c)).ToArray())

        If String.IsNullOrEmpty(rawNumber) Then Return Nothing

        If Not IsNumeric(rawNumber) Then Return Nothing

        ' For example, "07123 456789" becomes "07123456789" and then "447123456789".
        If rawNumber.StartsWith("0") Then Return "44" & rawNumber.Substring(1)

        If rawNumber.StartsWith("+") Then Return rawNumber.Substring(1)

        ' "7123456789" becomes "447123456789". A number starting with any other digit, such as
        ' "1…", returns Nothing.
        If rawNumber.StartsWith("7") Then Return "44" & rawNumber

        If rawNumber.StartsWith("44") Then Return rawNumber

        Return Nothing


    End Function

    Public Sub CreateCallBack(contactId As String)


    End Sub

    ''' <summary>
    ''' Opens the pending-booking dialog for the client shown in the client view. It requires an
    ''' open client view with a client id.
    ''' </summary>
    Public Sub NewPendingBooking()

        Dim app As PendingDetails = Nothing

        Try

            If ClientContracts1 Is Nothing Then
                MessageBox.Show("Double click a Client in the left panel to open a Client View. Then click New Booking.")
                Return
            End If

            If String.IsNullOrEmpty(ClientContracts1.ClientId) Then
                Return
            End If

            app = New PendingDetails("")

            ' The client id is used as the client, the approver and the finance manager.
            app.PendingContract1.Company = ClientContracts1.CompanyName
            app.PendingContract1.CompanyId = ClientContracts1.CompanyId
            app.PendingContract1.ClientId = ClientContracts1.ClientId
            app.PendingContract1.ApproverId = ClientContracts1.ClientId
            app.PendingContract1.FinanceManagerId = ClientContracts1.ClientId

            ' A Cancel result returns here; the Finally block still disposes the dialog.
            If app.ShowDialog() = DialogResult.Cancel Then Return

            ' After a save, the view moves to the week containing the dialog's DateToShow and the
            ' tiles are rebuilt.
            ClientContracts1.WeekEnding = GetWeekEnding(app.DateToShow)

            ClientTileView.PopulateView(ClientContracts1.ClientId)

        Catch ex As Exception

            MessageBox.Show(ex.ToString())

        Finally

            If app IsNot Nothing Then
                app.Dispose()
            End If

        End Try

    End Sub

    Public Sub TabChanged()
        RaiseEvent ActiveTabChanged()
    End Sub

    ''' <summary>
    ''' Selects an open tab whose ItemId equals the given title; does nothing if none is open.
    ''' </summary>
    Public Sub ShowTab(ByVal text As String)

        For Each tab As TabItem In Me.TabBase1

            If tab.ItemId = text Then
                TabControl.TabPages(text).Selected = True
                Return
            End If
        Next


    End Sub

    ''' <summary>
    ''' ActiveTab must be set. CloseTab is raised before CloseTabPage, so subscribers see the page
    ''' while it is still registered.
    ''' </summary>
    Public Sub CloseActiveTab()

        Dim tab As Crownwood.DotNetMagic.Controls.TabPage = ActiveTab.Tab

        RaiseEvent CloseTab(tab)

        CloseTabPage(tab)

    End Sub

    ''' <summary>
    ''' Creates and registers the entry; callers store the returned item in their page's Tag. The
    ''' ByRef arguments are not reassigned here.
    ''' </summary>
    Public Function AddTabItem(ItemId As String, ByRef ItemInstance As Object, ByRef tab As Crownwood.DotNetMagic.Controls.TabPage) As TabItem

        Dim item As New TabItem

        item.ItemId = ItemId
        item.ItemInstance = ItemInstance
        item.Tab = tab
        TabBase1.Add(item)

        Return item


    End Function

    ''' <summary>
    ''' The view can veto the close through its late-bound CloseRequested, which returns False.
    ''' Otherwise the method returns True, including when no entry matches or an error is shown. It
    ''' removes only the registry entry, not the page, and clears the client view state whenever the
    ''' page title is ClientView.
    ''' </summary>
    Public Function CloseTabPage(tab As Crownwood.DotNetMagic.Controls.TabPage) As Boolean

        Try
            Dim item As TabItem = Nothing

            For Each it As TabItem In TabBase1

                If it.Tab Is tab Then
                    If Not it.ItemInstance.CloseRequested Then
                        Return False
                    End If
                    item = it
                    Exit For
                End If

            Next

            If String.Equals(tab.Title, "ClientView") Then
                ClientContracts1 = Nothing
                ClientTileView = Nothing
            End If
            If item IsNot Nothing Then TabBase1.Remove(item)

        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try

        Return True

    End Function

   


    ''' <summary>
    ''' The period string is passed unchanged as the Compliance search key.
    ''' </summary>
    Public Sub CRBCheck(period As String)

        ComplianceTab.ItemSearch(period)

    End Sub

    Public Sub L99Check()
        ComplianceTab.ItemSearch("L99")

    End Sub

    Public Sub VisaExpiry()

        ComplianceTab.ItemSearch("VisaExpiry")
    End Sub

    Public Sub VisaCheck()

        ComplianceTab.ItemSearch("VisaCheck")


    End Sub

    ''' <summary>
    ''' Single Compliance tab. It returns the existing view or a new one so that callers can run
    ''' ItemSearch on it.
    ''' </summary>
    Private Function ComplianceTab() As Compliance

        Dim tab As New TabItem
        '**** Only one Compliance tab - if it's open. bring it to the front.
        For Each tab In Me.TabBase1

            If tab.ItemId = "Compliance" Then
                TabControl.TabPages("Compliance").Selected = True
                Return CType(tab.ItemInstance, Compliance)

            End If

        Next


        Dim ob As New Compliance
        Dim p As New Crownwood.DotNetMagic.Controls.TabPage("Compliance", ob)

        p.Tag = AddTabItem("Compliance", ob, p)

        TabControl1.TabPages.Add(p)
        TabControl1.TabPages("Compliance").Selected = True


        Return ob


    End Function


    ''' <summary>
    ''' The Date property strips any time part before 7 days are added, and RefreshLists is raised
    ''' afterwards.
    ''' </summary>
    Private Sub OnWeekForward()

        currentWeekEnding = currentWeekEnding.Date.AddDays(7)

        RaiseEvent RefreshLists()

    End Sub


    ''' <summary>
    ''' Same as OnWeekForward, moving back 7 days.
    ''' </summary>
    Private Sub OnWeekBack()

        currentWeekEnding = currentWeekEnding.Date.AddDays(-7)

        RaiseEvent RefreshLists()
    End Sub

End Class
