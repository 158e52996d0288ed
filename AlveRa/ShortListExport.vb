' Exports a vacancy's candidate list into the first worksheet of an Excel pro-forma workbook
' through COM automation. CreateSummary chooses GetShortList or GetLongList, and each returns a
' DataTable from a SQL query keyed by job number. It then finds the vacancy in the
' BusinessComponent's VacanciesTable, writes a heading to E3 and writes one row per candidate from
' row 6 down. The thread culture is set to en-US for the export and restored at the end. The
' finally block clears Datasource, so only the first call on an instance can reach the vacancy
' lookup.
Imports AutomationObjectModel
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Web.Services.Protocols
Imports System.Runtime.InteropServices.Marshal
Imports DevExpress.XtraEditors.Repository
Imports System.Data.SqlClient

Public Class ShortlistExport
    ''' <summary>
    ''' Supplies VacanciesTable, which Rows.Find searches by primary key, so that table needs a key
    ''' matching the job number.
    ''' </summary>
    Dim Datasource As BusinessComponent
    Sub New(bedo As BusinessComponent)
        Datasource = bedo
    End Sub
    ''' <summary>
    ''' A shortlongList of 0 selects the shortlist, and any other value selects the longlist. The
    ''' messages below say "Shortlist" in both cases.
    ''' </summary>
    Public Sub CreateSummary(jobNumber As String, excelFilename As String, shortlongList As Integer)
        ' This is a substring test, so "ProForma27.xlsx" passes and "ProForma26.xlsx" is rejected,
        ' but "ProForma127.xlsx" also passes.
        If excelFilename.Contains("27") = False Then
            MessageBox.Show("This version of RS needs version 27 of the spreadsheet pro-forma")
            Return
        End If

        Dim oXlS As Microsoft.Office.Interop.Excel.Application ' Excel application
        Dim oXsheet As Microsoft.Office.Interop.Excel.Worksheet ' Excel worksheet
        Dim vacancyRow As DataRow
        Dim cont As DataRow

        Dim tbl As DataTable
        Dim Rowidx As Integer
        Dim this_thread As System.Threading.Thread
        Dim CultureSaver As System.Globalization.CultureInfo
        Try
            this_thread = System.Threading.Thread.CurrentThread
            CultureSaver = this_thread.CurrentCulture
            ' Values written to Excel, such as CurrentSalary text, are formatted under en-US while
            ' this culture is in effect. The finally block restores the saved culture.
            this_thread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
            If shortlongList = 0 Then
                tbl = GetShortList(jobNumber)
            Else
                tbl = GetLongList(jobNumber)
            End If
            ' Nothing means the query threw, and the Get function has already shown the exception.
            If tbl Is Nothing Then
                MessageBox.Show("Shortlist not found")
                Return
            End If
            If tbl.Rows.Count = 0 Then
                MessageBox.Show("There is no Shortlist for this vacancy")
                Return
            End If
            ' create worksheet excel object.
            oXlS = CType(CreateObject("Excel.Application"), Microsoft.Office.Interop.Excel.Application)
            ' Excel is left open and visible for the user. The workbook is never saved, closed or
            ' released here.
            oXsheet = CType(oXlS.Workbooks.Open(excelFilename).Worksheets(1), Microsoft.Office.Interop.Excel.Worksheet)
            oXlS.Visible = True
            ' make it visable. however some times depend on processer/RAM
            ' it seems to become un-responsive.
            vacancyRow = Datasource.VacanciesTable.Rows.Find(jobNumber)
            If vacancyRow Is Nothing Then
                MessageBox.Show("Vacancy record not found")
                Return
            End If
            oXsheet.Range("E3").Value = vacancyRow("Company").ToString & " - " & vacancyRow("JobTitle").ToString
            Dim gender As String = String.Empty
            ' Candidates fill consecutive rows from row 6, so the third table row lands in row 8.
            Rowidx = 6
            For Each cont In tbl.Rows

                ' A null flag gives a blank, True gives "M" and False gives "F".
                If cont.IsNull("IsMaleGender") Then
                    gender = String.Empty
                Else
                    If CBool(cont("IsMaleGender")) = True Then
                        gender = "M"
                    Else gender = "F"
                    End If

                End If
                oXsheet.Range("B" & Rowidx.ToString).Value = cont("FirstName").ToString
                oXsheet.Range("C" & Rowidx.ToString).Value = cont("LastName").ToString
                oXsheet.Range("D" & Rowidx.ToString).Value = gender
                oXsheet.Range("E" & Rowidx.ToString).Value = cont("JobTitle").ToString
                oXsheet.Range("F" & Rowidx.ToString).Value = cont("Company").ToString
                oXsheet.Range("G" & Rowidx.ToString).Value = cont("Location").ToString
                oXsheet.Range("H" & Rowidx.ToString).Value = cont("SubLocation").ToString
                oXsheet.Range("I" & Rowidx.ToString).Value = cont("Sector").ToString
                oXsheet.Range("J" & Rowidx.ToString).Value = cont("CurrentSalary").ToString
                oXsheet.Range("K" & Rowidx.ToString).Value = cont("Notes").ToString
                Rowidx += 1
            Next cont


        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' This runs on every exit path, including the early Returns after a missing list or
            ' vacancy.
            this_thread.CurrentCulture = CultureSaver
            Datasource = Nothing
        End Try
        Return

    End Sub
    ''' <summary>
    ''' Builds the shortlist by joining CandidatesList2 to Contacts, ordered by last name.
    ''' </summary>
    Private Function GetShortList(jobNo As String) As DataTable
        Dim sql As String = "SELECT Contacts.FirstName, Contacts.LastName, Contacts.Title, Contacts.JobTitle, " & _
            "Contacts.Company, Contacts.Location, Contacts.Sublocation, Contacts.CurrentSalary, Contacts.Sector,Contacts.IsMaleGender,CandidatesList2.Notes " & _
            "FROM CandidatesList2 INNER JOIN Contacts ON CandidatesList2.ContactId = Contacts.ContactId Where JobNumber='{0}' Order By LastName"
        Try
            Cursor.Current = Cursors.WaitCursor
            ' A Nothing job number becomes an empty string. Single quotes are doubled so the value
            ' stays inside the SQL literal. The wait cursor is reset in Finally.
            Return RRdata.DataServer.SQLQuery(String.Format(sql, If(jobNo, String.Empty).Replace("'", "''")))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Builds the longlist from Collections rows with ItemType 3 and a ListId equal to the job
    ''' number. ListName is aliased as Notes so that column K still fills. There is no ORDER BY, so
    ''' rows come back in server order.
    ''' </summary>
    Private Function GetLongList(jobNo As String) As DataTable
        Try
            Cursor.Current = Cursors.WaitCursor
            Return RRdata.DataServer.SQLQuery(String.Format("SELECT Contacts.FirstName, Contacts.LastName, Contacts.Title, Contacts.JobTitle, " & _
            "Contacts.Company, Contacts.Location, Contacts.Sublocation, Contacts.CurrentSalary, Contacts.Sector, Contacts.IsMaleGender, " & _
            "Collections.ListName as Notes FROM Collections INNER JOIN Contacts ON Collections.ObjectId = Contacts.ContactId " & _
            "Where ItemType=3 AND Collections.ListId='{0}'", _
                                       If(jobNo, String.Empty).Replace("'", "''")))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return Nothing
    End Function
End Class
