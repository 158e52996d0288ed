' On construction, reads the controller's week ending, queries time register entries joined to
' contracts, contacts and candidates for the seven days ending on that date, and writes the
' results into a copy of an Excel template. GetData merges the rows into one AccountsCYVEVIA per
' contract and rate pair in Records, then calls CreateSpreadsheet, which reads only Records.
' GetWeekNo supplies the week number inside each record's period code. Records is rebuilt on every
' GetData call and is exposed directly through RecordsList.
Imports GarteLix
Imports RSObjectModel.Application
Imports RSObjectModel.Application.DataService

Public Class CYVEVIAAccounts

    Private Controller As Controller

    ''' <summary>
    ''' Set once in the constructor; the query range, record dates and period code are all derived
    ''' from it.
    ''' </summary>
    Private weekEnding As Date
    ''' <summary>
    ''' Holds one entry per distinct ContractId, PayRate and ChargeRate combination, in the order
    ''' each combination first appears in the query results.
    ''' </summary>
    Private Records As New List(Of AccountsCYVEVIA)
    ''' <summary>
    ''' {0} and {1} take yyyy-MM-dd dates, and the appended times make both end days count in full;
    ''' ordering by company name fixes the record and spreadsheet row order.
    ''' </summary>
    Private query1 As String = "SELECT TimeRegister.ContractId, Contracts2.CompanyName, Contracts2.CompanyId, Contracts2.DisplayName, Contracts2.Username, TimeRegister.StartTime, TimeRegister.UnitsWorked, 
    TimeRegister.PayRate, TimeRegister.ChargeRate, Contacts.DisplayName AS OperativeName, Contracts2.OperativeId, Contracts2.ClientId, Contracts2.PAYE, Contracts2.PayRollNo, Contracts2.PurchaseRef, 
    Contracts2.ClientAccount, Contracts2.Location, Contracts2.SiteName, Contracts2.SiteReference, Contracts2.ContractType, Contracts2.Description, Candidates.CSCSNo,  Contracts2.StartDate, Contracts2.EndDate,
    Candidates.NINumber, Contacts.HomeCity As Office, Contracts2.Segment, Contracts2.ShiftTimes, Contracts2.VATExempt, Contracts2.Shift, Contacts.CandidateRef
    FROM Contracts2 INNER JOIN 
    TimeRegister ON Contracts2.ContractId = TimeRegister.ContractId INNER JOIN 
    Contacts ON TimeRegister.OperativeId = Contacts.ContactId INNER JOIN Candidates ON Contacts.ContactId = Candidates.ContactId 
    WHERE (TimeRegister.StartTime >= '{0}T00:00:00') AND (TimeRegister.StartTime <= '{1}T23:59:59') Order By Contracts2.CompanyName"

    ''' <summary>
    ''' weekEnding must be set before GetData runs, because the query and every record use it, so
    ''' constructing an instance runs the query and opens Excel.
    ''' </summary>
    Public Sub New()
        Controller = ControllerObj
        weekEnding = Controller.GetWeekEnding(Controller.WeekEnding)
        GetData()
    End Sub

    Public ReadOnly Property RecordsList() As List(Of AccountsCYVEVIA)
        Get
            Return Records
        End Get
    End Property

    Public ReadOnly Property WeekEnd() As Date
        Get
            Return weekEnding
        End Get
    End Property

    Private dtData As DataTable
    Public Sub GetData()

        ' Clearing first stops repeated calls from piling up records or adding hours twice.
        Records.Clear()
        Try

            Cursor.Current = Cursors.WaitCursor
            Dim query As String = query1.ToString
            ' The start is six days before weekEnding, so with a Sunday week ending the range runs
            ' from Monday 00:00:00 to Sunday 23:59:59.
            Dim dtData As DataTable = DataService.DataServer.SQLQuery(String.Format(query, weekEnding.AddDays(-6).ToString("yyyy-MM-dd"), weekEnding.ToString("yyyy-MM-dd")))
            ' A Nothing result exits without a message, and an empty table exits after one; in
            ' both cases no spreadsheet is made.
            If dtData Is Nothing Then Exit Sub
            If dtData.Rows.Count = 0 Then
                MessageBox.Show("There is no data to show")
                Exit Sub
            End If

            Dim record As AccountsCYVEVIA
            For Each row As DataRow In dtData.Rows
                ' If a record with this key already exists, only its hours grow, so every other
                ' field keeps the first matching row's values. For example, rows of 8 and 7.5
                ' units with the same contract and rates give one record with Hours1 15.5, while a
                ' different pay rate starts a new record.
                record = Records.Find(Function(x) x.ContractId = row("ContractId").ToString And x.PayRate1 = row("PayRate") And x.ChargeRate1 = row("ChargeRate"))
                If record Is Nothing Then
                    record = New AccountsCYVEVIA
                    With record
                        .ContractId = row("ContractId").ToString
                        .AssignmentRef = String.Empty
                        .TimesheetRef = String.Empty
                        .Employer = "Age"
                        ' Two-digit year, two-digit month and two-digit week number, all taken
                        ' from two days before weekEnding; a year ending in 24, month 3 and week
                        ' 12 give 240312.
                        .WeekPeriod = weekEnding.AddDays(-2).Year.ToString.Substring(2, 2) & weekEnding.AddDays(-2).Month.ToString("00") & GetWeekNo(weekEnding.AddDays(-2)).ToString("00")
                        .StartDate = weekEnding.AddDays(-6)
                        .EndDate = weekEnding
                        .Candidate = row("OperativeName").ToString
                        ' CInt fails on a null or non-numeric value, which jumps to the Catch
                        ' below, so no spreadsheet is made.
                        .PersonnelRef = CInt(row("CandidateRef"))
                        .Client = row("DisplayName").ToString
                        ' Looked up separately for each new record, not taken from the joined
                        ' query.
                        .ClientRef = CInt(DataService.DataServer.GetItem("Contacts", row("ClientId").ToString, "CandidateRef"))
                        .WorkLocation = row("SiteName").ToString
                        .JobDescription = row("Description").ToString
                        .BookedBy = row("Username").ToString
                        .PurchaseOrderNumber = row("PurchaseRef").ToString
                        .RateCode = "Basic"
                        .RateDescription1 = "Basic Rate"
                        .Hours1 = CDec(row("UnitsWorked"))
                        .PayRate1 = CDec(row("PayRate"))
                        .ChargeRate1 = CDec(row("ChargeRate"))
                        .TimesheetNumber = 0
                        .AssignmentNumber = 0
                        .Vehicle = row("PAYE").ToString

                    End With
                    Records.Add(record)
                Else
                    With record
                        .Hours1 += CDec(row("UnitsWorked"))
                    End With
                End If
            Next

            ' Runs only after every row has been merged, so each record's hours are complete.
            CreateSpreadsheet()

        Catch ex As Exception
            ' Any failure shows the full exception text. The Finally block restores the cursor on
            ' every path, including the early exits above.
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Uses the current thread culture's first day of week and week rule, so the same date can give
    ''' a different week number under other regional settings.
    ''' </summary>
    Private Function GetWeekNo(xd As Date) As Integer
        Dim ci As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim DayofWk As DayOfWeek = ci.DateTimeFormat.FirstDayOfWeek
        Dim rule As System.Globalization.CalendarWeekRule = ci.DateTimeFormat.CalendarWeekRule
        Return ci.Calendar.GetWeekOfYear(xd, rule, DayofWk)
    End Function

    ''' <summary>
    ''' Copies the template to a temporary file, opens it in a new visible Excel instance and fills
    ''' one row per record from row 2 downward; the workbook is left open and unsaved.
    ''' </summary>
    Public Sub CreateSpreadsheet()

        Dim sourceFile As String = FileServer.ToTempFile("Templates\Documents\CYVEVIA Tempest.xlsx")
        If sourceFile Is Nothing Then
            MessageBox.Show("Excel template not found")
            Exit Sub
        End If

        Dim ExcelApp As Excel.Application = CreateObject("Excel.Application")
        Dim oSheet As Excel.Worksheet = CType(ExcelApp.Workbooks.Open(sourceFile).Worksheets(1), Excel.Worksheet)
        ExcelApp.Visible = True
        Dim iRow As Integer = 2

        For Each record In Records
            oSheet.Range("A" & iRow.ToString).Value = record.AssignmentRef
            ' Appends a three-digit sequence (iRow - 1) to the prefix and period, so the first
            ' record ends in 001.
            oSheet.Range("B" & iRow.ToString).Value = "CYVEVIA" & record.WeekPeriod & (iRow - 1).ToString("000")
            oSheet.Range("C" & iRow.ToString).Value = record.Employer
            oSheet.Range("D" & iRow.ToString).Value = record.Division
            oSheet.Range("E" & iRow.ToString).Value = record.Department
            oSheet.Range("F" & iRow.ToString).Value = record.WeekPeriod
            oSheet.Range("G" & iRow.ToString).Value = record.StartDate.ToString("dd/MM/yyyy")
            oSheet.Range("H" & iRow.ToString).Value = record.EndDate.ToString("dd/MM/yyyy")
            oSheet.Range("I" & iRow.ToString).Value = record.Candidate
            oSheet.Range("J" & iRow.ToString).Value = record.PersonnelRef
            oSheet.Range("K" & iRow.ToString).Value = record.ClientRef
            oSheet.Range("L" & iRow.ToString).Value = record.Client
            oSheet.Range("M" & iRow.ToString).Value = record.WorkLocation
            oSheet.Range("N" & iRow.ToString).Value = String.Empty
            oSheet.Range("O" & iRow.ToString).Value = record.BookedBy
            oSheet.Range("P" & iRow.ToString).Value = record.PurchaseOrderNumber
            oSheet.Range("Q" & iRow.ToString).Value = record.RateCode
            oSheet.Range("R" & iRow.ToString).Value = record.RateDescription1
            ' Written as N2-formatted strings, which follow the current culture's decimal and
            ' thousands separators.
            oSheet.Range("S" & iRow.ToString).Value = record.Hours1.ToString("N2")
            oSheet.Range("T" & iRow.ToString).Value = record.PayRate1.ToString("N2")
            oSheet.Range("U" & iRow.ToString).Value = record.ChargeRate1.ToString("N2")
            oSheet.Range("V" & iRow.ToString).Value = String.Empty
            ' Holds the same sequence number as column B, without padding.
            oSheet.Range("AT" & iRow.ToString).Value = (iRow - 1).ToString
            oSheet.Range("AU" & iRow.ToString).Value = record.AssignmentNumber.ToString
            oSheet.Range("AV" & iRow.ToString).Value = "0"
            oSheet.Range("AW" & iRow.ToString).Value = "T1"
            oSheet.Range("BM" & iRow.ToString).Value = "D"
            oSheet.Range("BN" & iRow.ToString).Value = record.Vehicle
            iRow += 1
        Next

    End Sub

End Class
