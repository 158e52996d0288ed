' Turns one named search criterion into a query, runs it, and keeps the rows as the current result
' set, with three methods that fold another table into that set by key. The constructor takes a
' Search and reads the controller and settings once. Search then finds the matching controller
' items and sends each one, by its SearchType, to a builder. Most builders pick a SQL fragment
' array by SearchFor, join it, drop the placed-candidate filter when IncludePlaced is set, add one
' condition and an optional team access clause, and run it through RRdata.DataServer.SQLQuery.
' Each builder replaces dtResults and writes item.ResultsCount; MergeOR, MergeAND and MergeNOT
' read dtResults, so it must already hold a table.
Imports System.Threading

Public Class SQLSearch
    ''' <summary>
    ''' Each fragment array is joined in order with no separators, so Environment.NewLine entries
    ''' are the only line breaks. Most arrays end in "AND " or "WHERE " so that a builder can append
    ''' one bracketed condition directly.
    ''' </summary>
    Private sqlCandidates() As String = {"SELECT DISTINCT Contacts.*  FROM Candidates INNER JOIN ", Environment.NewLine, "Contacts ON Candidates.ContactId = Contacts.ContactId", Environment.NewLine, "WHERE (Contacts.Descriptor = 2) AND (Candidates.Placed = 0) AND "}
    Private sqlClients() As String = {"SELECT DISTINCT Contacts.* FROM Contacts ", Environment.NewLine, "WHERE (Descriptor LIKE '1%') AND "}
    Private sqlCompanies() As String = {"SELECT DISTINCT Companies.* FROM Companies ", Environment.NewLine, "WHERE "}
    Private sqlVacancies() As String = {"SELECT DISTINCT Vacancies.* FROM Vacancies ", Environment.NewLine, "WHERE (Status=0) AND "}
    ''' <summary>
    ''' The Orig skill arrays join the Skills table and filter SkillType below 2, so a condition can
    ''' test Skills.Skill by name. They are chosen when the SearchSkillsByName setting is on.
    ''' </summary>
    Private CandSkillsOrig() As String = {"SELECT DISTINCT Contacts.*, SkillInstances.HitsCount ", Environment.NewLine, "FROM SkillInstances INNER JOIN ", Environment.NewLine, "Skills ON SkillInstances.SkillId = Skills.SkillId INNER JOIN ", Environment.NewLine, "Candidates ON SkillInstances.ObjectId = Candidates.ContactId INNER JOIN ", Environment.NewLine, "Contacts ON Contacts.ContactId = Candidates.ContactId", Environment.NewLine, "WHERE (SkillType <2) AND (Candidates.Placed = 0) AND "}
    ''' <summary>
    ''' The skill arrays without Orig go straight from the entity to SkillInstances, so the appended
    ''' condition must test SkillInstances.SkillId, which GetSkillId looks up by name.
    ''' </summary>
    Private CandSkills() As String = {"SELECT DISTINCT Contacts.*, SkillInstances.HitsCount ", Environment.NewLine, "FROM Candidates INNER JOIN ", Environment.NewLine, "Contacts ON Candidates.ContactId = Contacts.ContactId INNER JOIN ", Environment.NewLine, "SkillInstances ON Contacts.ContactId = SkillInstances.ObjectId", Environment.NewLine, "WHERE (Candidates.Placed = 0) AND "}
    Private ClientSkillsOrig() As String = {"SELECT DISTINCT Contacts.*, SkillInstances.HitsCount ", Environment.NewLine, "FROM SkillInstances INNER JOIN", Environment.NewLine, "Skills ON SkillInstances.SkillId = Skills.SkillId INNER JOIN", Environment.NewLine, "Contacts ON SkillInstances.ObjectId = Contacts.ContactId", Environment.NewLine, "Where (SkillType <2) AND (Contacts.Descriptor LIKE '1%') AND "}
    Private ClientSkills() As String = {"SELECT Distinct Contacts.*, SkillInstances.HitsCount FROM Contacts INNER JOIN", Environment.NewLine, "SkillInstances ON Contacts.ContactId = SkillInstances.ObjectId", Environment.NewLine, "Where Descriptor=1 AND"}
    Private CompanySkillsOrig() As String = {"SELECT DISTINCT Companies.*, SkillInstances.HitsCount ", Environment.NewLine, "FROM SkillInstances INNER JOIN", Environment.NewLine, "Skills ON SkillInstances.SkillId = Skills.SkillId INNER JOIN", Environment.NewLine, "Companies ON SkillInstances.ObjectId = Companies.CompanyId", Environment.NewLine, "WHERE "}
    Private CompanySkills() As String = {"SELECT DISTINCT Companies.*, SkillInstances.HitsCount ", Environment.NewLine, "FROM Companies INNER JOIN", Environment.NewLine, "SkillInstances ON Companies.CompanyId = SkillInstances.ObjectId", Environment.NewLine, "WHERE "}
    Private VacancySkillsOrig() As String = {"SELECT DISTINCT Vacancies.*, SkillInstances.HitsCount ", Environment.NewLine, "FROM SkillInstances INNER JOIN", Environment.NewLine, "Skills ON SkillInstances.SkillId = Skills.SkillId INNER JOIN", Environment.NewLine, "Vacancies ON SkillInstances.ObjectId = Vacancies.JobNumber", Environment.NewLine, "WHERE (Status=0) AND "}
    Private VacancySkills() As String = {"SELECT DISTINCT Vacancies.*, SkillInstances.HitsCount ", Environment.NewLine, "FROM Vacancies INNER JOIN", Environment.NewLine, "SkillInstances ON Vacancies.JobNumber = SkillInstances.ObjectId", Environment.NewLine, "WHERE (Status=0) AND "}
    ''' <summary>
    ''' The segment arrays end open after "AND " or "WHERE "; Segments appends an exact match on
    ''' Segments.Segment.
    ''' </summary>
    Private CandSegments() As String = {"SELECT DISTINCT Contacts.* ", Environment.NewLine, "FROM SgmtInstances INNER JOIN ", Environment.NewLine, "Segments ON SgmtInstances.SegmentId = Segments.SegmentId INNER JOIN ", Environment.NewLine, "Candidates ON SgmtInstances.ObjectId = Candidates.ContactId INNER JOIN ", Environment.NewLine, "Contacts ON Contacts.ContactId = Candidates.ContactId", Environment.NewLine, "WHERE (Candidates.Placed = 0) AND "}
    Private ClientSegments() As String = {"SELECT DISTINCT Contacts.* ", Environment.NewLine, "FROM SgmtInstances INNER JOIN", Environment.NewLine, "Segments ON SgmtInstances.SegmentId = Segments.SegmentId INNER JOIN", Environment.NewLine, "Contacts ON SgmtInstances.ObjectId = Contacts.ContactId", Environment.NewLine, "Where (Contacts.Descriptor LIKE '1%') AND "}
    Private CompanySegments() As String = {"SELECT DISTINCT Companies.* ", Environment.NewLine, "FROM SgmtInstances INNER JOIN", Environment.NewLine, "Segments ON SgmtInstances.SegmentId = Segments.SegmentId INNER JOIN", Environment.NewLine, "Companies ON SgmtInstances.ObjectId = Companies.CompanyId", Environment.NewLine, "WHERE "}
    Private VacancySegments() As String = {"SELECT DISTINCT Vacancies.*", Environment.NewLine, "FROM SgmtInstances INNER JOIN", Environment.NewLine, "Segments ON SgmtInstances.SegmentId = Segments.SegmentId INNER JOIN", Environment.NewLine, "Vacancies ON SgmtInstances.ObjectId = Vacancies.JobNumber", Environment.NewLine, "WHERE (Status=0) AND "}
    ''' <summary>
    ''' Used only by Clearances, which can add a condition on a Certifications column such as
    ''' CertificateId through this join.
    ''' </summary>
    Private ClearancesSQL() As String = {"SELECT DISTINCT Contacts.*", Environment.NewLine, "From Contacts INNER JOIN  Candidates ON Contacts.ContactId = Candidates.ContactId INNER JOIN", Environment.NewLine, "Certifications ON Contacts.ContactId = Certifications.ContactId", Environment.NewLine, "WHERE (Candidates.Placed = 0) AND "}
    ''' <summary>
    ''' The hot-list arrays stop inside an open "(HotLists.Username = " comparison. HotList appends
    ''' the quoted login name and the closing bracket. AllHotLists removes the opening text instead,
    ''' so no user filter is left.
    ''' </summary>
    Private ClientHotList() As String = {"SELECT DISTINCT Contacts.* ", Environment.NewLine, "FROM Contacts INNER JOIN HotLists ON Contacts.ContactId = HotLists.ObjectId", Environment.NewLine, " Where (Contacts.Descriptor LIKE '1%') AND (HotLists.Type=0) AND (HotLists.Username = "}
    Private CompanyHotList() As String = {"SELECT DISTINCT Companies.*", Environment.NewLine, "FROM Companies INNER JOIN HotLists ON Companies.CompanyId = HotLists.ObjectId", Environment.NewLine, "Where (HotLists.Type=1) AND (HotLists.Username = "}
    Private CandidateHotList() As String = {"SELECT DISTINCT Contacts.* ", Environment.NewLine, "FROM Contacts INNER JOIN HotLists ON Contacts.ContactId = HotLists.ObjectId INNER JOIN Candidates ON Contacts.ContactId = Candidates.ContactId", " Where (Candidates.Placed = 0) AND (Contacts.Descriptor LIKE '2%') AND (HotLists.Type=0) AND (HotLists.Username = "}
    ''' <summary>
    ''' A String.Format template: {0} is the descriptor and {1} the quoted status value. It has no
    ''' trailing AND, so any access clause added after it has to start with " AND".
    ''' </summary>
    Private sqlLangs() As String = {"SELECT DISTINCT Contacts.* From Contacts Inner Join ", "Attachments ON Contacts.ContactId = Attachments.Id INNER JOIN ", "Status ON Attachments.Ref = Status.StatusId ", "WHERE (Attachments.AttachmentType = 42) AND (Descriptor = {0}) AND (Status.StatusValue = '{1}')"}
    ''' <summary>
    ''' The sector templates hold {0} in both halves of a UNION. SectorSearch adds the access clause
    ''' before "Union" and at the end so that both SELECTs are filtered, then fills every {0} with
    ''' one pattern.
    ''' </summary>
    Private sqlClientsSector() As String = {"SELECT Distinct Contacts.* ", "FROM SectorInstances INNER JOIN ", " Sectors ON SectorInstances.SectorId = Sectors.SectorId INNER JOIN ", "Contacts ON SectorInstances.ObjectId = Contacts.ContactId ", "Where Contacts.Descriptor = 1 AND Sectors.Sector Like N'{0}' Union ", "Select Distinct Contacts.* ", "From Contacts Where Contacts.Descriptor=1 AND Contacts.Sector Like N'{0}'"}
    Private sqlCompaniesSector() As String = {"SELECT Distinct Companies.* ", "FROM SectorInstances INNER JOIN ", " Sectors ON SectorInstances.SectorId = Sectors.SectorId INNER JOIN ", "Companies ON SectorInstances.ObjectId = Companies.CompanyId ", "Where Sectors.Sector Like N'{0}' Union ", "Select Distinct Companies.* ", "From Companies Where Companies.Sector Like N'{0}'"}
    Private sqlCandidatesSector() As String = {"SELECT Distinct Contacts.* FROM Sectors INNER JOIN ", " SectorInstances ON Sectors.SectorId = SectorInstances.SectorId INNER JOIN ", "Contacts INNER JOIN ", " Candidates ON Contacts.ContactId = Candidates.ContactId ON SectorInstances.ObjectId = Contacts.ContactId ", "Where (Candidates.Placed = 0) AND (Sectors.Sector Like N'{0}') Union Select Distinct Contacts.* ", "From Contacts Where Contacts.Descriptor=2 AND Contacts.Sector Like N'{0}'"}
    ''' <summary>
    ''' Template filled by TempAvailability: {0} is the descriptor and {1} the start date text. The
    ''' date must match StartDate exactly.
    ''' </summary>
    Private sqlTempAvail As String = "Select Distinct Contacts.* FROM Contacts INNER JOIN  Availability ON Contacts.ContactId = Availability.OperativeId WHERE (Descriptor={0}) AND (Availability.Designator Like 'Available%') AND (Availability.StartDate = '{1}')"
    ''' <summary>
    ''' {0} is a start date used twice: contacts whose availability on that date is 'Unknown',
    ''' united with descriptor 2 contacts that have no availability row for that date.
    ''' </summary>
    Private sqlTempsUnknown As String = "SELECT Distinct Contacts.* FROM Availability INNER JOIN  Contacts ON Availability.OperativeId = Contacts.ContactId Where (Availability.Designator = 'Unknown' AND Availability.StartDate = '{0}') Union Select Distinct * From Contacts Where Contacts.Descriptor=2 AND Not Exists(SELECT OperativeId FROM Availability Where (Availability.OperativeId = Contacts.ContactId) AND  Availability.StartDate = '{0}')"
    ''' <summary>
    ''' The search being run. Its SearchId and SearchFor choose the items and templates, and its
    ''' TeamCode feeds the access clause.
    ''' </summary>
    Private searchObj As Search
    ''' <summary>
    ''' Result of the most recent builder call, replaced whole each time. The Merge methods change
    ''' it in place.
    ''' </summary>
    Private dtResults As DataTable
    Private Controller As SearchController
    ''' <summary>
    ''' Table name given to SQLQuery and to the proximity search. It is "Contacts" unless the search
    ''' table is Companies or Vacancies.
    ''' </summary>
    Private tableName As String = "Contacts"
    ''' <summary>
    ''' Copied from settings once, so a later settings change is not seen by this instance.
    ''' </summary>
    Private applyTeamRules As Boolean

    ''' <summary>
    ''' The CType cast throws InvalidCastException if the active document's inspector is not a
    ''' SearchGUI, so this class can only be built while that screen is active.
    ''' </summary>
    Public Sub New(ByRef sch As Search)

        searchObj = sch
        Me.Controller = CType(RSObjectModel.Application.ActiveDocument.Inspector, SearchGUI).Controller
        If sch.SearchTable = "Companies" Or sch.SearchTable = "Vacancies" Then
            tableName = sch.SearchTable
        End If
        applyTeamRules = CType(RSObjectModel.Application.Settings, Settings).ApplyTeamRules

    End Sub

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a '...' literal; for example, O'Neil
    ''' becomes O''Neil. Nothing becomes an empty string. % and _ are left as they are, so in the
    ''' LIKE patterns they still act as wildcards.
    ''' </summary>
    Private Shared Function SqlQuote(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Parses with the invariant culture and Float style, which accepts surrounding spaces, a sign,
    ''' a decimal point and an exponent but no thousands separator. It then writes the number back
    ''' out the same way; " 42.5 " becomes "42.5". Text such as "12,000" throws FormatException, and
    ''' the calling builder's Catch reports it.
    ''' </summary>
    Private Shared Function SqlNumber(ByVal value As String) As String
        Return Decimal.Parse(value, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Splits on dots, trims each part, strips one outer pair of brackets, doubles any inner ] and
    ''' brackets the part again. "Contacts.Sector" gives "[Contacts].[Sector]", and "Last]Name"
    ''' gives "[Last]]Name]". Already-bracketed input such as "[Sector]" comes out unchanged.
    ''' </summary>
    Private Shared Function SqlIdentifier(ByVal name As String) As String
        Dim parts() As String = name.Split("."c)
        For i As Integer = 0 To parts.Length - 1
            Dim p As String = parts(i).Trim()
            If p.Length >= 2 AndAlso p.StartsWith("[") AndAlso p.EndsWith("]") Then p = p.Substring(1, p.Length - 2)
            parts(i) = "[" & p.Replace("]", "]]") & "]"
        Next
        Return String.Join(".", parts)
    End Function

    ''' <summary>
    ''' Walks every controller item and acts on those whose name matches item without regard to case
    ''' and whose SearchId is this search's. Each match runs one builder, which replaces dtResults,
    ''' so when several items match, the last one decides the result.
    ''' </summary>
    Sub Search(ByRef stk As Stack, ByVal item As String)
        Try
            For Each searchitem As SearchItem2 In Controller.SearchItems
                If searchitem.Name.ToUpper = item.ToUpper And searchitem.SearchId = searchObj.SearchId Then
                    Select Case searchitem.SearchType
                        Case "Properties"
                            ' A Properties item whose field is "sector" (any case) goes to
                            ' SectorSearch, which also searches the sector link table. For
                            ' Vacancies, every Properties item goes to Properties.
                            If searchObj.SearchFor = "Vacancies" Then
                                Properties(searchitem)
                            Else
                                If searchitem.SearchField.ToLower.Equals("sector") Then
                                    SectorSearch(searchitem)
                                Else
                                    Properties(searchitem)
                                End If
                            End If
                        ' JobRelated items share Properties. For Candidates, Properties prefixes
                        ' the column with the Candidates table because this SearchType starts with
                        ' "JobR".
                        Case "JobRelated"
                            Properties(searchitem)
                        Case "KeySkills"
                            KeySkills(searchitem)
                        Case "PrimarySkills"
                            PrimarySkills(searchitem)
                        Case "Proximity"
                            Proximity(searchitem)
                        Case "Clearances"
                            Clearances(searchitem)
                        Case "Salary"
                            Salary(searchitem)
                        Case "Segments"
                            Segments(searchitem)
                        Case "HotList"
                            HotList(searchitem)
                        Case "AllHotLists"
                            AllHotLists(searchitem)
                        Case "CVs"
                            CVSearch(searchitem)
                        Case "Languages"
                            Languages(searchitem)
                        Case "TempAvailability"
                            TempAvailability(searchitem)
                        Case "TempsUnknown"
                            UnknownTemps(searchitem)
                        ' An unknown SearchType only shows its name, and dtResults keeps whatever
                        ' it held before.
                        Case Else
                            MessageBox.Show(searchitem.SearchType)
                    End Select
                End If
            Next
        Catch e As Exception
            MessageBox.Show(e.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Union by key: adds each row of dt whose column 0 value is not already a key in dtResults.
    ''' For example, keys {1,2} OR {2,3} give {1,2,3}. Rows.Find needs a primary key on dtResults. A
    ''' null or empty dt leaves the result unchanged.
    ''' </summary>
    Sub MergeOR(ByRef dt As DataTable)
        Try
            If dt Is Nothing Then Exit Sub
            If dt.Rows.Count = 0 Then Exit Sub
            ' BeginLoadData turns off notifications, index upkeep and constraint checks during the
            ' import; EndLoadData turns them back on and checks the constraints.
            dtResults.BeginLoadData()
            Dim row As DataRow
            For Each row In dt.Rows
                If dtResults.Rows.Find(row.Item(0)) Is Nothing Then
                    dtResults.ImportRow(row)
                End If
            Next
            dtResults.EndLoadData()
            ' ImportRow keeps each source row's RowState, so AcceptChanges marks every row as
            ' unchanged.
            dtResults.AcceptChanges()
        Catch e As Exception
            MessageBox.Show(e.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Intersection by key: keeps only dtResults rows whose column 0 value is found in dt, which
    ''' needs a primary key on dt. For example, {1,2,3} AND {2,4} gives {2}. A null or empty dt, or
    ''' an empty result, clears everything.
    ''' </summary>
    Sub MergeAND(ByRef dt As DataTable)
        Try
            If dt Is Nothing Then
                dtResults.Clear()
                Exit Sub
            End If
            If dt.Rows.Count = 0 Or dtResults.Rows.Count = 0 Then
                dtResults.Clear()
                Exit Sub
            End If
            Dim row As DataRow
            ' Rows to drop are collected first, because removing from dtResults.Rows while a For
            ' Each walks it would throw InvalidOperationException.
            Dim rowColl As New ArrayList
            For Each row In dtResults.Rows
                If dt.Rows.Find(row.Item(0)) Is Nothing Then
                    rowColl.Add(row)
                End If
            Next
            If rowColl.Count > 0 Then
                dtResults.BeginLoadData()
                For Each rw As DataRow In rowColl
                    dtResults.Rows.Remove(rw)
                Next
                dtResults.EndLoadData()
            End If
            dtResults.AcceptChanges()
        Catch e As Exception
            MessageBox.Show(e.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Difference by key: removes each dtResults row whose column 0 value appears in dt. For
    ''' example, {1,2,3} NOT {2} gives {1,3}. It walks dt, not dtResults, so removing from dtResults
    ''' inside the loop is allowed. Rows.Remove takes the row out of the table at once.
    ''' </summary>
    Sub MergeNOT(ByRef dt As DataTable)
        Try
            If dt Is Nothing Then Exit Sub
            If dtResults.Rows.Count = 0 Or dt.Rows.Count = 0 Then Exit Sub
            Dim row, row1 As DataRow
            dtResults.BeginLoadData()

            For Each row In dt.Rows
                row1 = dtResults.Rows.Find(row.Item(0))
                If Not row1 Is Nothing Then
                    dtResults.Rows.Remove(row1)
                End If
            Next
            dtResults.EndLoadData()
        Catch e As Exception
            MessageBox.Show(e.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns Nothing until a builder has run.
    ''' </summary>
    ReadOnly Property DataTable() As DataTable
        Get
            Return dtResults
        End Get
    End Property
    '''''''''''''''''''''     SEARCHES     '''''''''''''''''''''''''''''''''
    Private Sub HotList(ByVal item As SearchItem2)

        ' Picks a template by SearchFor; only Clients, Candidates and Companies have one here.
        Dim sb As New Text.StringBuilder
        Dim s() As String = Nothing
        Try
            Select Case searchObj.SearchFor
                Case "Clients"
                    s = ClientHotList
                Case "Candidates"
                    s = CandidateHotList
                Case "Companies"
                    s = CompanyHotList
            End Select
            For Each st As String In s
                sb.Append(st)
            Next
            ' Only CandidateHotList contains the placed filter text, so for the other templates
            ' this Replace changes nothing.
            If item.SearchObject.IncludePlaced Then sb.Replace("(Candidates.Placed = 0) AND", "")
            ' Completes the open Username comparison; a login of O'Neil gives "(HotLists.Username
            ' = N'O''Neil'".
            sb.Append("N'" & SqlQuote(RSObjectModel.Application.LoginName) & "'")
            If applyTeamRules And String.IsNullOrEmpty(searchObj.TeamCode) = False Then
                ' The leading ")" closes the Username comparison before the access clause. A row
                ' passes if its AccessList contains the team code or is empty or null. The Else
                ' branch closes the bracket alone.
                sb.Append(String.Format(") AND (AccessList LIKE N'%{0}%' OR AccessList ='' OR AccessList is null)", SqlQuote(searchObj.TeamCode)))
            Else
                sb.Append(")")
            End If
            Cursor.Current = Cursors.WaitCursor
            ' The string is run as written; only the values put through SqlQuote are escaped.
            dtResults = RRdata.DataServer.SQLQuery(tableName, sb.ToString)
            item.ResultsCount = dtResults.Rows.Count
        Catch e As Exception
            MessageBox.Show(e.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    Private Sub AllHotLists(ByVal item As SearchItem2)

        Dim sb As New Text.StringBuilder
        Dim s() As String = Nothing
        Try
            Select Case searchObj.SearchFor
                Case "Clients"
                    s = ClientHotList
                Case "Candidates"
                    s = CandidateHotList
                Case "Companies"
                    s = CompanyHotList
            End Select
            For Each st As String In s
                sb.Append(st)
            Next
            If item.SearchObject.IncludePlaced Then sb.Replace("(Candidates.Placed = 0) AND", "")
            ' Removing this text leaves only the type filter. For clients the SQL ends with
            ' "(HotLists.Type=0)", so hot-list entries of every user match.
            sb.Replace("AND (HotLists.Username =", "")

            If applyTeamRules And String.IsNullOrEmpty(searchObj.TeamCode) = False Then
                ' No bracket is left open here, so the access clause starts with " AND" and no ")"
                ' comes before it.
                sb.Append(String.Format(" AND (AccessList LIKE N'%{0}%' OR AccessList ='' OR AccessList is null)", SqlQuote(searchObj.TeamCode)))
            End If
            Cursor.Current = Cursors.WaitCursor
            dtResults = RRdata.DataServer.SQLQuery(tableName, sb.ToString)
            item.ResultsCount = dtResults.Rows.Count
        Catch e As Exception
            MessageBox.Show(e.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    Private Sub Clearances(ByVal item As SearchItem2)
        Dim sb As New Text.StringBuilder
        Dim sfield As String = ""
        Dim field As String = ""
        Dim swapped As Boolean = False
        Try
            For Each st As String In ClearancesSQL
                sb.Append(st)
            Next
            If item.SearchObject.IncludePlaced Then sb.Replace("(Candidates.Placed = 0) AND", "")
            ' A non-empty CertificateId replaces the item's field and value for this query only.
            ' The old values are saved and put back in the Finally block, so the item is restored
            ' even when the query throws.
            If Not item.CertificateId = "" Then
                field = item.SearchField
                sfield = item.StringValue
                swapped = True
                item.StringValue = item.CertificateId
                item.SearchField = "CertificateId"
            End If
            Dim strOp As String = "LIKE"
            Dim sval As String = ""
            ' Equals compares exactly, with numbers put through SqlNumber. Contains and StartsWith
            ' keep LIKE and wrap the value in % wildcards. <= and >= pass the operator through,
            ' and their non-numeric values get a plain quoted literal.
            Select Case item.Oper
                Case "Equals"
                    strOp = "="
                    If item.IsNumeric Then
                        sval = SqlNumber(item.StringValue)
                    Else
                        sval = "N'" & SqlQuote(item.StringValue) & "'"
                    End If
                Case "Contains"
                    sval = "N'%" & SqlQuote(item.StringValue) & "%'"
                Case "StartsWith"
                    sval = "N'" & SqlQuote(item.StringValue) & "%'"
                Case "<=", ">="
                    strOp = item.Oper
                    If item.IsNumeric Then
                        sval = SqlNumber(item.StringValue)
                    Else
                        sval = "'" & SqlQuote(item.StringValue) & "'"
                    End If
            End Select
            ' For example, StartsWith with value abc on the swapped field gives "([CertificateId]
            ' LIKE N'abc%')".
            sb.Append("(" & SqlIdentifier(item.SearchField) & " " & strOp & " " & sval & ")")
            If (applyTeamRules And String.IsNullOrEmpty(searchObj.TeamCode) = False) Then
                sb.Append(String.Format("AND (AccessList LIKE N'%{0}%' OR AccessList ='' OR AccessList is null)", SqlQuote(searchObj.TeamCode)))
            End If
            Cursor.Current = Cursors.WaitCursor
            dtResults = RRdata.DataServer.SQLQuery(tableName, sb.ToString)
            item.ResultsCount = dtResults.Rows.Count
        Catch e As Exception
            MessageBox.Show(e.ToString)
        Finally
            Cursor.Current = Cursors.Default
            If swapped Then
                item.SearchField = field
                item.StringValue = sfield
            End If
        End Try

    End Sub

    Private Sub Salary(ByVal item As SearchItem2)

        Dim sb As New Text.StringBuilder
        Try
            ' Always uses the candidate template, whatever SearchFor is, and does not check
            ' IncludePlaced, so the placed filter stays.
            For Each st As String In sqlCandidates
                sb.Append(st)
            Next
            ' A value of "30000" gives "(Candidates.SalaryWanted <= 30000) AND
            ' (Candidates.SalaryWanted<>0)", so candidates with no salary recorded are left out.
            sb.Append("(Candidates.SalaryWanted <= ")
            sb.Append(SqlNumber(item.StringValue) & ") AND (Candidates.SalaryWanted<>0)")
            If (applyTeamRules And String.IsNullOrEmpty(searchObj.TeamCode) = False) Then
                sb.Append(String.Format("AND (AccessList LIKE N'%{0}%' OR AccessList ='' OR AccessList is null)", SqlQuote(searchObj.TeamCode)))
            End If
            Cursor.Current = Cursors.WaitCursor

            dtResults = RRdata.DataServer.SQLQuery(tableName, sb.ToString)
            item.ResultsCount = dtResults.Rows.Count
        Catch e As Exception
            MessageBox.Show(e.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub Segments(ByVal item As SearchItem2)

        Dim sb As New Text.StringBuilder
        Dim st() As String = Nothing
        Try
            Select Case searchObj.SearchFor
                Case "Clients"
                    st = ClientSegments
                Case "Candidates"
                    st = CandSegments
                Case "Companies"
                    st = CompanySegments
                Case "Vacancies"
                    st = VacancySegments
            End Select
            For Each s As String In st
                sb.Append(s)
            Next
            ' Replaces every "=0" written without spaces; in VacancySegments that turns (Status=0)
            ' into (Status=1). The spaced "(Candidates.Placed = 0)" does not match, so
            ' IncludePlaced handles that filter separately.
            If item.IncludeClosedVacancies Then sb.Replace("=0", "=1")
            If item.SearchObject.IncludePlaced Then sb.Replace("(Candidates.Placed = 0) AND", "")
            ' A segment must match the stored name exactly; no wildcards are added.
            sb.Append("(Segments.Segment = N'" & SqlQuote(item.StringValue) & "')")
            If (applyTeamRules And String.IsNullOrEmpty(searchObj.TeamCode) = False) Then
                sb.Append(String.Format("AND (AccessList LIKE N'%{0}%' OR AccessList ='' OR AccessList is null)", SqlQuote(searchObj.TeamCode)))
            End If
            Cursor.Current = Cursors.WaitCursor
            dtResults = RRdata.DataServer.SQLQuery(tableName, sb.ToString)
            item.ResultsCount = dtResults.Rows.Count
        Catch e As Exception
            MessageBox.Show(e.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub Proximity(ByRef item As SearchItem2)

        Try
            ' No SQL is built here: the proximity search takes a keyed table. The item's value is
            ' the centre code, and its Oper field carries the radius, which is compared with a
            ' fixed "<=".
            Dim ht As New Hashtable
            ht("CentreCode") = item.StringValue
            ht("Table") = tableName
            ht("Radius") = item.Oper
            ht("Operator") = "<="
            ht("AccessControl") = ""
            If (applyTeamRules And String.IsNullOrEmpty(searchObj.TeamCode) = False) Then
                ht("AccessControl") = searchObj.TeamCode
            End If
            Cursor.Current = Cursors.WaitCursor
            dtResults = RRdata.WinSearch.ProximitySearch(ht)
            ' For the Contacts table the other kind of contact is dropped: a Candidates search
            ' removes Descriptor 1 rows, and any other search removes Descriptor 2 rows. Select
            ' returns an array, so removing rows while looping over it is allowed.
            If tableName = "Contacts" Then
                Dim d As String = "2"
                If searchObj.SearchFor = "Candidates" Then d = "1"
                For Each row As DataRow In dtResults.Select("Descriptor = " & d)
                    dtResults.Rows.Remove(row)
                Next
            End If
            item.ResultsCount = dtResults.Rows.Count
        Catch e As Exception
            MessageBox.Show(e.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub KeySkills(ByRef item As SearchItem2)

        Dim sb As New Text.StringBuilder
        Dim s() As String = Nothing
        ' When SearchSkillsByName is on, the Orig templates are used and the skill is matched by
        ' name; when it is off, the name is first turned into a SkillId.
        Dim oldBehaviour As Boolean = CType(RSObjectModel.Application.Settings, Settings).SearchSkillsByName
        Try
            Select Case searchObj.SearchFor
                Case "Clients"
                    s = ClientSkills
                    If oldBehaviour Then s = ClientSkillsOrig
                Case "Candidates"
                    s = CandSkills
                    If oldBehaviour Then s = CandSkillsOrig
                Case "Companies"
                    s = CompanySkills
                    If oldBehaviour Then s = CompanySkillsOrig
                Case "Vacancies"
                    s = VacancySkills
                    If oldBehaviour Then s = VacancySkillsOrig
            End Select
            For Each st As String In s
                sb.Append(st)
            Next
            ' Turns the vacancy template's (Status=0) into (Status=1); the other templates have no
            ' unspaced "=0".
            If item.IncludeClosedVacancies Then sb.Replace("=0", "=1")
            If item.SearchObject.IncludePlaced Then sb.Replace("(Candidates.Placed = 0) AND", "")
            If oldBehaviour Then
                ' Key skills are SkillType 0. HitsCount sets a minimum, so a HitsCount of 3 keeps
                ' instances counted three or more times.
                sb.Append("(Skills.SkillType= 0 AND Skills.Skill = N'" & SqlQuote(item.StringValue) & "' AND SkillInstances.HitsCount >= " & item.HitsCount & ")")
            Else
                ' If the name is not in the skill table, GetSkillId returns "" and the condition
                ' becomes SkillId = N'', so no rows match an id.
                sb.Append("(SkillInstances.SkillId = N'" & SqlQuote(GetSkillId(item.StringValue, 0)) & "' AND SkillInstances.HitsCount >= " & item.HitsCount & ")")
            End If

            If (applyTeamRules And String.IsNullOrEmpty(searchObj.TeamCode) = False) Then
                sb.Append(String.Format(" AND (AccessList LIKE N'%{0}%' OR AccessList ='' OR AccessList is null)", SqlQuote(searchObj.TeamCode)))
            End If
            Cursor.Current = Cursors.WaitCursor
            dtResults = RRdata.DataServer.SQLQuery(tableName, sb.ToString)
            item.ResultsCount = dtResults.Rows.Count
        Catch e As Exception
            MessageBox.Show(e.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Searches the in-memory skill table with a DataTable filter expression. Those expressions
    ''' also escape a quote by doubling it, so SqlQuote works here. Returns column 0 of the first
    ''' matching row as text, or "" when there is no match.
    ''' </summary>
    Private Function GetSkillId(ByVal skill As String, skillType As Integer) As String
        Dim rws() = RRdata.dtSkills.Select(String.Format("Skill = '{0}' AND SkillType = {1}", SqlQuote(skill), skillType))
        If rws.Length = 0 Then
            Return ""
        End If
        Return rws(0)(0).ToString
    End Function
    Private Sub PrimarySkills(ByRef item As SearchItem2)

        Dim sb As New Text.StringBuilder
        Dim s() As String = Nothing
        Dim oldbehaviour As Boolean = CType(RSObjectModel.Application.Settings, Settings).SearchSkillsByName
        Try
            Select Case searchObj.SearchFor
                Case "Clients"
                    s = ClientSkills
                    If oldbehaviour Then
                        s = ClientSkillsOrig
                    End If
                Case "Candidates"
                    s = CandSkills
                    If oldbehaviour Then
                        s = CandSkillsOrig
                    End If
                ' Companies use CompanySkillsOrig whatever the setting. That template joins both
                ' Skills and SkillInstances, so either condition below can run against it.
                Case "Companies"
                    s = CompanySkillsOrig
                    If oldbehaviour Then
                        s = CompanySkillsOrig
                    End If
            End Select
            For Each st As String In s
                sb.Append(st)
            Next
            If item.SearchObject.IncludePlaced Then sb.Replace("(Candidates.Placed = 0) AND", "")
            If oldbehaviour Then
                ' Same as KeySkills but with SkillType 1, and GetSkillId is called with 1 as well.
                ' Vacancies have no case here, and closed vacancies are not considered.
                sb.Append("(Skills.SkillType= 1 AND Skills.Skill = N'" & SqlQuote(item.StringValue) & "' AND SkillInstances.HitsCount >= " & item.HitsCount & ")")
            Else
                sb.Append("(SkillInstances.SkillId = N'" & SqlQuote(GetSkillId(item.StringValue, 1)) & "' AND SkillInstances.HitsCount >= " & item.HitsCount & ")")
            End If

            If (applyTeamRules And String.IsNullOrEmpty(searchObj.TeamCode) = False) Then
                sb.Append(String.Format(" AND (AccessList LIKE N'%{0}%' OR AccessList ='' OR AccessList is null)", SqlQuote(searchObj.TeamCode)))
            End If
            Cursor.Current = Cursors.WaitCursor
            dtResults = RRdata.DataServer.SQLQuery(tableName, sb.ToString)
            item.ResultsCount = dtResults.Rows.Count
        Catch e As Exception
            MessageBox.Show(e.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub SectorSearch(ByVal item As SearchItem2)
        Dim sb As New Text.StringBuilder
        Dim s() As String = Nothing
        Try

            Select Case searchObj.SearchFor
                Case "Clients"
                    s = sqlClientsSector
                Case "Candidates"
                    s = sqlCandidatesSector
                Case "Companies"
                    s = sqlCompaniesSector
            End Select
            For Each st As String In s
                sb.Append(st)
            Next
            If item.SearchObject.IncludePlaced Then sb.Replace("(Candidates.Placed = 0) AND", "")
            Dim skill As String = ""
            ' Oper becomes a LIKE pattern: Equals uses the bare value, StartsWith adds a trailing
            ' %, and Contains or any other operator wraps the value in %. For example, StartsWith
            ' with Fin gives N'Fin%'.
            Select Case item.Oper
                Case "Equals"
                    skill = item.StringValue
                Case "Contains"
                    skill = "%" & item.StringValue & "%"
                Case "StartsWith"
                    skill = item.StringValue & "%"
                Case Else
                    skill = "%" & item.StringValue & "%"

            End Select
            If (applyTeamRules And String.IsNullOrEmpty(searchObj.TeamCode) = False) Then
                sb.Append(String.Format(" AND (AccessList LIKE N'%{0}%' OR AccessList ='' OR AccessList is null)", SqlQuote(searchObj.TeamCode)))
                ' The clause goes in twice, before "Union" and at the end, so that both halves of
                ' the UNION filter by team.
                sb.Replace("Union", String.Format(" AND (AccessList LIKE N'%{0}%' OR AccessList ='' OR AccessList is null) Union", SqlQuote(searchObj.TeamCode)))
            End If
            ' The templates use {0} twice, so one Format call puts the same quoted pattern into
            ' both halves.
            Dim sql As String = String.Format(sb.ToString, SqlQuote(skill))
            Cursor.Current = Cursors.WaitCursor
            dtResults = RRdata.DataServer.SQLQuery(tableName, sql)
            item.ResultsCount = dtResults.Rows.Count
        Catch e As Exception
            MessageBox.Show(e.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub Properties(ByRef item As SearchItem2)

        Dim sb As New Text.StringBuilder
        Dim st() As String = Nothing
        ' Table prefix for the column: Contacts by default, Candidates for job-related candidate
        ' items, or the entity's own table for Companies and Vacancies.
        Dim tn As String = "Contacts"
        ' The en-US culture makes DateTime.Parse read dates month first and gives ":" as the time
        ' separator in the formats below. The Finally block sets the culture back to
        ' RRdata.currentCulture.
        Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.CreateSpecificCulture("en-US")
        Try
            Select Case searchObj.SearchFor
                Case "Clients"
                    st = sqlClients
                Case "Candidates"
                    If item.SearchType.StartsWith("JobR") Then
                        tn = "Candidates"
                    End If
                    st = sqlCandidates
                Case "Companies"
                    tn = "Companies"
                    st = sqlCompanies
                Case "Vacancies"
                    tn = "Vacancies"
                    st = sqlVacancies
            End Select
            For Each s As String In st
                sb.Append(s)
            Next
            ' For vacancies this turns (Status=0) into (Status=1) so that closed vacancies are
            ' matched.
            If item.IncludeClosedVacancies Then sb.Replace("=0", "=1")
            If item.SearchObject.IncludePlaced Then sb.Replace("(Candidates.Placed = 0) AND", "")
            If item.IncludeClosedVacancies Then sb.Replace("=0", "=1")
            Dim strOp As String = "LIKE"
            Dim s2 As String = ""
            Dim dateRangeAdded As Boolean = False
            Select Case item.Oper
                Case "Equals"
                    strOp = "="
                    If item.IsNumeric Then
                        s2 = SqlNumber(item.StringValue)
                    Else
                        Select Case item.SearchField
                            Case "DateCVAdded", "DateEmailed", "DateLastCalled", "LastReviewDate", "Lastupdate", "RegDate"
                                Dim ndt As DateTime = DateTime.Parse(item.StringValue)
                                ' Equals on a date field becomes a whole-day range from 00:00:00
                                ' to 23:59:59, so any time on that day matches. dateRangeAdded stops
                                ' the generic clause from being appended as well.
                                Dim start As String = "'" & ndt.ToString("yyyy-MM-ddT00:00:00") & "'"
                                Dim finish As String = "'" & ndt.ToString("yyyy-MM-ddT23:59:59") & "'"
                                sb.Append("(" & tn & "." & SqlIdentifier(item.SearchField) & ">=" & start & ") AND (" & tn & "." & SqlIdentifier(item.SearchField) & "<=" & finish & ")")
                                dateRangeAdded = True
                            Case Else
                                s2 = "N'" & SqlQuote(item.StringValue) & "'"
                        End Select
                    End If
                Case "Contains"
                    s2 = "N'%" & SqlQuote(item.StringValue) & "%'"
                Case "StartsWith"
                    s2 = "N'" & SqlQuote(item.StringValue) & "%'"
                ' A non-numeric <= is read as a date and runs to 23:59:59, so the whole of the
                ' given day is included; >= starts at 00:00:00 on that day.
                Case "<="
                    strOp = item.Oper
                    If item.IsNumeric Then
                        s2 = SqlNumber(item.StringValue)
                    Else
                        Dim ndt As DateTime = DateTime.Parse(item.StringValue)
                        s2 = "'" & ndt.ToString("yyyy-MM-ddT23:59:59") & "'"
                    End If
                Case ">="
                    strOp = item.Oper
                    If item.IsNumeric Then
                        s2 = SqlNumber(item.StringValue)
                    Else
                        Dim ndt As DateTime = DateTime.Parse(item.StringValue)
                        s2 = "'" & ndt.ToString("yyyy-MM-ddT00:00:00") & "'"
                    End If
            End Select
            ' The generic clause, for example Contains with bank on a company Sector field, gives
            ' "(Companies.[Sector] LIKE N'%bank%')".
            If Not dateRangeAdded Then
                sb.Append("(" & tn & "." & SqlIdentifier(item.SearchField) & " " & strOp & " " & s2 & ")")
            End If
            If (applyTeamRules And String.IsNullOrEmpty(searchObj.TeamCode) = False) Then
                sb.Append(String.Format(" AND (AccessList LIKE N'%{0}%' OR AccessList ='' OR AccessList is null)", SqlQuote(searchObj.TeamCode)))
            End If
            Cursor.Current = Cursors.WaitCursor
            dtResults = RRdata.DataServer.SQLQuery(tableName, sb.ToString)
            item.ResultsCount = dtResults.Rows.Count
        Catch e As Exception
            MessageBox.Show(e.ToString)
        Finally
            Cursor.Current = Cursors.Default
            Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
        End Try

    End Sub
    Private Sub CVSearch(ByVal item As SearchItem2)

        Try
            Cursor.Current = Cursors.WaitCursor
            ' The full-text CV search returns the result table directly; no SQL is built here.
            dtResults = RSObjectModel.Application.DataService.WDSSearch.CVSearchContacts("CVSummaries", item.SearchString)
            item.ResultsCount = dtResults.Rows.Count
        Catch e As Exception
            ' On any failure the result becomes an empty copy of the controller's Contacts table.
            ' Its schema is kept, so the Merge methods still have a table, and item.ResultsCount
            ' keeps its old value.
            MessageBox.Show("Your database may need updating to support CV Searching in Search and Mailings")
            dtResults = Controller.Dataset.Tables("Contacts").Clone
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub Languages(ByRef item As SearchItem2)
        Dim sb As New Text.StringBuilder
        Dim descriptor As String = Nothing
        Try
            ' The descriptor is 1 for Clients and 2 for Candidates; it goes into the {0} slot of
            ' sqlLangs.
            Select Case searchObj.SearchFor
                Case "Clients"
                    descriptor = "1"
                Case "Candidates"
                    descriptor = "2"
            End Select
            For Each st As String In sqlLangs
                sb.Append(st)
            Next
            If (applyTeamRules And String.IsNullOrEmpty(searchObj.TeamCode) = False) Then
                sb.Append(String.Format(" AND (AccessList LIKE N'%{0}%' OR AccessList ='' OR AccessList is null)", SqlQuote(searchObj.TeamCode)))
            End If
            Cursor.Current = Cursors.WaitCursor
            ' Format runs after the access clause has been added. A Candidates search for French
            ' gives "(Descriptor = 2) AND (Status.StatusValue = 'French')".
            dtResults = RRdata.DataServer.SQLQuery(tableName, String.Format(sb.ToString, descriptor, SqlQuote(item.StringValue)))

            item.ResultsCount = dtResults.Rows.Count
        Catch e As Exception
            MessageBox.Show(e.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    Private Sub TempAvailability(ByRef item As SearchItem2)

        Dim strDescriptor As String = Nothing
        Try
            Select Case searchObj.SearchFor
                Case "Clients"
                    strDescriptor = "1"
                Case "Candidates"
                    strDescriptor = "2"
            End Select
            Cursor.Current = Cursors.WaitCursor
            ' The item's value becomes the exact StartDate literal. Rows match only if their
            ' Designator starts with "Available", and no team access clause is added here.
            dtResults = RRdata.DataServer.SQLQuery(tableName, String.Format(sqlTempAvail, strDescriptor, SqlQuote(item.StringValue)))
            item.ResultsCount = dtResults.Rows.Count
        Catch e As Exception
            MessageBox.Show(e.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub UnknownTemps(ByRef item As SearchItem2)

        Try
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

End Class
