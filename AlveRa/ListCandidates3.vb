' A form lists the shortlisted candidates for one vacancy in DataGridView1 and lets the user edit
' each candidate's status flags, dates and notes. The selected shortlist row (BindingSource1,
' filled from ListControl.Shortlist) drives the other sources: BindingSource3 is moved to the
' matching CandidatesList2 row that the checkboxes and date boxes bind to, BindingSource2 filters
' the interviews grid, and, with consolidated notes on, BindingSource4 is moved to a Notes row
' that is loaded or created when first needed. The constructor fetches the shared DataSet and
' subscribes to the data source's events before Load builds the grids, bindings and column
' visibility. Opening another vacancy normalises the CandidatesList2 rows and rebinds everything
' to the new job number.
Imports System.Data.OleDb
Imports DevExpress.XtraBars
Imports System.Text
Imports System.IO

Partial Public Class ListCandidates3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Business component of the active document, cast in the constructor; it supplies the DataSet,
    ''' the vacancy and contact lookups and the OnOpenVacancy event.
    ''' </summary>
    Private Datasource As BusinessComponent
    ''' <summary>
    ''' Shared DataSet that holds CandidatesList2, Interviews, Notes and possibly Offers;
    ''' BindingSource2, 3 and 4 bind into it.
    ''' </summary>
    Private dsData As DataSet
    ''' <summary>
    ''' Vacancy currently shown; the selection handler uses it in the interview filter, and
    ''' OnOpenVacancy replaces it.
    ''' </summary>
    Private jobNumber As String
    Public ListControl As ListController
    ''' <summary>
    ''' Column name to visibility map; SetColumns seeds it from the grid once, then the settings
    ''' file overrides entries.
    ''' </summary>
    Private listOfColumns As Dictionary(Of String, Boolean)
    ''' <summary>
    ''' Sentinel date that CVDateFormat shows as a blank box instead of a real date.
    ''' </summary>
    Dim nullDate As Date = Date.Parse("2000-01-01")
    Dim nullStartDate As New Date(2017, 4, 1)
    ''' <summary>
    ''' Interview template names; Load turns each one into an item in ContextMenuStrip3.
    ''' </summary>
    Private TemplateList As New ArrayList
    Private ContextMenu1 As New ContextMenu
    Private candList2 As DataTable
    ''' <summary>
    ''' Stays Nothing unless consolidated notes are active; Bindings tests it for Nothing to choose
    ''' where RichTextBox1 gets its text.
    ''' </summary>
    Private BindingSource4 As BindingSource = Nothing
    Public Event CandidatePlaced As CandidatePlacedEventHandler

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Private WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Private WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Private WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Private WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Private WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Private WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Private WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Private WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Private WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Private WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Private WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents BindingSource2 As System.Windows.Forms.BindingSource
    Private WithEvents CheckBox11 As System.Windows.Forms.CheckBox


#Region " EVENT HANDLING CODE "

    ''' <summary>
    ''' InitializeComponent must run first so the controls exist. The form is then registered with
    ''' the data source through EditStart and RegisterForClose, and handlers are attached for
    ''' vacancy opening, new interviews and job acceptance.
    ''' </summary>
    Public Sub New(ByVal jobNo As String)
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        jobNumber = jobNo
        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        dsData = Datasource.GetDataSet
        ListControl = New ListController
        ListControl.JobNumber = jobNo
        Datasource.EditStart(Me)
        Datasource.RegisterForClose(Me)
        AddHandler Datasource.OnOpenVacancy, AddressOf OnOpenVacancy
        AddHandler ListControl.NewInterviewSet, AddressOf OnNewInterview
        AddHandler ListControl.JobAccepted, AddressOf OnAccepted
    End Sub

    Private Sub ListCandidates3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Style(RSObjectModel.Application.UIStyle)
        TemplateList = DataFiles.GetTemplatesList("Interviews")
        Dim t As String
        If TemplateList IsNot Nothing Then
            For Each t In TemplateList
                ' Clicking any of these items calls OnTemplateSelected, so one handler serves
                ' every template.
                ContextMenuStrip3.Items.Add(t, My.Resources.word, AddressOf OnTemplateSelected)
            Next
        End If

        candList2 = dsData.Tables("CandidatesList2")
        ' Notes are consolidated only when the NotesId column exists and the setting is on. The
        ' selection handler repeats the same two-part test, so the two must change together or
        ' BindingSource4 could be used while still Nothing.
        If candList2.Columns.Contains("NotesId") And CType(RSObjectModel.Application.Settings, Settings).ConsolidatedNotes Then
            RichTextBox1.MaxLength = 100000
            BindingSource4 = New BindingSource()
            BindingSource4.DataSource = dsData
            BindingSource4.DataMember = "Notes"
            BindingSource4.Position = 0
        End If
        SetGrid()
        SetInterviewsGrid()
        ' Bindings has to run after the block above, because it binds RichTextBox1 to
        ' BindingSource4 only if that source was created.
        Bindings()
        ' Attached after the grids are built, so building them raises nothing here, while the
        ' ClearSelection and row 0 selection below do reach the handler and load the first
        ' candidate's notes.
        AddHandler DataGridView1.SelectionChanged, AddressOf DataGridView1_SelectionChanged
        ' With an empty shortlist, no row is selected, ListControl and the active contact are left
        ' unchanged, and no status text is shown.
        If BindingSource1.Count > 0 Then
            DataGridView1.ClearSelection()
            DataGridView1.Rows(0).Selected = True
            ListControl.CurrentListId = BindingSource1(0)("ShortListId")
            Datasource.ActiveContact = BindingSource1(0)("ContactId")
            RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " shortlisted candidates")
        End If
        SetColumns()
        ' The offer button is hidden when the DataSet has no Offers table.
        If Not dsData.Tables.Contains("Offers") Then
            Button4.Visible = False
        End If
        If CType(RSObjectModel.Application.Settings, Settings).IsCoreCompany Then
            ToolStripDropDownButton5.Visible = False
            ToolStripButton6.Visible = False
        End If
        AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
    End Sub

    ''' <summary>
    ''' Applies per-user column visibility from ShortlistColumns.txt in the user's Documents folder.
    ''' Each line is "ColumnName,Value", and a value starting with capital "T" means visible;
    ''' anything else, including "true", hides the column. For example, "Email,True" shows Email and
    ''' "Email,No" hides it. Lines without exactly two fields are skipped, and reading stops at the
    ''' first empty line. A name with no matching grid column makes the visibility loop throw, which
    ''' ends in the catch and its message. If the file is absent, the grid keeps its current
    ''' visibility.
    ''' </summary>
    Private Sub SetColumns()
        Dim path As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\RSFormSettings\ShortlistColumns.txt"
        Try
            ' Seeded from the grid only on the first call, so columns not named in the file keep
            ' their designer visibility.
            If listOfColumns Is Nothing Then
                listOfColumns = New Dictionary(Of String, Boolean)
                For Each col As DataGridViewColumn In DataGridView1.Columns
                    listOfColumns.Add(col.Name, col.Visible)
                Next
            End If
            If System.IO.File.Exists(path) Then
                Dim fs As New FileStream(path, FileMode.Open, FileAccess.Read)
                Dim sr As New StreamReader(fs)
                Dim line As String = sr.ReadLine
                While Not String.IsNullOrEmpty(line)
                    Dim vis As Boolean = False
                    Dim listOfSettings() As String = line.Split(","c)
                    If listOfSettings.Length = 2 Then
                        If listOfSettings(1).ToString.StartsWith("T") Then vis = True
                        listOfColumns(listOfSettings(0)) = vis
                    End If
                    line = sr.ReadLine
                End While
                sr.Close()
                sr.Dispose()
                fs.Close()
                fs.Dispose()
                For Each kvp As KeyValuePair(Of String, Boolean) In listOfColumns
                    DataGridView1.Columns(kvp.Key).Visible = kvp.Value
                Next
                ' When DisplayName is shown, it is moved to the first display position whatever
                ' its position in the file.
                If DataGridView1.Columns("DisplayName").Visible Then
                    DataGridView1.Columns("DisplayName").DisplayIndex = 0
                End If
                DataGridView1.Refresh()
            End If
        Catch ex As Exception
            MessageBox.Show("There was an error reading your column settings - please select columns again")
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the data source opens a vacancy. DataCheck goes first so CandidatesList2 rows have
    ''' no null flags and have client details before they are bound. The shortlist is sorted
    ''' "Interested DESC", which puts True before False, and interviews are shown newest first. The
    ''' first row is then selected and BindingSource3 is moved to its ShortListId.
    ''' </summary>
    Private Sub OnOpenVacancy(ByVal Id As String)
        DataCheck()
        jobNumber = Id
        ListControl.GetData(jobNumber)
        BindingSource1.DataSource = ListControl.Shortlist
        BindingSource1.Sort = "Interested DESC"
        DataGridView1.DataSource = BindingSource1
        BindingSource3.DataSource = dsData
        BindingSource3.DataMember = "CandidatesList2"
        BindingSource2.DataSource = dsData
        BindingSource2.DataMember = "Interviews"
        DataGridView2.DataSource = BindingSource2
        BindingSource2.Sort = "InterviewDate DESC"
        If BindingSource1.Count > 0 Then
            DataGridView1.ClearSelection()
            DataGridView1.Rows(0).Selected = True
            BindingSource3.Position = BindingSource3.Find("ShortListId", BindingSource1(0)("ShortListId"))
            RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " shortlisted candidates")
        End If
    End Sub

    ''' <summary>
    ''' Reads the first selected row's index and uses it as an index into BindingSource1, which
    ''' relies on DataGridView1 being bound to BindingSource1 in the same order. Filters interviews
    ''' to this vacancy and candidate, moves BindingSource3 to the candidate's status row, and with
    ''' consolidated notes makes sure a Notes row exists before BindingSource4 is moved to it.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim query As String = "Select * From Notes where NotesId ='{0}'"
        Try
            Dim listCount As Integer = DataGridView1.SelectedRows.Count
            If listCount = 0 Then Exit Sub
            Dim index As Integer = DataGridView1.SelectedRows(0).Index
            If index < 0 Then Exit Sub
            DataGridView1.Rows(index).Selected = True
            BindingSource2.Filter = String.Format("VacancyId = '{0}' AND CandidateId='{1}'", jobNumber, BindingSource1(index)("ContactId"))
            BindingSource3.Position = BindingSource3.Find("ShortListId", BindingSource1(index)("ShortListId"))

            If dsData.Tables("CandidatesList2").Columns.Contains("NotesId") And CType(RSObjectModel.Application.Settings, Settings).ConsolidatedNotes Then
                ' Commits any pending edit in the notes box to the previous candidate's Notes row
                ' before the position moves away.
                BindingSource4.EndEdit()
                If BindingSource3.Current("NotesId") Is DBNull.Value Then
                    AddNotesRecord()
                Else
                    ' Rows.Find needs a primary key on the local Notes table; the server is
                    ' queried only when the note is not already cached there.
                    If dsData.Tables("Notes").Rows.Find(BindingSource3.Current("NotesId").ToString) Is Nothing Then
                        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                        ' Single quotes in the id are doubled so the SQL literal stays closed: an
                        ' id containing O'B is sent as 'O''B'.
                        Dim dt As DataTable = DataServer.SQLQuery(String.Format(query, BindingSource3.Current("NotesId").ToString.Replace("'", "''")))
                        If dt.Rows.Count = 0 Then
                            AddNotesRecord()
                        Else
                            dt.TableName = "Notes"
                            ' The result table is renamed Notes so Merge adds the fetched row to
                            ' the existing Notes table for BindingSource4 to find.
                            dsData.Tables("Notes").Merge(dt)
                            dt.Dispose()
                            BindingSource4.EndEdit()
                        End If
                    End If
                End If
                ' After AddNotesRecord this finds the row just added, because that method wrote
                ' the new key into NotesId.
                BindingSource4.Position = BindingSource4.Find("NotesId", BindingSource3.Current("NotesId").ToString)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' The cursor is reset in Finally, so every path, including an error after the wait
            ' cursor was set, restores it.
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Creates a consolidated Notes row with a new key in column 0 and the contact in column 1. The
    ''' text starts with the CandidatesList2 row's own notes, then the interview notes currently
    ''' visible in BindingSource2. The key is written back to NotesId so later selections find the
    ''' row and skip this step.
    ''' </summary>
    Private Sub AddNotesRecord()

        Dim r As DataRow = dsData.Tables("Notes").NewRow
        r(0) = RSObjectModel.Application.Factory.GetStringKey
        r(1) = BindingSource3.Current("ContactId").ToString
        If Not String.IsNullOrWhiteSpace(BindingSource3.Current("Notes").ToString) Then
            r("Text") = BindingSource3.Current("Notes").ToString
        End If

        'Also consolidate all interview notes here.
        If BindingSource2.Count > 0 Then
            r("Text") += GetInterviewNotes()
        End If
        dsData.Tables("Notes").Rows.Add(r)
        BindingSource3.Current("NotesId") = r(0).ToString
        BindingSource3.EndEdit()
    End Sub

    ''' <summary>
    ''' Sorts the filtered interviews oldest first, and for each interview with non-blank notes
    ''' appends a "#Interview on" heading with the date as day, short month and four-digit year, a
    ''' blank line, then the notes. Interviews with blank notes add nothing. The descending sort
    ''' used elsewhere is restored before returning.
    ''' </summary>
    Private Function GetInterviewNotes() As String
        Dim str = New StringBuilder
        BindingSource2.Sort = "InterviewDate"
        For Each rv As DataRowView In BindingSource2
            If Not String.IsNullOrWhiteSpace(rv("Notes").ToString) Then
                str.Append(Environment.NewLine)
                str.Append("#Interview on " & CDate(rv("InterviewDate")).ToString("dd MMM yyyy"))
                str.Append(Environment.NewLine & Environment.NewLine)
                str.Append(rv("Notes").ToString & Environment.NewLine)
            End If
        Next
        BindingSource2.Sort = "InterviewDate DESC"
        Return str.ToString
    End Function

    ''' <summary>
    ''' Opens the candidate's contact form. The Descriptor value from Contacts is converted with
    ''' CInt and passed on as the form selector; if it is empty, nothing opens. The window title is
    ''' first name, a space, then last name.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Try
            Dim listCount As Integer = DataGridView1.SelectedRows.Count
            If listCount = 0 Then Exit Sub
            Dim index As Integer = DataGridView1.SelectedRows(0).Index
            If index < 0 Then Exit Sub
            Dim candidateForm As String = RSObjectModel.Application.DataService.DataServer.GetItem("Contacts", BindingSource1(index)("ContactId").ToString, "Descriptor")
            If String.IsNullOrEmpty(candidateForm) Then Exit Sub
            RRdata.DisplayForms.ShowForm(GetType(Contact2), BindingSource1(index)("FirstName").ToString & " " & BindingSource1(index)("LastName").ToString, BindingSource1(index)("ContactId"), CInt(candidateForm))
        Catch ex As Exception
            MessageBox.Show("Error in ListCandidates " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the detail controls to the current CandidatesList2 row in BindingSource3. Each flag
    ''' checkbox gets TermsFormat and TermsParse so DBNull shows as unchecked. The two date boxes
    ''' are display-only because their update mode is Never, so typing in them never writes back.
    ''' </summary>
    Private Sub Bindings()
        Try
            Dim bind As Binding
            If BindingSource4 IsNot Nothing Then
                bind = New Binding("Text", BindingSource4, "Text")
            Else
                bind = New Binding("Text", BindingSource3, "Notes")
            End If
            RichTextBox1.DataBindings.Add(bind)
            Dim bind4 As New Binding("Checked", BindingSource3, "CVSent")
            AddHandler bind4.Format, AddressOf TermsFormat
            AddHandler bind4.Parse, AddressOf TermsParse
            CheckBox4.DataBindings.Add(bind4)
            Dim bind5 As New Binding("Checked", BindingSource3, "Withdrawn")
            AddHandler bind5.Format, AddressOf TermsFormat
            AddHandler bind5.Parse, AddressOf TermsParse
            CheckBox5.DataBindings.Add(bind5)
            Dim bind8 As New Binding("Checked", BindingSource3, "Accepted")
            AddHandler bind8.Format, AddressOf TermsFormat
            AddHandler bind8.Parse, AddressOf TermsParse
            CheckBox8.DataBindings.Add(bind8)
            Dim bind9 As New Binding("Checked", BindingSource3, "Rejected")
            AddHandler bind9.Format, AddressOf TermsFormat
            AddHandler bind9.Parse, AddressOf TermsParse
            CheckBox9.DataBindings.Add(bind9)
            Dim bind2 As New Binding("Checked", BindingSource3, "Interested")
            AddHandler bind2.Format, AddressOf TermsFormat
            AddHandler bind2.Parse, AddressOf TermsParse
            CheckBox2.DataBindings.Add(bind2)
            Dim bind6 As New Binding("Checked", BindingSource3, "Offered")
            AddHandler bind6.Format, AddressOf TermsFormat
            AddHandler bind6.Parse, AddressOf TermsParse
            CheckBox6.DataBindings.Add(bind6)
            Dim bind7 As New Binding("Checked", BindingSource3, "RejectedOffer")
            AddHandler bind7.Format, AddressOf TermsFormat
            AddHandler bind7.Parse, AddressOf TermsParse
            CheckBox7.DataBindings.Add(bind7)
            Dim bind11 As New Binding("Checked", BindingSource3, "NotInterested")
            AddHandler bind11.Format, AddressOf TermsFormat
            AddHandler bind11.Parse, AddressOf TermsParse
            CheckBox3.DataBindings.Add(bind11)
            Dim bind12 As New Binding("Checked", BindingSource3, "ToBeArranged")
            AddHandler bind12.Format, AddressOf TermsFormat
            AddHandler bind12.Parse, AddressOf TermsParse
            CheckBox10.DataBindings.Add(bind12)
            Dim bind13 As New Binding("Text", BindingSource3, "DateCVSent")
            bind13.DataSourceUpdateMode = DataSourceUpdateMode.Never
            AddHandler bind13.Format, AddressOf CVDateFormat
            TextBox1.DataBindings.Add(bind13)
            Dim bind14 As New Binding("Text", BindingSource3, "StartDate")
            bind14.DataSourceUpdateMode = DataSourceUpdateMode.Never
            AddHandler bind14.Format, AddressOf CVDateFormat
            TextBox2.DataBindings.Add(bind14)
            ' OnHold, IsSource and ReplacementNeeded are bound only if the column exists. Without
            ' it, the OnHold box stays visible but disabled, and the other two are hidden.
            If dsData.Tables("CandidatesList2").Columns.Contains("OnHold") Then
                Dim bind1 As New Binding("Checked", BindingSource3, "OnHold")
                AddHandler bind1.Format, AddressOf TermsFormat
                AddHandler bind1.Parse, AddressOf TermsParse
                CheckBox1.DataBindings.Add(bind1)
                CheckBox1.Enabled = True
                ' Only the caption changes; the box stays bound to the OnHold column.
                If CType(RSObjectModel.Application.Settings, Settings).ChangeOnHoldToCallBack Then
                    CheckBox1.Text = "Call Back"
                End If
            Else
                CheckBox1.Enabled = False
            End If
            If dsData.Tables("CandidatesList2").Columns.Contains("IsSource") Then
                Dim bind1 As New Binding("Checked", BindingSource3, "IsSource")
                AddHandler bind1.Format, AddressOf TermsFormat
                AddHandler bind1.Parse, AddressOf TermsParse
                CheckBox11.DataBindings.Add(bind1)
                CheckBox11.Enabled = True
            Else
                CheckBox11.Visible = False
            End If
            If dsData.Tables("CandidatesList2").Columns.Contains("ReplacementNeeded") Then
                Dim bind1 As New Binding("Checked", BindingSource3, "ReplacementNeeded")
                AddHandler bind1.Format, AddressOf TermsFormat
                AddHandler bind1.Parse, AddressOf TermsParse
                CheckBox12.DataBindings.Add(bind1)
                CheckBox12.Enabled = True
            Else
                CheckBox12.Visible = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' DBNull is left unchanged, the sentinel nullDate becomes DBNull so the box shows blank, and
    ''' any other value is shown as day, short month and four-digit year.
    ''' </summary>
    Private Sub CVDateFormat(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        If Not e.Value Is DBNull.Value Then
            If e.Value = nullDate Then
                e.Value = DBNull.Value
            Else
                e.Value = CDate(e.Value).ToString("dd MMM yyyy")
            End If
        End If
    End Sub

    Private Sub OnNotesChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)

    End Sub

    ''' <summary>
    ''' Turns DBNull into False on the way back to the row; a real Checked value passes through
    ''' unchanged.
    ''' </summary>
    Private Sub TermsParse(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        If e.Value Is DBNull.Value Then
            e.Value = False
        End If
    End Sub
    ''' <summary>
    ''' Checked cannot take DBNull or Nothing, so both are shown as False; the row itself stays null
    ''' until a value is parsed back.
    ''' </summary>
    Private Sub TermsFormat(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        If e.Value Is DBNull.Value Or e.Value Is Nothing Then
            e.Value = False
        End If
    End Sub
    ''' <summary>
    ''' Keeps ListControl, the interview filter, BindingSource3 and the active contact on the
    ''' current shortlist row. This filter uses CandidateStatusRecord, while the selection handler
    ''' filters by vacancy and candidate, so whichever runs last sets the interview list. Exceptions
    ''' are ignored, for example when Current is Nothing on an empty list.
    ''' </summary>
    Private Sub BindingSource1_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BindingSource1.CurrentChanged
        Try
            ListControl.CurrentListId = BindingSource1.Current("ShortListId")
            BindingSource2.Filter = String.Format("CandidateStatusRecord = '{0}'", BindingSource1.Current("ShortListId"))
            BindingSource3.Position = BindingSource3.Find("ShortListId", BindingSource1.Current("ShortListId"))
            Datasource.ActiveContact = BindingSource1.Current("ContactId")
        Catch ex As Exception
            'Do nothing we don't want to know
        End Try
    End Sub

    ''' <summary>
    ''' Moves the interview grid to the new interview; Find returns -1 if the id is not in the
    ''' filtered view. With the IsEnergize setting, it reads TeamId from the row keyed by userId in
    ''' dtUsers, and if that team's name, trimmed and lower-cased, is "contracts", it shows the
    ''' InterviewReminder dialog modally.
    ''' </summary>
    Private Sub OnNewInterview(ByVal Id As String)
        ' get the lastest 
        DataGridView2.Refresh()
        Dim pos As Integer = BindingSource2.Find("InterviewId", Id)
        BindingSource2.Position = pos
        If CType(RSObjectModel.Application.Settings, Settings).IsEnergize Then
            Dim teamId As String = dtUsers.Rows.Find(userId)("TeamId").ToString
            If Not String.IsNullOrEmpty(teamId) Then
                Dim row As DataRow = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Teams").Rows.Find(teamId)
                If row IsNot Nothing Then
                    If String.Equals(row("TeamName").ToString.ToLower.Trim, "contracts") Then
                        Dim dlg As New InterviewReminder
                        dlg.ShowDialog()
                        dlg.Dispose()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Normalises every CandidatesList2 row, not just this vacancy's rows. If the ClientId column
    ''' is missing, it shows a message and changes nothing. Null Boolean columns become False. A row
    ''' with a JobNumber but no ClientId takes its client, company and, if Position is blank, the
    ''' job title from the vacancy. Any client fields still blank are then filled from the client
    ''' contact. For example, if the vacancy had no Company, the row's Company is still blank after
    ''' the first step, so the contact lookup below fills it.
    ''' </summary>
    Private Sub DataCheck()
        If Not dsData.Tables("CandidatesList2").Columns.Contains("ClientId") Then
            MessageBox.Show("Please contact DrameNo Support to update your database")
            Exit Sub
        End If
        Try
            Dim row, jobrow As DataRow
            For Each row In dsData.Tables("CandidatesList2").Rows
                For Each col As DataColumn In dsData.Tables("CandidatesList2").Columns
                    If col.DataType Is GetType(Boolean) Then
                        If row.IsNull(col.ColumnName) Then row(col.ColumnName) = False
                    End If
                Next
                If row("ClientId").ToString = "" AndAlso row("JobNumber").ToString <> "" Then
                    ' find the associated Vacancy
                    jobrow = Datasource.FindVacancy(row("JobNumber").ToString)
                    If jobrow IsNot Nothing Then
                        row("ClientId") = jobrow("ContactId").ToString
                        row("Company") = jobrow("Company").ToString
                        row("CompanyId") = jobrow("CompanyId").ToString
                        If row("Position").ToString = "" Then row("Position") = jobrow("JobTitle").ToString
                        ' this will force the find if the client data below
                    End If
                End If

                If row("ClientId").ToString <> "" Then
                    If row("ClientName").ToString = "" Then
                        ' we need to find the name
                        jobrow = Datasource.FindContact(row("ClientId"))
                        If jobrow IsNot Nothing Then row("ClientName") = jobrow("DisplayName").ToString
                    End If
                    ' Each blank field gets its own contact lookup, so a row missing all three
                    ' fields looks up the contact three times.
                    If row("Company").ToString = "" Then
                        ' we need to find the name
                        jobrow = Datasource.FindContact(row("ClientId"))
                        If jobrow IsNot Nothing Then row("Company") = jobrow("Company").ToString
                    End If
                    If row("CompanyId").ToString = "" Then
                        ' we need to find the id
                        jobrow = Datasource.FindContact(row("ClientId"))
                        If jobrow IsNot Nothing Then row("CompanyId") = jobrow("CompanyId").ToString
                    End If
                End If
                ' A failing row jumps to the catch and ends the loop; rows already processed keep
                ' their changes.
                row.EndEdit()
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

#Region " UI STYLERS "

    ''' <summary>
    ''' Forwards the name of the newly chosen application style to Style.
    ''' </summary>
    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)
        Style(e.Data)
    End Sub

    ''' <summary>
    ''' The style name is not used; the panel background is set to Gainsboro whatever is passed.
    ''' </summary>
    Private Sub Style(ByVal Style As String)
        Panel1.BackColor = Color.Gainsboro
    End Sub

#End Region

End Class
