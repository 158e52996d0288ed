' Loads a temp worker's contact record, past-year time entries, certificates and date of birth,
' and reshapes the time entries into one row per company per week ending. GetData drives the whole
' flow. It merges the contact into the shared dataset, rebuilds the weekly table and runs the time
' query. ProcessData then walks week by week, using GetCompanyRecord to find or add rows.
' GetClearances and the date-of-birth lookup follow, and DataInput is raised last so listeners can
' read the properties.
Imports RSObjectModel
Imports GarteLix
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports RSBusiness2
Imports System.Text

Public Class TempRecordModel

    Private Controller As Controller
    Private TempControl As TempRecControl
    Private dtData As DataTable
    Private ds As DataSet
    Private dtWeekData As New DataTable
    Private dtClearances As DataTable
    Private CompanyList As New List(Of String)
    Private sqlQuery As New StringBuilder
    ''' <summary>
    ''' Holds this default until GetData reads the stored date of birth.
    ''' </summary>
    Private dateOfBirth As DateTime = DateTime.Parse("2000-01-01")

    Private query1 As String = "SELECT Contracts2.CompanyName, Contracts2.Description, TimeRegister.StartTime, TimeRegister.UnitsWorked, Contracts2.PayPlan "
    Private query2 As String = "FROM Contracts2 INNER JOIN "
    Private query3 As String = "TimeRegister ON Contracts2.ContractId = TimeRegister.ContractId "
    ''' <summary>
    ''' String.Format in GetData fills {0} with the operative id and {1} with the start date. Only
    ''' time entries whose AllocateTimeTo is 0 are returned.
    ''' </summary>
    Private query4 As String = "Where (Contracts2.OperativeId = '{0}') AND (TimeRegister.StartTime >= '{1}T00:00:00') AND (TimeRegister.AllocateTimeTo = 0)"

    Public Event DataInput()

    Public Sub New(ByVal ctrl As TempRecControl)
        Controller = GlobalVariables.ControllerObj
        TempControl = ctrl

        Dim a As New ArrayList
        a.Add("Contacts")
        ds = Application.DataService.DataProperties.GetSubDataSet(a)

        ' The query text is assembled once here; each GetData call formats that same text with new
        ' values.
        sqlQuery.Append(query1)
        sqlQuery.Append(query2)
        sqlQuery.Append(query3)
        sqlQuery.Append(query4)
    End Sub

    Public ReadOnly Property CompaniesList As List(Of String)
        Get
            Return CompanyList
        End Get
    End Property

    Public ReadOnly Property Clearances As DataTable
        Get
            Return dtClearances
        End Get
    End Property

    Public ReadOnly Property ModelDataset As DataSet
        Get
            Return ds
        End Get
    End Property

    Public ReadOnly Property DoB As DateTime
        Get
            Return dateOfBirth.ToString("dd MMM yyyy")
        End Get
    End Property

    Public ReadOnly Property ModelDataTable As DataTable
        Get
            Return dtWeekData
        End Get
    End Property

    Public Sub GetData(ByVal Id As String)
        Try
            Cursor.Current = Cursors.WaitCursor
            ds.Tables("Contacts").Merge(Application.DataService.DataServer.GetContact(Id))
            ds.AcceptChanges()

            ' Reset drops the columns as well as the rows, so CreateTable must run before
            ' ProcessData adds rows. Clearing CompanyList keeps it limited to this Id.
            dtWeekData.Reset()
            CompanyList.Clear()
            CreateTable()

            ' The start date is today minus 365 days. Single quotes in Id are doubled so it stays
            ' inside the SQL literal, for example O'Neil becomes O''Neil.
            dtData = Application.DataService.DataServer.SQLQuery(String.Format(sqlQuery.ToString, Replace(Id, "'", "''"), DateTime.Today.AddDays(-365).ToString("yyyy-MM-dd")))

            ProcessData()
            GetClearances(Id)

            dateOfBirth = Application.DataService.DataServer.GetDateItem("Candidates", Id, "DoB")

            ' Raised only when every step above completes; an exception skips it and shows a
            ' message instead.
            RaiseEvent DataInput()
        Catch ex As Exception
            MessageBox.Show("Error reading Temp's data")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub ProcessData()
        Try
            ' With no entries, dtWeekData keeps its columns but has no rows.
            If dtData.Rows.Count = 0 Then Exit Sub

            Dim dv As New DataView(dtData)
            dv.Sort = "StartTime ASC"

            ' Starts at the week ending of the earliest entry and steps seven days at a time up to
            ' the week ending of today. For a week ending on day D, the filter spans D minus 6 at
            ' midnight through D at 23:59:59.
            Dim dwe As DateTime = Controller.WorkWeek.GetWeekEnding(dv(0)("StartTime").date)
            While dwe <= Controller.WorkWeek.GetWeekEnding(DateTime.Today)
                dv.RowFilter = String.Format("StartTime >= '{0}T00:00:00' AND StartTime <= '{1}T23:59:59'", dwe.AddDays(-6).ToString("yyyy-MM-dd"), dwe.ToString("yyyy-MM-dd"))

                If dv.Count > 0 Then
                    For Each dvrv As DataRowView In dv
                        Dim dr As DataRow = GetCompanyRecord(dvrv("CompanyName"), dwe)

                        ' Each entry overwrites Role, so the last entry in the week's sorted order
                        ' decides it.
                        dr("Role") = dvrv("Description").ToString

                        If dvrv("UnitsWorked") IsNot DBNull.Value Then dr("Worked") += CDec(dvrv("UnitsWorked"))

                        ' A null PayPlan counts as 0; 0 is shown as Hours and any other value as
                        ' Days.
                        If dvrv("PayPlan") Is DBNull.Value Then dvrv("PayPlan") = 0

                        If dvrv("PayPlan") = 0 Then
                            dr("Units") = "Hours"
                        Else
                            dr("Units") = "Days"
                        End If

                        dr.EndEdit()
                    Next
                End If

                dwe = dwe.AddDays(7)
            End While

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the company to CompanyList once, then finds the row for that company and week ending,
    ''' creating one with Worked set to 0 if none exists. The indexes 0, 1 and 3 rely on
    ''' CreateTable's column order: WeekEnding, Company, Worked.
    ''' </summary>
    Private Function GetCompanyRecord(ByVal company As String, ByVal dt As DateTime) As DataRow
        Dim dr As DataRow
        Dim result() As DataRow

        If CompanyList.Contains(company) = False Then
            CompanyList.Add(company)
        End If

        result = dtWeekData.Select(String.Format("Company = '{0}' AND WeekEnding = '{1}'", Replace(company, "'", "''"), dt.ToString("yyyy-MM-dd")))

        If result.Length = 0 Then
            dr = dtWeekData.NewRow
            dr(0) = dt
            dr(1) = company
            dr(3) = 0.0
            dtWeekData.Rows.Add(dr)
        Else
            dr = result(0)
        End If

        Return dr
    End Function

    Private Sub CreateTable()
        Dim dc As New DataColumn
        dc.DataType = Type.GetType("System.DateTime")
        dc.ColumnName = "WeekEnding"
        dtWeekData.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = Type.GetType("System.String")
        dc.ColumnName = "Company"
        dtWeekData.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = Type.GetType("System.String")
        dc.ColumnName = "Role"
        dtWeekData.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = Type.GetType("System.Decimal")
        dc.ColumnName = "Worked"
        dtWeekData.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = Type.GetType("System.String")
        dc.ColumnName = "Units"
        dtWeekData.Columns.Add(dc)
    End Sub

    ''' <summary>
    ''' Replaces dtClearances with certificate names and expiry dates for the contact. On failure it
    ''' shows the exception text and leaves the earlier table in place.
    ''' </summary>
    Private Sub GetClearances(ByVal Id As String)
        Dim query1 As String = "SELECT Certificates.Certificate, Certifications.ExpiryDate "
        Dim query2 As String = "FROM Contacts INNER JOIN Certifications ON Contacts.ContactId = Certifications.ContactId INNER JOIN Certificates ON Certifications.CertificateId = Certificates.CertificateId"
        Dim query3 As String = " WHERE (Contacts.ContactId = '{0}')"

        Try
            Cursor.Current = Cursors.WaitCursor

            dtClearances = Application.DataService.DataServer.SQLQuery(String.Concat(query1, query2, String.Format(query3, Replace(Id, "'", "''"))))
            dtClearances.TableName = "Clearances"

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

End Class
