' Start logs in as Admin, writes the shared rows the first time it runs, then shows a TempsMain
' and pumps messages so the screen has loaded before the test uses it. Seed turns name/value pairs
' into one row, saves it through the data service and fails the test unless the save answers ok;
' Start and SeedBooking build every row this way. Query reads rows back through the data server.
' Opened finds screens the controller has put in tabs, and Ctl reaches the controls those screens
' do not expose publicly.
Imports TempStaff2

' Test helper: the add-in's main screen opened as Class1.Startup opens it, over a client, two temps
' and their skills; rows written and read through the data server.
Public Module Temps
    ''' <summary>
    ''' Set after the first seeding, so the fixed ids are written only once, however many tests call
    ''' Start.
    ''' </summary>
    Private seeded As Boolean

    Public ReadOnly Property Monday As Date
        Get
            ' GetWeekEnding gives the last day of today's week, and six days back is its Monday;
            ' bookings start on that day.
            Return New WorkWeek().GetWeekEnding(Date.Today).AddDays(-6)
        End Get
    End Property

    Public Function Start() As TempsMain
        ' Both names are set before the screen opens, because the seeded Collections and HotLists
        ' rows belong to user Admin.
        RSObjectModel.Application.LoginName = "Admin"
        RSObjectModel.Application.ShortUser = "Admin"
        If Not seeded Then
            Seed("Companies", "CompanyId", "CO1", "CompanyName", "Acme Ltd", "Postcode", "ZZ1 1AA", "GridEast", 450000, "GridNorth", 250000)
            Seed("Contacts", "ContactId", "C1", "Descriptor", 1, "DisplayName", "Jane Client", "Company", "Acme Ltd", "CompanyId", "CO1",
                 "Postcode", "ZZ1 1AA", "CandidateRef", 501, "GridEast", 450000, "GridNorth", 250000)
            Seed("Collections", "ListItemId", "L1", "ListName", "Temp Clients", "ObjectId", "C1", "ItemType", 0, "Username", "Admin")
            Seed("Skills", "SkillId", "SK1", "Skill", "Welding", "SkillType", 1)
            ' Each tuple holds id, name, postcode, grid east and grid north. T1 is 3000 east and
            ' 2000 north of the client's grid point; T2 and T3 share a distant postcode.
            For Each t In {("T1", "Tom Temp", "ZZ1 2AB", 453000, 252000), ("T2", "Tina Worker", "ZZ5 5ZZ", 350000, 550000), ("T3", "Terry Hand", "ZZ5 5ZZ", 350000, 550000)}
                Seed("Contacts", "ContactId", t.Item1, "Descriptor", 2, "DisplayName", t.Item2, "Postcode", t.Item3, "GridEast", t.Item4,
                     "GridNorth", t.Item5, "CandidateRef", 100, "MobileTel", "07700 900001", "Email", "temp@test")
                Seed("Candidates", "ContactId", t.Item1, "PayRollNo", "P" & t.Item1)
                Seed("HotLists", "HotListId", "H" & t.Item1, "ObjectId", t.Item1, "Username", "Admin", "Type", 4)
                ' Only T1 and T2 get the Welding skill instance; T3 has none.
                If t.Item1 <> "T3" Then Seed("SkillInstances", "SkillInstId", "S" & t.Item1, "ObjectId", t.Item1, "SkillId", "SK1", "HitsCount", 1)
            Next
            seeded = True
        End If
        Dim main As New TempsMain
        main.Show()
        ' Lets the shown form's load and first paint run before the caller touches it.
        Application.DoEvents()
        Return main
    End Function

    Public Sub Seed(table As String, ParamArray values() As Object)
        ' The table's schema is fetched first, so NewRow has the real columns and typed fields.
        Dim ds As DataSet = RSObjectModel.Application.DataService.DataProperties.GetSubDataSet(New ArrayList From {table})
        Dim row As DataRow = ds.Tables(table).NewRow
        ' Values must come in name, value pairs: ("Skills", "SkillId", "SK1", "Skill", "Welding")
        ' sets two columns, and an odd count makes values(i + 1) throw.
        For i As Integer = 0 To values.Length - 1 Step 2
            row(CStr(values(i))) = values(i + 1)
        Next
        ds.Tables(table).Rows.Add(row)
        ' The reply is lower-cased before it is compared with ok, so any other answer fails the
        ' test at the seeding call.
        Assert.Equal("ok", CStr(RSObjectModel.Application.DataService.Datasave.SaveData(ds)).ToLower)
    End Sub

    ' A Monday-to-Friday booking of the operative at the client this week, with its Booked availability.
    Public Sub SeedBooking(id As String, operativeId As String, payRate As Decimal)
        ' The charge rate is the pay rate plus 10 (12.5 pays, 22.5 charges). Only Monday to Friday
        ' are flagged, which matches an EndDate four days after Monday.
        Seed("Contracts2", "ContractId", id, "CompanyId", "CO1", "CompanyName", "Acme Ltd", "ClientId", "C1", "DisplayName", "Jane Client",
             "OperativeId", operativeId, "Description", "Welder", "Notes", "None", "SiteName", "Main", "StartDate", Monday, "EndDate", Monday.AddDays(4), "Username", "Admin",
             "PayRate", payRate, "ChargeRate", payRate + 10, "PayPlan", 0, "WorkMon", True, "WorkTue", True, "WorkWed", True, "WorkThu", True, "WorkFri", True, "WorkSat", False, "WorkSun", False)
        ' The availability id is the contract id with an A in front; the row links to the contract
        ' by ContractId and covers the same five days.
        Seed("Availability", "AvailabilityId", "A" & id, "Designator", "Booked", "ContactId", "C1", "OperativeId", operativeId, "ContractId", id,
             "CompanyId", "CO1", "StartDate", Monday, "EndDate", Monday.AddDays(4), "AllocatedTo", 2, "PositionsCount", 0)
    End Sub

    Public Function Query(sql As String) As DataTable
        Return RSObjectModel.Application.DataService.DataServer.SQLQuery(sql)
    End Function

    ' The last screen of that type the controller opened in a tab.
    Public Function Opened(Of T As Class)() As T
        ' Pumps messages first, so a tab opened by a click just made is already in the collection.
        Application.DoEvents()
        ' Each tab becomes its instance as T, or Nothing if it is of another type. The last
        ' non-Nothing one is kept, so the newest match wins, and the result is Nothing when none
        ' matches.
        Return ControllerObj.TabCollection.Select(Function(i) TryCast(i.ItemInstance, T)).LastOrDefault(Function(f) f IsNot Nothing)
    End Function

    ' A control of a screen, by its designer name.
    Public Function Ctl(Of T)(form As Object, name As String) As T
        ' Reflection looks up a non-public instance property by the control's designer name. An
        ' unknown name gives Nothing from GetProperty, and GetValue then throws.
        Return CType(form.GetType().GetProperty(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form), T)
    End Function
End Module
