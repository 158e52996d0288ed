' Builds a spreadsheet of the open vacancies linked to one user, with counts of CVs sent,
' interviews and shortlisted candidates for each vacancy. ShowSpreadsheet drives the flow. It
' first picks the user: a chooser dialog for managers, otherwise the login name. GetVacancyData
' then loads the vacancies and the candidate and interview rows and fills summaryList. Only if
' that load succeeds does ExcelOutput write one worksheet row per summary. userToList and
' summaryList are the state these steps share, so they must run in this order.
Imports System.Globalization
Imports System.Threading
Public Class OpenVacanciesSummary

    ''' <summary>
    ''' This is a scratch reference for the summary being built in the loop; each iteration assigns
    ''' a new instance and the list keeps them.
    ''' </summary>
    Private Summary As VSummary
    ''' <summary>
    ''' The list is filled only by GetVacancyData and never cleared, so a second ShowSpreadsheet
    ''' call on the same instance appends another set of rows.
    ''' </summary>
    Private summaryList As List(Of VSummary)
    Public Sub New()
        summaryList = New List(Of VSummary)
    End Sub
    Public Sub ShowSpreadsheet()
        ' Settings is cast to the program's own Settings type to reach IsManager; a non-manager
        ' can only list their own vacancies.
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
    ''' ShowSpreadsheet sets this before the other steps read it. It filters the vacancy query and
    ''' is written to cell B2.
    ''' </summary>
    Private userToList As String
    Private Function SelectUser() As String
        Dim explorer As UsersExplorer

        explorer = New UsersExplorer
        Try

            ' Cancelling does not stop the report; it falls back to the login name, and an
            ' exception does the same through the Return after the Try.
            If explorer.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Return RSObjectModel.Application.LoginName
            End If
            Return explorer.SelectedUser
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' Finally runs even after the Return statements above, so the dialog is disposed on
            ' every path.
            If explorer IsNot Nothing Then
                explorer.Dispose()
            End If
        End Try
        Return RSObjectModel.Application.LoginName

    End Function

    Private Function GetVacancyData() As Boolean
        ' Selects open vacancies (Status=0) where the user appears in any of the three username
        ' columns, oldest registration first. That ordering fixes the row order of the
        ' spreadsheet.
        Const vacancySQL As String = "Select JobNumber, Company, JobTitle, " &
                                         "Username2, Username, RegDate, Currency2, PaymentTerms, " &
                                         "PotentialFee, JobStatus From Vacancies Where " &
                                         "Status=0 AND (Username ='{0}' or Username2='{0}' OR Username3='{0}') " &
                                         "order by RegDate"
        'Interview and CvsSent data is summarised from the CandidatesList and Interviews tables, which
        'therefore, require use of DataView since the datasets are large
        Const sentCVSql As String = "SELECT Vacancies.JobNumber, CandidatesList2.CVSent " &
                                        "FROM CandidatesList2 INNER JOIN  Vacancies" &
                                        " ON CandidatesList2.JobNumber = Vacancies.JobNumber " &
                                        "WHERE (Vacancies.Status = 0)"
        ' Every interview row is loaded once and counted in memory below, one filter per vacancy,
        ' instead of running one query per vacancy.
        Const interviewsSql As String = "Select VacancyId From Interviews"
        Dim vacancyTable As DataTable
        Dim interviewsTable As DataTable
        Dim sentCvsTable As DataTable
        Dim cvsSentView As DataView = Nothing
        Dim interviewsView As DataView = Nothing

        Try
            ' Nothing is treated as an empty name, and single quotes in the name are doubled
            ' before formatting.
            vacancyTable = RRdata.DataServer.SQLQuery(String.Format(vacancySQL, If(userToList, "").Replace("'", "''")))

            sentCvsTable = RRdata.DataServer.SQLQuery(sentCVSql)
            interviewsTable = RRdata.DataServer.SQLQuery(interviewsSql)

            cvsSentView = New DataView(sentCvsTable)

            interviewsView = New DataView(interviewsTable)

            For Each row As DataRow In vacancyTable.Rows
                Summary = New VSummary()
                With Summary
                    .JobNumber = row("JobNumber").ToString
                    .Company = row("Company").ToString
                    .Position = row("JobTitle").ToString
                    .Username = row("Username").ToString
                    .Username2 = row("Username2").ToString
                    ' The date is converted through its string form under the current culture. A
                    ' null RegDate gives an empty string, CDate throws, and the whole load returns
                    ' False.
                    .RegDate = CDate(row("RegDate").ToString)
                    .Currency = row("Currency2").ToString
                    .JobStatus = row("JobStatus").ToString

                    ' The fee shown comes from PaymentTerms, and a null or non-numeric value counts as 0.
                    If row.IsNull("PaymentTerms") OrElse Not IsNumeric(row("PaymentTerms")) Then
                        .FeeAmount = 0D
                    Else
                        .FeeAmount = CDec(row("PaymentTerms"))
                    End If
                    ' The same view is filtered twice for each vacancy: first to rows with CVSent
                    ' true for CVsSent, then to all of the job's candidate rows for
                    ' ShortlistCount. A job with five candidate rows, two of them with CVSent
                    ' true, gets CVsSent 2 and ShortlistCount 5.
                    cvsSentView.RowFilter = $"JobNumber='{ .JobNumber}' AND CVSent='true'"
                    .CVsSent = cvsSentView.Count

                    interviewsView.RowFilter = $"VacancyId='{ .JobNumber}'"
                    .Interviews = interviewsView.Count

                    cvsSentView.RowFilter = $"JobNumber='{ .JobNumber}'"
                    .ShortlistCount = cvsSentView.Count
                End With
                summaryList.Add(Summary)
            Next
            ' The return value decides whether ExcelOutput runs; after an exception, the rows
            ' added so far remain in summaryList.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return False
        Finally
            If cvsSentView IsNot Nothing Then
                cvsSentView.Dispose()
            End If
            If interviewsView IsNot Nothing Then
                interviewsView.Dispose()
            End If
        End Try
    End Function

    Private Sub ExcelOutput()
        ' The culture is saved here and restored in Finally; the early exit below happens before
        ' the culture is changed.
        Dim appthread As Thread = Thread.CurrentThread
        Dim ci As CultureInfo = appthread.CurrentCulture

        If summaryList.Count = 0 Then
            Exit Sub
        End If

        ' Under en-US, the month names in the date strings come out in English and the N2 fee uses
        ' comma grouping with a decimal point, so 12500 becomes 12,500.00.
        appthread.CurrentCulture = New CultureInfo("en-US")

        ' Missing.Value passes the COM default for optional arguments, here the workbook template
        ' and the second Range corner.
        Dim missing As Object = System.Reflection.Missing.Value

        Try

            Dim applic As Excel.Application
            ' Excel is started through COM and made visible. The workbook is never saved; it is
            ' left open for the user, and alerts are turned off.
            applic = CType(CreateObject("Excel.Application"), Excel.Application)
            Dim myWb As Excel.Workbook
            myWb = applic.Workbooks.Add(missing)

            Dim myWs As Excel.Worksheet

            myWs = myWb.Sheets("sheet1")

            myWs.Name = "My Current Vacancies"

            applic.DisplayAlerts = False
            applic.Visible = True

            ' Row 2 holds the user, the title and today's date, row 4 holds the headers in columns
            ' B to M, row 5 stays blank, and data starts at row 6.
            myWs.Cells(2, 2) = userToList
            myWs.Cells(2, 3) = "Current Open Vacancies"
            myWs.Cells(2, 4) = Date.Today.ToString("dd MMM yyyy")
            myWs.Cells(4, 2) = "Company"
            myWs.Cells(4, 3) = "Position"
            myWs.Cells(4, 4) = "Consultant"
            myWs.Cells(4, 5) = "Consultant2"
            myWs.Cells(4, 6) = "Date Entered"
            myWs.Cells(4, 7) = "CVs Sent"
            myWs.Cells(4, 8) = "Interviews"
            myWs.Cells(4, 9) = "Shortlisted"
            myWs.Cells(4, 10) = "Currency"
            myWs.Cells(4, 11) = "Fee Amount"
            myWs.Cells(4, 12) = "Job Status"
            myWs.Cells(4, 13) = "RS Reference"
            ' EntireColumn applies the width to the whole column, so the row number in the address
            ' has no effect.
            myWs.Range("b2", missing).EntireColumn.ColumnWidth = 20
            myWs.Range("c2", missing).EntireColumn.ColumnWidth = 25
            myWs.Range("d4", missing).EntireColumn.ColumnWidth = 15
            myWs.Range("e4", missing).EntireColumn.ColumnWidth = 15
            myWs.Range("f4", missing).EntireColumn.ColumnWidth = 13
            myWs.Range("g4", missing).EntireColumn.ColumnWidth = 10
            myWs.Range("h4", missing).EntireColumn.ColumnWidth = 10
            myWs.Range("i4", missing).EntireColumn.ColumnWidth = 10
            myWs.Range("j4", missing).EntireColumn.ColumnWidth = 10
            myWs.Range("k4", missing).EntireColumn.ColumnWidth = 12
            myWs.Range("l4", missing).EntireColumn.ColumnWidth = 10
            myWs.Range("m4", missing).EntireColumn.ColumnWidth = 17
            myWs.Range("b2", "m2").Font.Bold = True
            myWs.Range("b4", "m4").Font.Bold = True
            Dim i As Integer = 0
            For Each V As VSummary In summaryList

                myWs.Cells(6 + i, 2) = V.Company
                myWs.Cells(6 + i, 3) = V.Position
                myWs.Cells(6 + i, 4) = V.Username
                myWs.Cells(6 + i, 5) = V.Username2
                myWs.Cells(6 + i, 6) = V.RegDate.ToString("dd MMM yyyy")
                myWs.Cells(6 + i, 7) = V.CVsSent
                myWs.Cells(6 + i, 8) = V.Interviews
                myWs.Cells(6 + i, 9) = V.ShortlistCount
                myWs.Cells(6 + i, 10) = V.Currency
                ' Dates and fees are written as formatted text, not as Excel date or number
                ' values.
                myWs.Cells(6 + i, 11) = V.FeeAmount.ToString("N2")
                myWs.Cells(6 + i, 12) = V.JobStatus
                myWs.Cells(6 + i, 13) = V.JobNumber

                i += 1
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            ' Finally still runs after this Exit Sub, so the culture is restored even when Excel
            ' fails.
            Exit Sub
        Finally
            appthread.CurrentCulture = ci
        End Try

    End Sub

End Class
