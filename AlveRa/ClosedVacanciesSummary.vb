' Builds a spreadsheet of vacancies for one consultant. ShowSpreadsheet picks the user: a chooser
' for managers, the login name for everyone else. GetVacancyData then queries the vacancies and
' their placement start dates into summaryList, and ExcelOutput writes that list to a new Excel
' workbook. The steps share userToList and summaryList as instance state, so GetVacancyData must
' run before ExcelOutput, and the sheet is produced only when loading succeeded. Rows are appended
' to summaryList and never cleared here.
Imports Excel = Microsoft.Office.Interop.Excel
Public Class ClosedVacanciesSummary

    ''' <summary>
    ''' Scratch record; each data row gets a new VSummary assigned here before it is added to
    ''' summaryList.
    ''' </summary>
    Dim Summary As VSummary
    Dim summaryList As List(Of VSummary) = New List(Of VSummary)
    Dim userToList As String
    ''' <summary>
    ''' Chooses whose vacancies to list, then loads and exports them, skipping the export when
    ''' loading reports an error.
    ''' </summary>
    Public Sub ShowSpreadsheet()

        If CType(RSObjectModel.Application.Settings, Settings).IsManager() Then
            userToList = SelectUser()
        Else
            userToList = RSObjectModel.Application.LoginName
        End If

        If GetVacancyData() Then
            ExcelOutput()
        End If

    End Sub
    ''' <summary>
    ''' Returns the user chosen in the UsersExplorer dialog. Cancelling, or any exception (shown in
    ''' a message box), falls back to the current login name, so the caller always gets a name.
    ''' </summary>
    Private Function SelectUser() As String

        Using explorer As UsersExplorer = New UsersExplorer()

            Try

                If explorer.ShowDialog() = DialogResult.Cancel Then
                    Return RSObjectModel.Application.LoginName
                End If

                Return explorer.SelectedUser

            Catch ex As Exception

                MessageBox.Show(ex.ToString())

            End Try

        End Using

        Return RSObjectModel.Application.LoginName

    End Function
    ''' <summary>
    ''' Fills summaryList from two queries that match the same user in any of the three username
    ''' columns. It returns False after showing the error if either query or any row conversion
    ''' fails, and rows added before the failure stay in the list.
    ''' </summary>
    Private Function GetVacancyData() As Boolean

        Dim vacanciesSql As String = "Select JobNumber, Company, JobTitle, Username2, Username, ProgressStage, RegDate, Currency2, PaymentTerms From Vacancies Where Status=1 AND (Username ='{0}' or Username2='{0}' OR Username3='{0}') order by RegDate, Company"
        Dim startDateSql As String = "SELECT Vacancies.JobNumber, Placements.StartDate FROM Vacancies INNER JOIN Placements ON Vacancies.JobNumber = Placements.VacancyId WHERE (Vacancies.Status = 1) AND (Vacancies.Username ='{0}' or Vacancies.Username2='{0}' OR Vacancies.Username3='{0}')"
        Dim startDateView As DataView = Nothing

        Try
            ' Single quotes are doubled so a name such as O'Brien stays inside the quoted SQL
            ' literal; a null user becomes an empty string.
            Dim safeUser As String = If(userToList, "").Replace("'", "''")
            Dim vacanciesTable As DataTable = RRdata.DataServer.SQLQuery(String.Format(vacanciesSql, safeUser))
            Dim startDateTable As DataTable = RRdata.DataServer.SQLQuery(String.Format(startDateSql, safeUser))
            ' The start-date rows are held in a view so each vacancy can be matched by filtering
            ' in memory rather than by querying again.
            startDateView = New DataView(startDateTable)
            For Each row As DataRow In vacanciesTable.Rows
                Summary = New VSummary()
                With Summary
                    .JobNumber = row("JobNumber").ToString()
                    .Company = row("Company").ToString()
                    .Position = row("JobTitle").ToString()
                    .Username = row("Username").ToString()
                    .Username2 = row("Username2").ToString()
                    ' Parsed through its string form under the caller's current culture, because
                    ' the culture is only switched later, in ExcelOutput.
                    .RegDate = CDate(row("RegDate").ToString())
                    .Currency = row("Currency2").ToString()
                    ' A null or non-numeric fee is written as 0.00.
                    If row.IsNull("PaymentTerms") OrElse Not IsNumeric(row("PaymentTerms")) Then
                        .FeeAmount = 0
                    Else
                        .FeeAmount = CDec(row("PaymentTerms"))
                    End If
                    .ProgressStage = row("ProgressStage").ToString()
                    ' Only the first matching placement supplies the start date; no match, or a
                    ' null StartDate, leaves the column blank.
                    startDateView.RowFilter = String.Format("JobNumber='{0}'", .JobNumber)
                    If startDateView.Count = 0 Then
                        .StartDate = ""
                    ElseIf startDateView(0).Row.IsNull("StartDate") Then
                        .StartDate = ""
                    Else
                        .StartDate = CDate(startDateView(0)("StartDate")).ToString("dd MMM yyyy")
                    End If
                End With
                summaryList.Add(Summary)
            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return False

        Finally
            If startDateView IsNot Nothing Then startDateView.Dispose()
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Writes a title row (user, label, today's date) on row 2 and headings on row 4 across columns
    ''' B to K. It then writes one row per summary from row 6 down, leaving row 5 empty.
    ''' </summary>
    Private Sub ExcelOutput()

        Dim thread As System.Threading.Thread = System.Threading.Thread.CurrentThread
        Dim oldCulture As System.Globalization.CultureInfo = thread.CurrentCulture

        ' Exits before the culture is changed, so an empty list leaves nothing to restore.
        If summaryList.Count = 0 Then Exit Sub

        ' en-US is forced so the dates and numbers below use English month names and US
        ' separators; Finally restores the old culture even when Excel fails.
        thread.CurrentCulture = New System.Globalization.CultureInfo("en-US")

        Dim filename As Object
        Dim worksheet As Excel.Worksheet

        filename = Reflection.Missing.Value

        Try

            Dim application As Excel.Application = CType(CreateObject("Excel.Application"), Excel.Application)
            worksheet = CType(application.Workbooks.Add(filename).Sheets("sheet1"), Excel.Worksheet)
            worksheet.Name = "My Closed Vacancies"

            ' Alerts are turned off and the window is shown, leaving the new workbook open for the
            ' user rather than saving it.
            application.DisplayAlerts = False
            application.Visible = True

            worksheet.Cells(2, 2) = userToList
            worksheet.Cells(2, 3) = "Closed Vacancies"
            worksheet.Cells(2, 4) = Date.Today.ToString("dd MMM yyyy")

            worksheet.Cells(4, 2) = "Company"
            worksheet.Cells(4, 3) = "Position"
            worksheet.Cells(4, 4) = "Consultant"
            worksheet.Cells(4, 5) = "Consultant2"
            worksheet.Cells(4, 6) = "Date Entered"
            worksheet.Cells(4, 7) = "Start Date"
            worksheet.Cells(4, 8) = "Progress Stage"
            worksheet.Cells(4, 9) = "Currency"
            worksheet.Cells(4, 10) = "Fee Amount"
            worksheet.Cells(4, 11) = "RS Reference"
            worksheet.Range("b2").EntireColumn.ColumnWidth = 20
            worksheet.Range("c2").EntireColumn.ColumnWidth = 25
            worksheet.Range("d4").EntireColumn.ColumnWidth = 15
            worksheet.Range("e4").EntireColumn.ColumnWidth = 15
            worksheet.Range("f4").EntireColumn.ColumnWidth = 13
            worksheet.Range("g4").EntireColumn.ColumnWidth = 10
            worksheet.Range("h4").EntireColumn.ColumnWidth = 10
            worksheet.Range("i4").EntireColumn.ColumnWidth = 10
            worksheet.Range("j4").EntireColumn.ColumnWidth = 10
            worksheet.Range("k4").EntireColumn.ColumnWidth = 17

            worksheet.Range("b2", "k2").Font.Bold = True
            worksheet.Range("b4", "k4").Font.Bold = True

            ' Counts the summaries written so far; the third summary lands on sheet row 8.
            Dim rowOffset As Integer = 0

            For Each summary As VSummary In summaryList
                worksheet.Cells(6 + rowOffset, 2) = summary.Company
                worksheet.Cells(6 + rowOffset, 3) = summary.Position
                worksheet.Cells(6 + rowOffset, 4) = summary.Username
                worksheet.Cells(6 + rowOffset, 5) = summary.Username2
                worksheet.Cells(6 + rowOffset, 6) = summary.RegDate.ToString("dd MMM yyyy")
                worksheet.Cells(6 + rowOffset, 7) = summary.StartDate
                worksheet.Cells(6 + rowOffset, 8) = summary.ProgressStage
                worksheet.Cells(6 + rowOffset, 9) = summary.Currency
                ' Under en-US, N2 turns a fee of 1234.5 into the text 1,234.50 before it is passed
                ' to the cell.
                worksheet.Cells(6 + rowOffset, 10) = summary.FeeAmount.ToString("N2")
                worksheet.Cells(6 + rowOffset, 11) = summary.JobNumber
                rowOffset = rowOffset + 1
            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)

        Finally
            thread.CurrentCulture = oldCulture
        End Try

    End Sub
End Class
