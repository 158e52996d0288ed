' Acts on the rows selected in the SearchResults2 grid. It sends candidate CVs through the
' e-mailer form, opens a new interview or adds shortlist entries for the current vacancy, lets the
' user choose visible columns, prints the list, and copies contacts to a CSV file or the
' clipboard. Selected grid rows are read from BindingSource1 by row index, so the grid's row order
' must match the binding source. An empty Controller.CurrentVacancy means no vacancy is in play.
' Each export writes a Journal row through JournalExport, and some exports also log optional text
' against each contact.
Imports System.IO
Imports System.Data.SqlClient
Imports AlveRa.RRdata
Imports RSFunctions2
Imports AlveRa.BusinessComponent
Imports RSObjectModel
Imports RSObjectModel.RSDataService
Imports vbReport
Imports System.Text
Imports System.Linq
Imports System.Collections.Generic
Imports Microsoft.SqlServer.Server
Imports DevExpress.DataProcessing.InMemoryDataProcessor

Partial Public Class SearchResults2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only when the grid shows Contacts from a Candidates search and at least one row is
    ''' selected; otherwise it returns without any message. The e-mailer is first addressed to the
    ''' current vacancy's contact. Each selected candidate's CV is then attached, and that
    ''' candidate's shortlist row is flagged as CV sent and saved.
    ''' </summary>
    Public Sub SendCVs()
        Dim i As Integer
        If BindingSource1.DataMember = "Contacts" AndAlso BindingSource1.Count <> 0 AndAlso Me.Controller.ActiveSearch.SearchFor = "Candidates" Then
            If DataGridView1.SelectedRows.Count = 0 Then
                Return
            End If
            Try
                ' Cleared first so that the filtered view below only finds attachment rows loaded
                ' during this send.
                dsData.Tables("Attachments").Clear()
                Dim mail As Emailer2 = RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer")

                Dim callDoc As RSObjectModel.Document = RSObjectModel.Application.ActiveDocument

                mail.SetCallingDoc(callDoc)
                mail.PerPerson = True
                mail.CreateCallBacks = Controller.CreateCallBacks
                mail.SearchMailObj = Me
                If Me.Controller.CurrentVacancy <> "" Then
                    'Add vacancy to the item being recorded 
                    mail.LogRecipient(Me.Controller.CurrentVacancy, "Vacancy")
                End If
                Dim currentContactId As String = ""
                If Me.Controller.CurrentVacancy.ToString <> "" Then
                    ' The vacancy row's ContactId becomes the mail recipient; if the vacancy is
                    ' not found in VacanciesTable, the mailer opens with no recipient set.
                    Dim vacancyRow As DataRow = Datasource.VacanciesTable.Rows.Find(Me.Controller.CurrentVacancy)
                    If vacancyRow IsNot Nothing Then
                        currentContactId = vacancyRow("ContactId").ToString
                        mail.Recipient(currentContactId)
                    End If
                End If

                Dim dv As DataView = New DataView(dsData.Tables("Attachments"))

                ' The grid row index is used directly as the BindingSource1 position, so sorting
                ' the grid apart from the binding source would pair the wrong records.
                For Each ro As DataGridViewRow In Me.DataGridView1.SelectedRows
                    i = ro.Index
                    ' The same Id and AttachmentType filter is passed to GetAttachments and then
                    ' applied to the local view. Only dv(0), the first matching row, is attached,
                    ' so a candidate with several matching rows gets one attachment.
                    Datasource.GetAttachments(String.Format("(Id = '{0}' AND (AttachmentType = 21 OR AttachmentType = 40))", BindingSource1(i)(0)))
                    dv.RowFilter = String.Format("(ID = '{0}' AND (AttachmentType = 21 OR AttachmentType = 40))", BindingSource1(i)(0))
                    'Just in case we have a person marked "Send CVs" that doesn't have a CV reccorded
                    If dv.Count > 0 Then
                        mail.AddAttachment(dv(0)("Ref"), BindingSource1(i)(0), AttachmentType.Candidate, "")
                        mail.LogRecipient(BindingSource1(i)(0), "Candidate")

                        ' Finds the shortlist row by vacancy and candidate. For example, vacancy
                        ' V1 and candidate C9 give the filter "JobNumber = 'V1' AND ContactId
                        ' ='C9'". With no current vacancy, JobNumber = '' is searched instead.
                        Dim cvRow() As DataRow = dsData.Tables("CandidatesList2").Select(String.Format("JobNumber = '{0}' AND ContactId ='{1}'", Me.Controller.CurrentVacancy.ToString, BindingSource1(i)(0)))
                        If cvRow.Length > 0 Then
                            cvRow(0)("CVSent") = True
                            cvRow(0)("DateCVSent") = Date.Today
                            cvRow(0).EndEdit()
                        Else
                            'If we are in a vacancy, then if the candidate not in the shortlist, then add him
                            If Me.Controller.CurrentVacancy.ToString <> "" Then
                                ' AddToShortList returns the key of the new shortlist entry, which
                                ' is then found by primary key. If no row comes back, Continue For
                                ' skips the flagging and the save, but the attachment and
                                ' recipient log for this candidate have already been added.
                                Dim shortListKey As String = Controller.ShortList.AddToShortList(BindingSource1(i)(0)).ToString
                                Dim cvrow2 As DataRow = dsData.Tables("CandidatesList2").Rows.Find(shortListKey)
                                If cvrow2 Is Nothing Then
                                    Continue For
                                End If
                                cvrow2("CVSent") = True
                                cvrow2("DateCVSent") = Date.Today
                                cvrow2.EndEdit()
                                RSObjectModel.Application.ShowStatus(Me, "Short List updated")
                            End If
                        End If
                        'tell the Data Service to update all (here only changes will be posted)
                        If dsData.Tables("CandidatesList2").GetChanges IsNot Nothing Then
                            Datasource.SaveTable("CandidatesList2")
                        End If
                    End If
                Next

            Catch ex As Exception
                ' Attachments added before a failure stay in the mailer that is already open.
                MessageBox.Show(ex.ToString)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Creates an interview for the candidate in SelectedRows(0) only. The interview is pre-filled
    ''' from the current vacancy and the vacancy's client contact. It returns silently if the
    ''' vacancy or the contact cannot be found.
    ''' </summary>
    Public Sub SetInterview()
        If DataGridView1.Rows.Count <> 0 AndAlso Me.Controller.ActiveSearch.SearchFor = "Candidates" Then
            If Me.Controller.CurrentVacancy = "" Then
                MessageBox.Show("Drag a Vacancy into the Vacancy tab area")
                Return
            End If
            If DataGridView1.SelectedRows.Count = 0 Then Return
            Dim recNo As Integer = DataGridView1.SelectedRows(0).Index

            Dim row As DataRow = Datasource.FindVacancy(Me.Controller.CurrentVacancy)
            If row Is Nothing Then Return
            Dim Rowc As DataRow = Datasource.FindContact(row("ContactId"))
            If Rowc Is Nothing Then Return

            ' The first three columns are set by position and the rest by name. Column 0 gets a
            ' fresh string key, and the username and registration time record who created the row.
            Dim newRow As DataRow = dsData.Tables("Interviews").NewRow()
            newRow(0) = RSObjectModel.Application.Factory.GetStringKey()
            newRow("Username") = RSObjectModel.Application.LoginName
            newRow("RegDate") = DateTime.Now

            newRow(1) = Me.Controller.CurrentVacancy
            newRow(2) = row("ContactId")
            newRow("Job") = row("JobTitle").ToString
            newRow("Company") = row("Company").ToString
            newRow("CandidateId") = BindingSource1(recNo)(0)
            newRow("ClientId") = Rowc(0)
            newRow("CandidateName") = BindingSource1(recNo)("DisplayName").ToString
            If Rowc IsNot Nothing Then
                newRow("ClientName") = Rowc("DisplayName").ToString
            End If

            ' Address fields come from the client contact and shift down one slot. Address2 and
            ' Address3 are joined with a space into Address2, and City goes into Address3. For
            ' example, "Unit 4" and "" give "Unit 4 ".
            newRow("Address1") = Rowc("Address1").ToString
            newRow("Address2") = Rowc("Address2").ToString & " " & Rowc("Address3").ToString
            newRow("Address3") = Rowc("City").ToString
            newRow("Telephone") = Rowc("WorkTel").ToString
            newRow("InterviewDate") = Date.Today
            newRow("Interviewer") = Rowc("DisplayName").ToString
            newRow("InterviewNo") = 1

            ' The row is added to the table before the dialog opens, so the dialog is editing a
            ' row already in the table.
            dsData.Tables("Interviews").Rows.Add(newRow)

            Dim dlg As NewInterview = New NewInterview(Datasource, newRow("InterviewId"))
            dlg.IsNewInterview = True
            ' When the user clicks OK, an Interview journal entry records the company, the
            ' candidate name, interview number 1 and the interview id. On cancel, Delete on a row
            ' still in the Added state removes it from the table entirely.
            If dlg.ShowDialog() = DialogResult.OK Then
                Dim NewJRow As DataRow = RRdata.DiaryData.AddJournalEntry(JournalEvents.Interview)
                NewJRow("Text") = newRow("Company")
                NewJRow("Name") = newRow("CandidateName")
                NewJRow("Value") = newRow("InterviewNo")
                NewJRow("EntityId") = newRow("InterviewId")
                NewJRow.EndEdit()
            Else
                newRow.Delete()
            End If
            dlg.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Needs a non-empty grid, Contacts as the search table, and a current vacancy that FindVacancy
    ''' can resolve. The counter i walks the grid in step with the binding source, so the i-th
    ''' DataRowView is paired with grid row i. Each selected contact is added to the shortlist and
    ''' gets a log line built from the vacancy's job title and company.
    ''' </summary>
    Public Sub AddShortlist()
        If DataGridView1.Rows.Count <> 0 AndAlso Me.Controller.ActiveSearch.SearchTable = "Contacts" AndAlso Me.Controller.CurrentVacancy.ToString <> "" Then
            Dim rowjob As DataRow = Datasource.FindVacancy(Me.Controller.CurrentVacancy)
            If rowjob IsNot Nothing Then
                Dim i As Integer = 0
                For Each rowView As DataRowView In BindingSource1
                    If DataGridView1.Rows(i).Selected Then
                        Me.Controller.ShortList.AddToShortList(rowView(0))
                        Datasource.CreateLog(0, rowView(0), "Added to Shortlist for position of " & rowjob("JobTitle").ToString & " at " & rowjob("Company").ToString, "", 1, Date.Now, "")
                    End If
                    i += 1
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' The first call stores each grid column's name and visibility in listOfColumns. SelectCols
    ''' edits that same dictionary, and its values are then applied back to the grid. Because the
    ''' dictionary is built only once, columns added to the grid later are never offered. A
    ''' SearchFor value not covered below leaves the file name empty.
    ''' </summary>
    Public Sub SetColumns()
        Try
            Dim filename As String
            If Me.Controller.ActiveSearch Is Nothing Then Return
            If listOfColumns Is Nothing Then
                listOfColumns = New Dictionary(Of String, Boolean)
                For Each col As DataGridViewColumn In Me.DataGridView1.Columns
                    listOfColumns.Add(col.Name, col.Visible)
                Next
            End If
            filename = ""
            Select Case Me.Controller.ActiveSearch.SearchFor
                Case "Clients"
                    filename = "ClientsColumns2.txt"

                Case "Candidates"
                    filename = "CandidatesColumns.txt"

                Case "Companies"
                    filename = "CompaniesColumns.txt"

                Case "Vacancies"
                    filename = "VacanciesColumns.txt"
            End Select
            Dim fn As String = RRdata.sMyDocs & "\RSFormSettings\" & filename
            Dim setcol As SelectCols = New SelectCols(Me.listOfColumns)
            setcol.Filename = filename
            setcol.ShowDialog()
            setcol.Dispose()
            ' The column named "source" (compared in lower case) is never changed here. A key that
            ' no longer matches a grid column causes an exception, which leads to the generic
            ' message.
            For Each kvp As KeyValuePair(Of String, Boolean) In listOfColumns
                If String.Equals(kvp.Key.ToLower.ToLower, "source") = False Then
                    Me.DataGridView1.Columns(kvp.Key).Visible = kvp.Value
                End If
            Next
            Me.DataGridView1.Refresh()
        Catch ex As Exception
            MessageBox.Show("There was an error reading your column settings - please select columns again")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a landscape report bound to BindingSource1, with one report column for each visible
    ''' grid column. It returns early when there is no active search or no rows. Returning inside
    ''' the Using block still disposes the report.
    ''' </summary>
    Public Sub PrintList()
        Try
            If Me.Controller.ActiveSearch Is Nothing Then Return
            If Me.BindingSource1.Count = 0 Then Return
            Using report As New ReportDocument
            With report
                .DefaultPageSettings.Landscape = True
                .SubTitleRight = ""
                .FooterLeft = "Produced by " & RRdata.sLogInName & "   " & Date.Today.ToString("dd MMM yyyy")
                .Font = New Drawing.Font("Ariel", 10)
                .SubTitleLeft = ""
                .AutoDiscover = False
                .DataSource = Me.BindingSource1

                Dim totalWidth As Integer = 0
                Dim colCount As Integer = 0
                For Each col As DataGridViewColumn In Me.DataGridView1.Columns
                    If col.Visible Then colCount += 1
                Next
                If colCount = 0 Then Return
                ' The / operator gives a Double, which is rounded when assigned to Integer. For
                ' example, 3 visible columns give 800 / 3 = 266.67, which becomes 267.
                Dim width As Integer = 800 / colCount
                report.Title = Me.Controller.ActiveSearch.SearchTable
                For Each col As DataGridViewColumn In Me.DataGridView1.Columns
                    If col.Visible Then
                        ' The data type comes from the dsData table named by SearchTable. A
                        ' visible grid column missing from that table throws, and the error is
                        ' caught below.
                        Select Case dsData.Tables(Me.Controller.ActiveSearch.SearchTable).Columns(col.Name).DataType.ToString
                            Case "System.DateTime"
                                totalWidth += 80
                            Case "System.Boolean"
                                totalWidth += 80
                            Case Else
                                totalWidth += width
                        End Select
                        ' The running total is passed, not the column's own width. For example,
                        ' with four visible columns of which the first is a date, width is 200 and
                        ' the values passed are 80, 280, 480 and 680.
                        .Columns.Add(col.Name, totalWidth)
                    End If
                Next
            End With
            Using ppdlg As New PrintPreviewDialog()
                ppdlg.Document = report
                ppdlg.WindowState = FormWindowState.Maximized
                ppdlg.ShowDialog()
            End Using
            End Using

        Catch ex As Exception
            MessageBox.Show("Error in printing " & ex.ToString)
        End Try
    End Sub

    Public Sub ToOutlookFolder(ByVal outlookFolder As String, ByVal logText As String)
        MessageBox.Show("This feature is not available with this version of Office")
    End Sub

    ''' <summary>
    ''' Searches depth first. The folder itself is checked before its subfolders, which are searched
    ''' in collection order. The first folder whose Name equals sFolderName is returned, or Nothing
    ''' if no folder matches.
    ''' </summary>
    Private Function GetFolderByName(ByVal olFolder As Microsoft.Office.Interop.Outlook.MAPIFolder, ByVal sFolderName As String) As Microsoft.Office.Interop.Outlook.MAPIFolder
        If olFolder.Name = sFolderName Then
            Return olFolder
        Else
            If olFolder.Folders.Count > 0 Then
                For Each sfolder As Object In olFolder.Folders
                    Dim nFolder As Object
                    nFolder = GetFolderByName(sfolder, sFolderName)
                    If nFolder IsNot Nothing Then
                        Return nFolder
                    End If
                Next
            End If
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Writes one Mail journal log for each selected row, keyed by ContactId. Empty text writes
    ''' nothing. A socket failure shows the no-data-service message, and any other exception is
    ''' swallowed, so logging can stop part way through without notice.
    ''' </summary>
    Private Sub MailListFinish(ByVal text As String)
        Try
            If Datasource.ContactsTable.Rows.Count = 0 Then Return
            If text.Length > 0 Then
                For Each row As DataGridViewRow In DataGridView1.SelectedRows  'we have to do the logging of the mailing ourselves
                    Dim rv2 As DataRowView = BindingSource1(row.Index)
                    Datasource.CreateLog(JournalEvents.Mail, rv2("ContactId").ToString, text, " ", 1, DateTime.Now, "")
                Next
            End If
        Catch sx As Net.Sockets.SocketException
            MessageBox.Show(My.Resources.NoDataService)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Writes the selected contacts to a CSV file the user chooses: a header line, then one line of
    ''' ten fields per selected row. Commas inside values become spaces so every line keeps ten
    ''' fields. For example, "Flat 2, High St" is written as "Flat 2  High St".
    ''' </summary>
    Public Sub ExportToWord(logText As String)
        Dim row As DataRowView
        Dim HeadOfFile As String = "First Name,Last Name,Company,Job Title, Address 1,Address 2,Address 3,City,County,Postal Code"

        Try

            If DataGridView1.SelectedRows.Count = 0 Then Return
            If BindingSource1.DataMember <> "Contacts" Then
                MessageBox.Show("You can only export Clients or Candidates")
                Return
            End If
            ' The export permission is read from the current user's record; without it nothing is
            ' written or logged.
            If Not RSObjectModel.Application.Factory.GetUserRecord()("AllowExport") Then
                MessageBox.Show("You do not have permission to export contacts")
                Return
            End If
            Dim sb = New StringBuilder
            ' Nothing means the save dialog was cancelled, so no file is created and no journal
            ' entry is written.
            Dim fileOUT As String = GetFile()
            If fileOUT Is Nothing Then Exit Sub

            Using SW As StreamWriter = New StreamWriter(fileOUT)
            SW.WriteLine(HeadOfFile)
            For Each rowGr As DataGridViewRow In DataGridView1.SelectedRows
                row = BindingSource1(rowGr.Index)
                sb.Length = 0
                sb.Append(row("FirstName").ToString.Replace(",", " ") & ",")
                sb.Append(row("LastName").ToString.Replace(",", " ") & ",")
                sb.Append(row("Company").ToString.Replace(",", " ") & ",")
                sb.Append(row("JobTitle").ToString.Replace(",", " ") & ",")
                sb.Append(row("Address1").ToString.Replace(",", " ") & ",")
                sb.Append(row("Address2").ToString.Replace(",", " ") & ",")
                sb.Append(row("Address3").ToString.Replace(",", " ") & ",")
                sb.Append(row("City").ToString.Replace(",", " ") & ",")
                sb.Append(row("County").ToString.Replace(",", " ") & ",")
                sb.Append(row("Postcode").ToString.Replace(",", " "))
                SW.WriteLine(sb.ToString)
            Next
            SW.Flush()
            SW.Close()
            End Using
            ' The journal entry and per-contact logs are written only after the file has been
            ' closed, so a write error skips both.
            Me.JournalExport("Export to Word")
            Me.MailListFinish(logText)
            MessageBox.Show("Contacts exported to " & Me.SaveFileDialog1.FileName)
        Catch ex As Exception
            MessageBox.Show("Error in exporting " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the save dialog for CSV files starting in the user's documents folder. It returns
    ''' the chosen path, or Nothing if the dialog is cancelled.
    ''' </summary>
    Private Function GetFile() As String
        Me.SaveFileDialog1.InitialDirectory = RRdata.sMyDocs
        Me.SaveFileDialog1.Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
        Me.SaveFileDialog1.RestoreDirectory = True
        Me.SaveFileDialog1.Title = "Export Contacts to File"
        Me.SaveFileDialog1.AddExtension = True
        Dim selectedFile As String
        If Me.SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            selectedFile = Me.SaveFileDialog1.FileName
        Else
            selectedFile = Nothing
        End If
        Me.SaveFileDialog1.Dispose()
        Return selectedFile
    End Function

    ''' <summary>
    ''' Joins the trimmed, non-empty MobileTel values of the selected Contacts rows with commas. The
    ''' empty check runs before the trailing comma is removed, so the length never goes below zero.
    ''' Spaces are then stripped; for example, " 0123 456 " and "789" give "0123456,789".
    ''' </summary>
    Public Sub MobilesToClipboard()
        If DataGridView1.SelectedRows.Count = 0 OrElse Me.Controller.ActiveSearch Is Nothing Then Return
        If Me.BindingSource1.DataMember <> "Contacts" Then
            MessageBox.Show("You can only export mobile numbers for Clients or Candidates")
            Return
        End If
        Dim row As DataRowView
        Dim sb As New StringBuilder
        For Each rowGr As DataGridViewRow In DataGridView1.SelectedRows
            row = BindingSource1(rowGr.Index)
            If Not String.IsNullOrEmpty(row("MobileTel").ToString.Trim) Then
                sb.Append(row("MobileTel").ToString.Trim & ",")
            End If
        Next
        If sb.Length = 0 Then
            MessageBox.Show("There are no mobile numbers in the list")
            Return
        End If
        sb.Length -= 1
        sb.Replace(" ", "")
        Clipboard.SetDataObject(sb.ToString)
        Me.JournalExport("Export Mobile Numbers to Clipboard")
        MessageBox.Show("Mobile numbers output to Clipboard")
    End Sub

    ''' <summary>
    ''' Copies the selected grid cells, with their header text, in the grid's own clipboard format,
    ''' then writes a journal entry. When logText is not empty, a Mail log is written for each
    ''' selected row, using column 0 of the bound record as the contact id. Nothing happens if no
    ''' rows are selected or the grid returns no clipboard content.
    ''' </summary>
    Public Sub ExportToClipboard(ByVal logText As String)
        If Not RSObjectModel.Application.Factory.GetUserRecord()("AllowExport") Then
            MessageBox.Show("You do not have permission to export contacts")
            Return
        End If
        If DataGridView1.SelectedRows.Count <> 0 Then
            DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            If DataGridView1.GetClipboardContent IsNot Nothing Then
                Clipboard.SetDataObject(DataGridView1.GetClipboardContent)
                Me.JournalExport("Export to Clipboard")
                If logText.Length > 0 Then
                    For Each row As DataGridViewRow In DataGridView1.SelectedRows  'we have to do the logging of the mailing ourselves
                        Datasource.CreateLog(JournalEvents.Mail, BindingSource1(row.Index)(0), logText, "", 1, Date.Now, "")
                    Next
                End If
                MessageBox.Show("Selected data copied to Clipboard - please Paste")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Inserts a Journal row with a new key, a timestamp to the minute, event number 28, the login
    ''' name, the text, and the number of selected rows as Value. Single quotes in the login name
    ''' and text are doubled so they stay inside the SQL literals; for example, Mail 'A' becomes
    ''' Mail ''A''.
    ''' </summary>
    Private Sub JournalExport(ByVal text As String)
        Dim jtext As String = "Insert Into Journal (EventId, EventDate, Event, Username,Text,Value) Values('{0}','{1}',28,'{2}','{3}',{4})"
        RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(jtext, RSObjectModel.Application.Factory.GetStringKey(), DateTime.Now.ToString("yyyy-MM-dd HH:mm"), Replace(RSObjectModel.Application.LoginName, "'", "''"), Replace(text, "'", "''"), DataGridView1.SelectedRows.Count))

    End Sub

End Class
