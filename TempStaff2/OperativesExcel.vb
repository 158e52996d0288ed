' Builds a weekly operatives summary in a new Excel workbook. CreateSpreadsheet writes the title
' and header rows, then calls GetData to load one ExcelView per contact from two SQL queries. It
' then writes one row per operative from row 6. For operatives found in the shared WeekViewModel
' it fills seven day columns with booked company names or personal availability. The model is held
' from construction until CloseDown clears it, so spreadsheets must be created before CloseDown.
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Globalization
Imports System.Text
Imports System.Data
Imports RSDataSave2.RSObjectModel
Public Class OperativesExcel
    ''' <summary>
    ''' Supplies per-operative contracts and personal availability, looked up by contact id.
    ''' </summary>
    Private WeekModel As WeekViewModel

    ''' <summary>
    ''' Filled by GetData and read by CreateSpreadsheet; it persists across calls, so a later
    ''' spreadsheet from the same instance reuses entries already loaded.
    ''' </summary>
    Private Operatives As List(Of ExcelView)

    Public Sub New(ByRef model As WeekViewModel)
        Operatives = New List(Of ExcelView)
        WeekModel = model
    End Sub

    Public Sub CloseDown()
        WeekModel = Nothing
    End Sub

    Public Sub CreateSpreadsheet(ByVal weekending As Date)
        'Excel Code adopted from Microsoft Knowledge Base Article
        ' Sets the current culture to US English. This resolves issues related to coercion
        ' errors for some functions in Excel.
        Dim enUsCulture As New System.Globalization.CultureInfo("en-US")
        ' Captured before switching so the Finally block can restore the caller's culture even
        ' when an Excel call throws.
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
        Thread.CurrentThread.CurrentCulture = enUsCulture

        ' Create a new instance of Excel and start a new workbook.
        Dim oMissing As Object = System.Reflection.Missing.Value

        ' Get the default worksheet after starting it.
        Dim oExcel As Excel.Application = CreateObject("Excel.Application")
        Dim oSheet As Excel.Worksheet = oExcel.Workbooks.Add(oMissing).Sheets("sheet1")
        oSheet.Name = "Operatives Summary"
        ' Alerts are suppressed so Excel prompts do not interrupt, and the window is shown while
        ' the sheet fills.
        oExcel.DisplayAlerts = False
        oExcel.Visible = True
        ' The title spans weekending minus six days through weekending, the same seven days the
        ' day columns cover below.
        oSheet.Cells(2, 2) = "Operatives " & weekending.AddDays(-6).ToString("dd MMM yyyy") & "  to  " & weekending.ToString("dd MMM yyyy")

        oSheet.Range("b2", "d2").Font.Bold = True

        oSheet.Cells(4, 2) = "Last Name"
        oSheet.Cells(4, 3) = "First Name"
        oSheet.Cells(4, 4) = "Home Tel"
        oSheet.Cells(4, 5) = "Mobile Tel"
        oSheet.Cells(4, 6) = "Notes"
        oSheet.Cells(4, 7) = "Mon"
        oSheet.Cells(4, 8) = "Tue"
        oSheet.Cells(4, 9) = "Wed"
        oSheet.Cells(4, 10) = "Thu"
        oSheet.Cells(4, 11) = "Fri"
        oSheet.Cells(4, 12) = "Sat"
        oSheet.Cells(4, 13) = "Sun"
        oSheet.Cells(4, 14) = "Location"
        oSheet.Cells(4, 15) = "Key Skills"
        oSheet.Cells(4, 16) = "Licence Check"
        oSheet.Cells(4, 17) = "Licence Expiry"
        oSheet.Cells(4, 18) = "DCPC Expiry"
        oSheet.Cells(4, 19) = "E-Mail"

        oSheet.Range("b2").EntireColumn.ColumnWidth = 15
        oSheet.Range("c2").EntireColumn.ColumnWidth = 15
        oSheet.Range("d2").EntireColumn.ColumnWidth = 15
        oSheet.Range("e4").EntireColumn.ColumnWidth = 15
        oSheet.Range("f4").EntireColumn.ColumnWidth = 15
        oSheet.Range("g4").EntireColumn.ColumnWidth = 12
        oSheet.Range("h4").EntireColumn.ColumnWidth = 8
        oSheet.Range("i4").EntireColumn.ColumnWidth = 10
        oSheet.Range("j4").EntireColumn.ColumnWidth = 10
        oSheet.Range("k4").EntireColumn.ColumnWidth = 12
        oSheet.Range("l4").EntireColumn.ColumnWidth = 12
        oSheet.Range("m4").EntireColumn.ColumnWidth = 12
        oSheet.Range("n4").EntireColumn.ColumnWidth = 12
        oSheet.Range("o4").EntireColumn.ColumnWidth = 12
        oSheet.Range("p4").EntireColumn.ColumnWidth = 12
        oSheet.Range("q4").EntireColumn.ColumnWidth = 12
        oSheet.Range("r4").EntireColumn.ColumnWidth = 12
        oSheet.Range("s4").EntireColumn.ColumnWidth = 12

        ' The range from B4 to S2 covers rows 2 to 4 across columns B to S, so the header row is
        ' bolded along with the title.
        oSheet.Range("b4", "s2").Font.Bold = True

        ' Loads Operatives, which the row loop below reads; GetData reports its own failures in a
        ' message box and returns.
        GetData()

        Dim I As Integer = 0
        Dim skills As New System.Text.StringBuilder

        ' Operatives
        For Each excelData As ExcelView In Operatives
            oSheet.Cells(6 + I, 2) = excelData.LastName
            oSheet.Cells(6 + I, 3) = excelData.FirstName
            oSheet.Cells(6 + I, 4) = excelData.HomeTel
            oSheet.Cells(6 + I, 5) = excelData.MobileTel
            oSheet.Cells(6 + I, 6) = excelData.Comments
            oSheet.Cells(6 + I, 14) = excelData.Location

            oSheet.Cells(6 + I, 19) = excelData.EMail

            ' The builder is reused per operative; clearing it stops one operative's skills
            ' carrying into the next row.
            skills.Length = 0
            If excelData.Skills.Count > 0 Then
                For Each skill As String In excelData.Skills
                    ' Each skill is followed by a line break, so two skills give two lines of cell
                    ' text, with a trailing break.
                    skills.Append(skill & Environment.NewLine)
                Next
                oSheet.Cells(6 + I, 15) = skills.ToString
            Else
                oSheet.Cells(6 + I, 15) = ""
            End If

            ' Contacts missing from the week model still get their details row, but their day
            ' columns stay empty and the row index still advances.
            If WeekModel.Operatives(excelData.ContactId) Is Nothing Then
                I += 1
                Continue For
            End If

            ' First loop for new Availabilities
            Dim startdate As Date = weekending.AddDays(-6)
            ' Column 7 is the Mon header; as startdate moves from weekending minus six to
            ' weekending, the cell moves through columns 7 to 13, one per day.
            Dim RSCell As Integer = 7
            While startdate <= weekending
                ' The Find only checks that at least one new contract belongs to this operative;
                ' when it does, every contract's days are scanned for a Booked entry on startdate.
                If WeekModel.Operatives(excelData.ContactId).NewContracts.Find(Function(p) p.OperativeId = excelData.ContactId) IsNot Nothing Then
                    For Each thisWeekViewObj As WeekViewObj In WeekModel.Operatives(excelData.ContactId).NewContracts
                        For Each thisDayDescriptor As Day In thisWeekViewObj.Days
                            If Date.Equals(thisDayDescriptor.DayDate, startdate) AndAlso String.Equals(thisDayDescriptor.Descriptor.ToString, "Booked") Then
                                ' Company names are cut to nine characters; with several booked
                                ' contracts on one day, the last one written wins.
                                oSheet.Cells(6 + I, RSCell) = StringLimit(thisWeekViewObj.Company, 9)
                            End If
                        Next
                    Next
                End If

                ' Second loop for Personal Availabilities
                If WeekModel.Operatives(excelData.ContactId).Personal IsNot Nothing Then
                    ' Personal availability is written after bookings, so when both exist for a
                    ' day its descriptor replaces the company name in that cell.
                    If WeekModel.Operatives(excelData.ContactId).Personal(startdate) IsNot Nothing Then
                        oSheet.Cells(6 + I, RSCell) = WeekModel.Operatives(excelData.ContactId).Personal(startdate).Descriptor.ToString
                    End If
                End If

                startdate = startdate.AddDays(+1)
                RSCell += 1
            End While
            I += 1
        Next

        Catch ex As Exception
            ' Any exception, such as CreateObject failing to start Excel, is shown as text in a
            ' message box and not rethrown.
            MessageBox.Show(ex.ToString)
        Finally
            ' ensure the Current Culture's back to what it was.
            Thread.CurrentThread.CurrentCulture = oldCulture
        End Try
    End Sub

    ''' <summary>
    ''' Runs two queries: contacts with Descriptor 2 that appear in HotLists with Type 4, ordered by
    ''' last name, then their SkillType 0 skills. The order matters because skill rows are only kept
    ''' for contacts the first query added.
    ''' </summary>
    Private Sub GetData()
        Dim strsql As String = "SELECT Distinct Contacts.ContactId, Contacts.FirstName, Contacts.LastName,Contacts.Comments, Contacts.Email, Contacts.Location, Contacts.MobileTel, Contacts.HomeTel FROM Contacts INNER JOIN HotLists ON Contacts.ContactId = HotLists.ObjectId WHERE (Contacts.Descriptor = 2) AND (HotLists.Type=4) order By LastName"
        Dim strskill As String = "SELECT Contacts.ContactId, Skills.Skill FROM Skills INNER JOIN  SkillInstances ON Skills.SkillId = SkillInstances.SkillId INNER JOIN   Contacts ON SkillInstances.ObjectId = Contacts.ContactId  Where Contacts.Descriptor=2 AND Skills.SkillType=0"

        Cursor.Current = Cursors.WaitCursor

        Try

            Dim OpData As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(strsql)
            Dim excelData As ExcelView

            For Each myrow As DataRow In OpData.Rows
                ' Matching by ContactId keeps one ExcelView per contact; an existing entry is left
                ' unchanged, not refreshed.
                excelData = Operatives.Find(Function(p) Object.Equals(p.ContactId, myrow("ContactId").ToString))
                If excelData Is Nothing Then
                    excelData = New ExcelView(myrow("ContactId").ToString)
                    ' ToString turns a DBNull column into an empty string, so missing values
                    ' arrive as blanks.
                    excelData.LastName = myrow("LastName").ToString
                    excelData.FirstName = myrow("FirstName").ToString
                    ' Comments are cut to 30 characters, so a 45-character note keeps only its
                    ' first 30.
                    excelData.Comments = StringLimit(myrow("Comments").ToString, 30)
                    excelData.HomeTel = myrow("HomeTel").ToString
                    excelData.MobileTel = myrow("MobileTel").ToString
                    excelData.Location = myrow("Location").ToString
                    excelData.EMail = myrow("Email").ToString
                    Operatives.Add(excelData)
                End If
            Next
            OpData.Dispose()

            Dim SkillsData As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(strskill)

            For Each myrow As DataRow In SkillsData.Rows
                ' Skill rows for contacts outside the first result find no match and are dropped.
                excelData = Operatives.Find(Function(p) Object.Equals(p.ContactId, myrow("ContactId").ToString))
                If excelData IsNot Nothing Then
                    excelData.Skills.Add(myrow("Skill").ToString)
                End If
            Next
            SkillsData.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Returns str unchanged when it fits in len characters, otherwise its first len characters;
    ''' with len 9, a 12-character company name keeps 9.
    ''' </summary>
    Private Function StringLimit(str As String, len As Integer) As String
        If str.Length <= len Then
            Return str
        Else
            Return str.Substring(0, len)
        End If
    End Function
End Class
