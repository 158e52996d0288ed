''' <summary>
''' Adds a contact to a vacancy's candidate short list as soon as it is constructed. The constructor
''' stores both ids, takes the data set from the active document's data object and calls Add. Add
''' builds a CandidatesList2 row from the vacancy and contact rows, and AddNewRecordToDB inserts it
''' into the database. Only after a successful insert are two log entries written, one for the
''' contact and one for the vacancy. A vacancy that cannot be found adds nothing, and any error is
''' shown in a message box.
''' </summary>
Public Class AddToShortlist
    Private DataSource As BusinessComponent
    Private dsData As DataSet
    Private contactId As String
    Private jobNumber As String

    'candidate is the contact id
    Public Sub New(ByVal conId As String, ByVal vacId As String)
        contactId = conId
        jobNumber = vacId

        DataSource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = DataSource.GetDataSet

        Add()
    End Sub

    Private Sub Add()
        Try
            ' A job number with no vacancy row leaves both the data set and the database
            ' untouched.
            Dim row As DataRow = DataSource.FindVacancy(jobNumber)
            If row Is Nothing Then
                Exit Sub
            End If

            Dim contactRow As DataRow = DataSource.FindContact(contactId)
            Dim dt As DataTable = dsData.Tables("CandidatesList2")
            Dim rowA As DataRow = dt.NewRow
            ' Column 0 is the short-list key, filled from the factory's string key.
            rowA(0) = RSObjectModel.Application.Factory.GetStringKey
            dt.Rows.Add(rowA)
            ' AcceptChanges leaves the row Unchanged, and SetModified then marks it Modified
            ' instead of Added, so a later adapter update would not insert it a second time;
            ' AddNewRecordToDB performs the insert itself.
            rowA.AcceptChanges()
            rowA.SetModified()
            rowA("ContactId") = contactId
            rowA("DisplayName") = contactRow("DisplayName").ToString
            rowA("RegDate") = Date.Today.Date
            rowA("JobNumber") = jobNumber
            rowA("Interested") = False
            rowA("NotInterested") = False
            rowA("CVReceived") = False
            rowA("CVRevised") = False
            rowA("CVSent") = False
            rowA("DateCVSent") = DBNull.Value
            rowA("Rejected") = False
            rowA("Offered") = False
            rowA("Interview1") = DBNull.Value
            rowA("ToBeArranged") = False
            rowA("Accepted") = False
            rowA("Withdrawn") = False
            rowA("RejectedOffer") = False
            rowA("UserId") = RRdata.userId
            rowA("InterviewNumber") = ""
            rowA("StartDate") = DBNull.Value
            rowA("Notes") = ""
            rowA("LastUpdate") = Date.Now

            ' These columns are filled only when this table has them, so the same code works with
            ' short-list tables of different shapes.
            If dt.Columns.Contains("ClientId") Then
                rowA("ClientId") = row("ContactId")
            End If
            If dt.Columns.Contains("Position") Then
                rowA("Position") = row("JobTitle").ToString
            End If

            If dt.Columns.Contains("Company") Then
                rowA("Company") = row("Company").ToString
            End If

            If dt.Columns.Contains("ClientName") Then
                rowA("ClientName") = row("DisplayName").ToString
            End If


            If DataSource.VacanciesTable.Columns.Contains("CompanyId") And dt.Columns.Contains("CompanyId") Then
                rowA("CompanyId") = row("CompanyId").ToString
            End If

            rowA("Username") = (RSObjectModel.Application.LoginName)
            rowA.EndEdit()
            ' If the insert fails, the local row is removed so the data set does not show a
            ' candidate the database lacks. AddNewRecordToDB also returns False after catching an
            ' exception, because the function ends without a Return.
            If Not AddNewRecordToDB(rowA) Then
                dt.Rows.Remove(rowA)
                Exit Sub
            End If

            ' The first log is keyed by the contact id and the second by the job number.
            DataSource.CreateLog(0, contactId, "Added to candidates list for vacancy at " & row("Company").ToString,
                                 "Position of " & row("JobTitle").ToString & " Vacancy ref " & jobNumber, 1, Date.Now, "")

            DataSource.CreateLog(1, jobNumber, String.Format("{0} added to candidates short list", rowA("DisplayName")), "", 1, Date.Now, "")

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Function AddNewRecordToDB(ByRef dr As DataRow) As Boolean
        Try
            ' The wait cursor is reset in the Finally block, whether the insert succeeds or fails.
            Cursor.Current = Cursors.WaitCursor

            ' RegDate is written as yyyy-MM-dd text, which does not depend on the machine's
            ' culture.
            Dim contactedDate As String = CDate(dr.Item("RegDate")).ToString("yyyy-MM-dd")

            ' Only these six columns reach the database; the other flags stay in the local row.
            ' Single quotes are doubled, so ab'c is sent as ab''c, and the N prefix keeps the name
            ' columns Unicode.
            Dim sql As String = String.Format("Insert Into CandidatesList2 (ShortListId, JobNumber, contactId, DisplayName, UserName, RegDate) " & "Values('{0}','{1}','{2}',N'{3}',N'{4}','{5}')", dr.Item(0).ToString.Replace("'", "''"), dr.Item("JobNumber").ToString.Replace("'", "''"), dr.Item("ContactId").ToString.Replace("'", "''"), dr.Item("DisplayName").ToString.Replace("'", "''"), dr.Item("UserName").ToString.Replace("'", "''"), contactedDate)


            Return RRdata.DataSave.SQLNonQuery(sql)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
End Class
