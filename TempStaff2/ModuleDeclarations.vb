''' <summary>
''' Loads one company's staffing data for a seven-day week ending on a given date, and keeps it in
''' three lists: availability records, pending requests and a cache of contracts. The properties
''' hand callers the live lists, not copies. GetData sets the week, clears the lists and the cache,
''' then runs GetAvailability, GetPending and VerifyData in that order; both queries filter on
''' CompanyId, so that property must be set first. GetContracts and FindContract share the contract
''' cache, keyed by ContractId, and both check it before querying. ContractLite is a plain holder
''' for contract fields, and each loader fills a different subset of them.
''' </summary>
Public Class TilesDataSource
    Private clientId1 As String = ""
    Private companyName1 As String
    Private companyId1 As String
    Private showAllCompanyContracts As Boolean = False
    ''' <summary>
    ''' The last day of the week being viewed. The queries cover the six days before it through
    ''' 23:59:59 on this day.
    ''' </summary>
    Private weekEnding As Date
    ''' <summary>
    ''' Filled by GetAvailability. VerifyData may later rewrite the ContactId of some entries.
    ''' </summary>
    Private availabilityRecords As New List(Of Availability)
    Private pendingRecords As New List(Of PendingObj)
    ''' <summary>
    ''' Contract cache keyed by ContractId. Only GetData clears it, so entries stay across
    ''' GetContracts and FindContract calls until the next GetData.
    ''' </summary>
    Private contractRecords As New List(Of ContractLite)

    Public ReadOnly Property AvailabilityItems() As List(Of Availability)
        Get
            Return availabilityRecords
        End Get
    End Property

    Public ReadOnly Property PendingItems() As List(Of PendingObj)
        Get
            Return pendingRecords
        End Get
    End Property

    Public ReadOnly Property ContractItems() As List(Of ContractLite)
        Get
            Return contractRecords
        End Get
    End Property

    Public Property AllCompanyTileView() As Boolean
        Get
            Return showAllCompanyContracts
        End Get
        Set(ByVal value As Boolean)
            showAllCompanyContracts = value
        End Set
    End Property

    Public Property ClientId() As String
        Get
            Return clientId1
        End Get
        Set(ByVal value As String)
            clientId1 = value
        End Set
    End Property

    Public Property CompanyName() As String
        Get
            Return companyName1
        End Get
        Set(ByVal value As String)
            companyName1 = value
        End Set
    End Property

    Public Property CompanyId() As String
        Get
            Return companyId1
        End Get
        Set(ByVal value As String)
            companyId1 = value
        End Set
    End Property

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal. For example,
    ''' O'Neil becomes O''Neil, which the database reads back as O'Neil. Nothing is passed through
    ''' unchanged.
    ''' </summary>
    Private Shared Function SqlValue(value As String) As String
        If value Is Nothing Then
            Return Nothing
        End If
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' The caller must set CompanyId first, because GetAvailability and GetPending filter on it.
    ''' The client argument is only stored in ClientId.
    ''' </summary>
    Public Sub GetData(client As String, weekEnd As Date)
        'contracts either current or in the future as from ending date given
        weekEnding = weekEnd
        ' The cache is cleared here so that contracts looked up for an earlier week or company do
        ' not carry over.
        contractRecords.Clear()
        clientId1 = client
        availabilityRecords.Clear()
        pendingRecords.Clear()
        GetAvailability()
        GetPending()
        ' Runs last because it rewrites records that GetAvailability has just loaded. Through
        ' FindContract it can also add contracts to the cache.
        VerifyData()
    End Sub

    Private Sub GetAvailability()
        Dim fieldName As String = "ContactId"
        Dim identifier As String = ClientId
        fieldName = "CompanyId"
        identifier = CompanyId
        ' The filter keeps any record that overlaps the week. It must start on or before the last
        ' day at 23:59:59 and end on or after the first day, since EndDate is compared with a
        ' date-only string. If weekEnding is a Sunday, a booking that ran only from the previous
        ' Thursday to Monday still matches.
        Dim sql As String = "Select AvailabilityId, Designator, ContactId, ContractId, OperativeId, CompanyId, StartDate, EndDate, AllocatedTo, PositionsCount From Availability where 
                                   (Designator = 'Pending' OR Designator='Booked') AND StartDate<='{0}T23:59:59' AND EndDate >= '{1}' AND {2} = '{3}'"
        ' The filter column is CompanyId and the value is the CompanyId property, escaped through
        ' SqlValue.
        Dim dt As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sql, weekEnding.ToString("yyyy-MM-dd"), weekEnding.AddDays(-6).ToString("yyyy-MM-dd"), fieldName, SqlValue(identifier)))
        If dt.Rows.Count > 0 Then
            For Each dr As DataRow In dt.Rows
                Dim designator As String = dr("Designator").ToString
                If designator = "Pending" OrElse designator = "Booked" Then
                    Dim obj As New Availability
                    With obj
                        ' Column 0 is AvailabilityId, the first column in the select list.
                        .AvailabilityId = dr(0).ToString
                        .Designator = dr("Designator").ToString
                        .OperativeId = dr("OperativeId").ToString
                        .StartDate = dr("StartDate")
                        .EndDate = dr("EndDate")
                        .ContactId = dr("ContactId").ToString
                        .ContractId = dr("ContractId").ToString
                        .CompanyId = dr("CompanyId").ToString
                        .AllocatedTo = dr("AllocatedTo")
                        ' With no stored count, the count is derived from AllocatedTo. A value
                        ' above 2 gives 1 position; 0, 1 or 2 gives 0. So AllocatedTo 3 with a
                        ' null count yields PositionsCount 1.
                        If dr.IsNull("PositionsCount") Then
                            If .AllocatedTo > 2 Then
                                .PositionsCount = 1
                            Else
                                .PositionsCount = 0
                            End If
                        Else
                            .PositionsCount = dr("PositionsCount")
                        End If
                        availabilityRecords.Add(obj)
                    End With
                End If
            Next
        End If
        ' The table has been copied into Availability objects, so it is released here.
        dt.Dispose()
    End Sub

    Private Sub GetPending()
        ' Uses the same week window as GetAvailability, but the end bound is written out as
        ' midnight. Unlike availability, there is no Designator filter, so every overlapping
        ' pending row is loaded.
        Dim sql As String = "Select * From PendingContracts Where StartDate<='{0}T23:59:59' AND EndDate >= '{1}T00:00:00' AND {2} = '{3}'"
        Dim fieldName As String = "ContactId"
        Dim identifier As String = ClientId
        fieldName = "CompanyId"
        identifier = CompanyId
        Dim dt As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sql, weekEnding.ToString("yyyy-MM-dd"),
                                                                                 weekEnding.AddDays(-6).ToString("yyyy-MM-dd"), fieldName, SqlValue(identifier)))
        ' No row-count guard is needed: an empty table simply adds nothing.
        For Each dr As DataRow In dt.Rows
            Dim obj As New PendingObj
            With obj
                .PendingId = dr(0).ToString
                .StartDate = CDate(dr("StartDate"))
                .EndDate = CDate(dr("EndDate"))
                .Position = dr("Position").ToString
                .CompanyName = dr("CompanyName").ToString
                .Notes = dr("Notes").ToString
                .RequestedBy = dr("RequestedBy").ToString
                .ContactId = dr("ContactId").ToString
                .CompanyId = dr("CompanyId").ToString
                .Shift = dr("Shift").ToString
                .KeySkill1 = dr("KeySkill1").ToString
                .KeySkill2 = dr("KeySkill2").ToString
                .Sitename = dr("Sitename").ToString
                .ShiftHours = dr("ShiftHours").ToString
                ' A null count becomes 0 here. There is no AllocatedTo-based fallback as in
                ' GetAvailability.
                If dr.IsNull("PositionsCount") Then
                    .PositionsCount = 0
                Else
                    .PositionsCount = CInt(dr("PositionsCount"))
                End If
                ' Each day flag treats a null as not working. The same pattern repeats for all
                ' seven days.
                If dr.IsNull("Mon") Then
                    .Mon = False
                Else
                    .Mon = CBool(dr("Mon"))
                End If
                If dr.IsNull("Tue") Then
                    .Tue = False
                Else
                    .Tue = CBool(dr("Tue"))
                End If
                If dr.IsNull("Wed") Then
                    .Wed = False
                Else
                    .Wed = CBool(dr("Wed"))
                End If
                If dr.IsNull("Thu") Then
                    .Thu = False
                Else
                    .Thu = CBool(dr("Thu"))
                End If
                If dr.IsNull("Fri") Then
                    .Fri = False
                Else
                    .Fri = CBool(dr("Fri"))
                End If
                If dr.IsNull("Sat") Then
                    .Sat = False
                Else
                    .Sat = CBool(dr("Sat"))
                End If
                If dr.IsNull("Sun") Then
                    .Sun = False
                Else
                    .Sun = CBool(dr("Sun"))
                End If
                ' Select * returns whatever columns the table has. Postcode is read only when the
                ' result contains it, because indexing a missing column would throw; otherwise it
                ' is left empty.
                If dt.Columns.Contains("Postcode") Then
                    .Postcode = dr("Postcode").ToString
                Else
                    .Postcode = ""
                End If
                pendingRecords.Add(obj)
            End With
        Next

    End Sub

    ''' <summary>
    ''' Fetches a contract row for each tile whose ContractId is not yet cached. This query selects
    ''' fewer columns than FindContract. As a result, contracts cached here have no Description,
    ''' Shift, WorkHours, Notes, Sitename or PayRate set, and FindContract returns such entries from
    ''' the cache without filling them in.
    ''' </summary>
    Public Sub GetContracts(bookedItems As List(Of Availability))
        Dim sql As String = "Select CompanyName, CompanyId, ClientId, VacancyId, ClientAccount, WorkMon," &
            "WorkTue,WorkWed,WorkThu,WorkFri, WorkSat, WorkSun, ShiftTimes From Contracts2 Where ContractId = '{0}' "
        Dim dt As DataTable = Nothing
        For Each avTile As Availability In bookedItems
            ' The cache is checked by ContractId, the same key the rows are fetched by, so each
            ' contract is loaded once. Contracts already cached by FindContract count too.
            If contractRecords.Find(Function(p) p.ContractId = avTile.ContractId) Is Nothing Then
                'then have to get it.
                dt = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sql, SqlValue(avTile.ContractId)))
                ' When no contract row exists, nothing is cached, so the next tile of that contract
                ' queries again.
                If dt IsNot Nothing AndAlso dt.Rows.Count <> 0 Then
                    ' Only the first returned row is used, even if several rows share the
                    ' ContractId.
                    Dim contractLite As New ContractLite
                    contractLite.ContractId = avTile.ContractId
                    contractLite.CompanyId = dt.Rows(0)("CompanyId").ToString
                    contractLite.CompanyName = dt.Rows(0)("CompanyName").ToString
                    contractLite.ClientAccount = dt.Rows(0)("ClientAccount").ToString
                    contractLite.ShiftTimes = dt.Rows(0)("ShiftTimes").ToString
                    ' The day flags depend on AllocatedTo, not only on the row. With 1, only
                    ' Saturday and Sunday are set True. With 2, all seven flags are copied from
                    ' the row. Any other value leaves all seven False.
                    If avTile.AllocatedTo = 1 Then
                        contractLite.WorkSat = True
                        contractLite.WorkSun = True
                    ElseIf avTile.AllocatedTo = 2 Then
                        contractLite.WorkMon = CBool(dt.Rows(0)("WorkMon"))
                        contractLite.WorkTue = CBool(dt.Rows(0)("WorkTue"))
                        contractLite.WorkWed = CBool(dt.Rows(0)("WorkWed"))
                        contractLite.WorkThu = CBool(dt.Rows(0)("WorkThu"))
                        contractLite.WorkFri = CBool(dt.Rows(0)("WorkFri"))
                        contractLite.WorkSat = CBool(dt.Rows(0)("WorkSat"))
                        contractLite.WorkSun = CBool(dt.Rows(0)("WorkSun"))
                    End If
                    ' The cached entry is built from the first tile that needs it. Later tiles
                    ' with the same ContractId but a different AllocatedTo reuse these day flags.
                    contractLite.ClientId = dt.Rows(0)("ClientId").ToString
                    contractRecords.Add(contractLite)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the cached contract if present; otherwise it queries Contracts2, caches the row and
    ''' returns it. Not-found and failed queries return Nothing and cache nothing, so a later call
    ''' for the same id queries again.
    ''' </summary>
    Public Function FindContract(contractId As String) As ContractLite
        Dim tile As ContractLite = contractRecords.Find(Function(p) p.ContractId = contractId)
        If tile IsNot Nothing Then
            Return tile
        End If
        Dim sql As String = "Select CompanyName, CompanyId, ClientId, VacancyId, ClientAccount, Description, WorkMon," &
         " WorkTue, WorkWed, WorkThu, WorkFri, WorkSat, WorkSun, Shift, WorkHours, Notes, Sitename, PayRate, ShiftTimes From Contracts2 Where ContractId = '{0}' "
        'this should find none active current contracts.
        Dim dt
        Try
            ' Shows the wait cursor during the query. The Finally block restores it on every exit,
            ' including the early Returns.
            Cursor.Current = Cursors.WaitCursor
            dt = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sql, SqlValue(contractId)))
            ' Covers a failed query, as opposed to a query that simply matched no row.
            If dt Is Nothing Then
                Return Nothing
            End If
            If dt.Rows.Count = 0 Then
                Return Nothing
            Else
                Dim dr As DataRow = dt.Rows(0)
                Dim tileItem As New ContractLite
                With tileItem
                    .ContractId = contractId
                    .CompanyId = dr("CompanyId").ToString
                    .CompanyName = dr("CompanyName").ToString
                    .ClientAccount = dr("ClientAccount").ToString
                    .Description = dr("Description").ToString
                    ' CBool on a null day column throws. That lands in the Catch below, so the
                    ' call returns Nothing and caches nothing.
                    .WorkMon = CBool(dr("WorkMon"))
                    .WorkTue = CBool(dr("WorkTue"))
                    .WorkWed = CBool(dr("WorkWed"))
                    .WorkThu = CBool(dr("WorkThu"))
                    .WorkFri = CBool(dr("WorkFri"))
                    .WorkSat = CBool(dr("WorkSat"))
                    .WorkSun = CBool(dr("WorkSun"))
                    .Description = dr("Description").ToString
                    .Shift = dr("Shift").ToString
                    .WorkHours = dr("WorkHours").ToString
                    .Notes = dr("Notes").ToString
                    .Sitename = dr("Sitename").ToString
                    .ClientId = dr("ClientId").ToString
                    ' A null PayRate is replaced in the DataRow itself, so the CDec below gets a
                    ' number and yields 0.
                    If dr.IsNull("PayRate") Then
                        dr("PayRate") = 0.0
                    End If
                    .PayRate = CDec(dr("PayRate"))
                    .ShiftTimes = dr("ShiftTimes").ToString
                    ' Cached by ContractId so a repeat call skips the query. GetContracts then
                    ' also sees this contract as loaded.
                    contractRecords.Add(tileItem)
                    Return tileItem
                End With
            End If
        Catch ex As Exception
            ' Any error is shown to the user and swallowed. Control then reaches the final Return
            ' Nothing.
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Selects the availability records whose ContactId is empty or equal to their OperativeId. For
    ''' each, it looks up the contract through FindContract and copies the contract's ClientId into
    ''' the record's ContactId. Records whose contract cannot be found keep their original
    ''' ContactId. Because FindContract may query the database, this can issue one query per
    ''' uncached contract.
    ''' </summary>
    Private Sub VerifyData()
        'find the deleted contracts
        Dim clientAvails As List(Of Availability) = availabilityRecords.FindAll(Function(p) p.ContactId = "" Or p.ContactId = p.OperativeId)
        Dim contract As ContractLite
        If clientAvails.Count > 0 Then
            'then the contract has been deleted
            For Each availRec As Availability In clientAvails
                'need to find out what ops were available for
                contract = FindContract(availRec.ContractId)
                If contract IsNot Nothing Then
                    ' Writes through the entry in availabilityRecords found by AvailabilityId. If
                    ' two records shared an id, only the first would be updated.
                    availabilityRecords.Find(Function(p) p.AvailabilityId = availRec.AvailabilityId).ContactId = contract.ClientId
                End If
            Next
        End If
    End Sub
End Class

''' <summary>
''' Plain holder for contract fields. GetContracts fills identity fields, ShiftTimes and day flags
''' that depend on AllocatedTo. FindContract fills nearly every field from the row. Neither method
''' in this file sets StartDate, EndDate, DisplayName or OperativeId.
''' </summary>
Public Class ContractLite
    Private _ContractId As String
    Private _CompanyName As String
    Private _CompanyId As String
    Private _ClientId As String
    Private _DisplayName As String
    Private _StartDate As Date
    Private _EndDate As Date
    Private _Description As String
    Private _OperativeId As String
    ''' <summary>
    ''' The meaning of the seven day flags depends on the loader. FindContract copies them straight
    ''' from the row, while GetContracts derives them from the tile's AllocatedTo.
    ''' </summary>
    Private _WorkMon As Boolean
    Private _WorkTue As Boolean
    Private _WorkWed As Boolean
    Private _WorkThu As Boolean
    Private _WorkFri As Boolean
    Private _WorkSat As Boolean
    Private _WorkSun As Boolean
    Private _ClientAccount As String
    Private _Shift As String
    Private _WorkHours As String
    Private _Notes As String
    Private _Sitename As String
    ''' <summary>
    ''' Set only by FindContract, where a null database value becomes 0. Contracts cached by
    ''' GetContracts keep the Decimal default of 0.
    ''' </summary>
    Private _PayRate As Decimal
    ''' <summary>
    ''' Filled by both loaders, so it is present on every cached contract.
    ''' </summary>
    Private _ShiftTimes As String

    Public Property ContractId As String
        Get
            Return _ContractId
        End Get
        Set(ByVal value As String)
            _ContractId = value
        End Set
    End Property

    Public Property CompanyName As String
        Get
            Return _CompanyName
        End Get
        Set(ByVal value As String)
            _CompanyName = value
        End Set
    End Property

    Public Property CompanyId As String
        Get
            Return _CompanyId
        End Get
        Set(ByVal value As String)
            _CompanyId = value
        End Set
    End Property

    Public Property ClientId As String
        Get
            Return _ClientId
        End Get
        Set(ByVal value As String)
            _ClientId = value
        End Set
    End Property

    Public Property DisplayName As String
        Get
            Return _DisplayName
        End Get
        Set(ByVal value As String)
            _DisplayName = value
        End Set
    End Property

    Public Property StartDate As Date
        Get
            Return _StartDate
        End Get
        Set(ByVal value As Date)
            _StartDate = value
        End Set
    End Property

    Public Property EndDate As Date
        Get
            Return _EndDate
        End Get
        Set(ByVal value As Date)
            _EndDate = value
        End Set
    End Property

    Public Property Description As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property

    Public Property OperativeId As String
        Get
            Return _OperativeId
        End Get
        Set(ByVal value As String)
            _OperativeId = value
        End Set
    End Property

    Public Property WorkMon As Boolean
        Get
            Return _WorkMon
        End Get
        Set(ByVal value As Boolean)
            _WorkMon = value
        End Set
    End Property

    Public Property WorkTue As Boolean
        Get
            Return _WorkTue
        End Get
        Set(ByVal value As Boolean)
            _WorkTue = value
        End Set
    End Property

    Public Property WorkWed As Boolean
        Get
            Return _WorkWed
        End Get
        Set(ByVal value As Boolean)
            _WorkWed = value
        End Set
    End Property

    Public Property WorkThu As Boolean
        Get
            Return _WorkThu
        End Get
        Set(ByVal value As Boolean)
            _WorkThu = value
        End Set
    End Property

    Public Property WorkFri As Boolean
        Get
            Return _WorkFri
        End Get
        Set(ByVal value As Boolean)
            _WorkFri = value
        End Set
    End Property

    Public Property WorkSat As Boolean
        Get
            Return _WorkSat
        End Get
        Set(ByVal value As Boolean)
            _WorkSat = value
        End Set
    End Property

    Public Property WorkSun As Boolean
        Get
            Return _WorkSun
        End Get
        Set(ByVal value As Boolean)
            _WorkSun = value
        End Set
    End Property

    Public Property ClientAccount As String
        Get
            Return _ClientAccount
        End Get
        Set(ByVal value As String)
            _ClientAccount = value
        End Set
    End Property

    Public Property Shift As String
        Get
            Return _Shift
        End Get
        Set(ByVal value As String)
            _Shift = value
        End Set
    End Property

    Public Property WorkHours As String
        Get
            Return _WorkHours
        End Get
        Set(ByVal value As String)
            _WorkHours = value
        End Set
    End Property

    Public Property Notes As String
        Get
            Return _Notes
        End Get
        Set(ByVal value As String)
            _Notes = value
        End Set
    End Property

    Public Property Sitename As String
        Get
            Return _Sitename
        End Get
        Set(ByVal value As String)
            _Sitename = value
        End Set
    End Property

    Public Property PayRate As Decimal
        Get
            Return _PayRate
        End Get
        Set(ByVal value As Decimal)
            _PayRate = value
        End Set
    End Property

    Public Property ShiftTimes As String
        Get
            Return _ShiftTimes
        End Get
        Set(ByVal value As String)
            _ShiftTimes = value
        End Set
    End Property

End Class
