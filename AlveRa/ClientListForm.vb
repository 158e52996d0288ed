' Shows the shortlist entries held in the CandidatesList2 table for a contact, together with the
' interviews and notes of the selected entry, and lets the user change status flags and dates,
' send CVs and manage interviews. The constructor takes the dataset from the active document's
' data object and fills missing values in DataCheck. It then binds three sources: BindingSource1
' over CandidatesList2 feeds the upper grid and the status controls, BindingSource2 over
' Interviews is refiltered whenever the entry changes, and the optional BindingSource3 over Notes
' backs the rich text box when consolidated notes are in use. Selecting a grid row refilters the
' interviews and finds or creates that entry's notes row. Creating, placing, removing and
' e-mailing work is passed to ClientListControl. OnOpenContact narrows the list to one contact,
' and CloseDown detaches the handlers and disposes the binding sources before closing the form.
Imports System.Text

Public Class ClientListForm
    ''' <summary>
    ''' The active document's data object: it supplies the dataset, vacancy and contact lookups, the
    ''' attachments table and CreateLog, and it raises OnOpenContact.
    ''' </summary>
    Private Datasource As BusinessComponent
    ''' <summary>
    ''' All three binding sources read from this dataset; CloseDown sets it to Nothing.
    ''' </summary>
    Private dsData As DataSet     'caches the local instance of the dataset
    Private candList2 As DataTable
    ''' <summary>
    ''' Stays Nothing unless CandidatesList2 has a NotesId column and the ConsolidatedNotes setting
    ''' is on; every use either tests for Nothing or sits behind that same condition.
    ''' </summary>
    Private BindingSource3 As BindingSource = Nothing
    Private ListControl As ClientListControl
    ''' <summary>
    ''' Id last passed to OnOpenContact; CheckBox4_Click uses it as the candidate for the contact
    ''' log entry and the back-door check. It is empty until OnOpenContact has run.
    ''' </summary>
    Dim contactId As String
    ''' <summary>
    ''' Equals DateTime.MinValue; CVDateFormat shows a stored value equal to it as a blank date.
    ''' </summary>
    Dim nullDate As Date = Date.Parse("0001-01-01")
    ''' <summary>
    ''' Filled in Load from the "Interviews" templates; each name becomes a ContextMenuStrip3 item
    ''' whose text OnTemplateSelected passes on as the template.
    ''' </summary>
    Dim TemplateList As New ArrayList
    ''' <summary>
    ''' Set to 1 by the e-mail-client menu item and to 2 by the e-mail-candidate item before the
    ''' template menu opens; it stays 0 until one of them is clicked.
    ''' </summary>
    Private interviewEmailRecipient As Integer

    ''' <summary>
    ''' Order matters here: DataCheck runs before any binding, so the grid first sees rows whose
    ''' Boolean nulls are already False and whose client fields are filled. BindingSource3 must be
    ''' decided before Bindings, because Bindings picks the notes source from it.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject

        dsData = Datasource.GetDataSet
        Datasource.RegisterForClose(Me)


        ' The control is created here, but its NewInterview and Accepted events are only hooked in
        ' Load.
        ListControl = New ClientListControl
        DataCheck()

        BindingSource1.DataSource = dsData
        BindingSource1.DataMember = "CandidatesList2"
        DataGridView1.DataSource = BindingSource1
        BindingSource2.DataSource = dsData
        BindingSource2.DataMember = "Interviews"
        DataGridView2.DataSource = BindingSource2
        ' Newest interview first; GetInterviewNotes switches to ascending order for a moment and
        ' then restores this sort.
        BindingSource2.Sort = "InterviewDate DESC"

        candList2 = dsData.Tables("CandidatesList2")

        ' Consolidated notes need both the NotesId column and the setting; dsData must then also
        ' hold a Notes table.
        If candList2.Columns.Contains("NotesId") And RSObjectModel.Application.Settings.ConsolidatedNotes Then
            BindingSource3 = New BindingSource
            BindingSource3.DataSource = dsData
            BindingSource3.DataMember = "Notes"
            BindingSource3.Position = 0
            RichTextBox1.ContextMenuStrip = Nothing
        End If

        RichTextBox1.ContextMenuStrip = ContextMenuStrip2
        Bindings()

        Panel1.BackColor = Color.FromArgb(235, 236, 240)
        ' Lets the data object push a contact to this form; CloseDown removes this handler.
        AddHandler Datasource.OnOpenContact, AddressOf Me.OnOpenContact
    End Sub

    ''' <summary>
    ''' Applies the style, lays out both grids, builds the template menu and hooks the events, then
    ''' selects the first entry. The SelectionChanged handler is attached before that selection, so
    ''' selecting row 0 sets the interview filter and the notes for the first entry. The handler is
    ''' added here rather than with Handles, so it cannot fire during construction and binding.
    ''' </summary>
    Private Sub ClientListForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Datasource.EditStart(Me)
        If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then
            Style(RSObjectModel.Application.UIStyle)
        End If

        ' Both grid setups look up columns by name, such as "Company" and "InterviewDate", so
        ' those columns must exist in the bound tables or these calls throw.
        SetGrid()
        SetInterviewsGrid()
        ' Each template becomes a menu item that shares one click handler; the item's text
        ' identifies the template.
        TemplateList = RRdata.DataFiles.GetTemplatesList("Interviews")

        If TemplateList IsNot Nothing Then
            For Each templateName As String In TemplateList
                Me.ContextMenuStrip3.Items.Add(templateName, My.Resources.word, New EventHandler(AddressOf OnTemplateSelected))
            Next
        End If

        ' Button4 opens offer records and is hidden when the dataset has no Offers table;
        ' Button4_Click checks for the table again.
        If Not dsData.Tables.Contains("Offers") Then
            Button4.Visible = False
        End If
   
        AddHandler ListControl.NewInterview, AddressOf Me.OnNewInterview
        AddHandler ListControl.Accepted, AddressOf OnAccepted
        AddHandler DataGridView1.SelectionChanged, AddressOf Me.DataGridView1_SelectionChanged

        ' Company was made visible in SetGrid, which is needed because a grid's CurrentCell cannot
        ' be set to a hidden cell.
        If DataGridView1.Rows.Count > 0 Then
            DataGridView1.CurrentCell = DataGridView1.Rows(0).Cells("Company")
            DataGridView1.Rows(0).Selected = True
        End If

        Panel1.BackColor = Color.FromArgb(235, 236, 240)

        RSObjectModel.Application.ShowStatus(Me, "Ready")
    End Sub

    ''' <summary>
    ''' Sets the splitter width once the form is visible and then locks it, so the user cannot drag
    ''' it.
    ''' </summary>
    Private Sub ClientListForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        KryptonSplitContainer1.SplitterDistance = 280
        KryptonSplitContainer1.IsSplitterFixed = True
    End Sub

    ''' <summary>
    ''' Each status checkbox binds Checked to a Boolean column of the current entry, and
    ''' TermsFormat/TermsParse turn DBNull into False in both directions. The two date text boxes
    ''' only display their values and are formatted by CVDateFormat. If any step throws, the
    ''' exception text is shown and the bindings after that step are not added.
    ''' </summary>
    Private Sub Bindings()
        Try

            Dim NoteBinding As System.Windows.Forms.Binding

            ' In consolidated mode the note text comes from the current Notes row and the length
            ' limit goes up to 100000 characters. Otherwise the text box edits the entry's own
            ' Notes column.
            If BindingSource3 IsNot Nothing Then
                RichTextBox1.MaxLength = 100000
                NoteBinding = New Binding("Text", Me.BindingSource3, "Text")
            Else
                NoteBinding = New Binding("Text", Me.BindingSource1, "Notes")
            End If
            RichTextBox1.DataBindings.Add(NoteBinding)

            Dim CVSent As New System.Windows.Forms.Binding("Checked", Me.BindingSource1, "CVSent")
            AddHandler CVSent.Format, AddressOf TermsFormat
            AddHandler CVSent.Parse, AddressOf TermsParse
            CheckBox4.DataBindings.Add(CVSent)

            Dim Withdrawn As New System.Windows.Forms.Binding("Checked", Me.BindingSource1, "Withdrawn")
            AddHandler Withdrawn.Format, AddressOf TermsFormat
            AddHandler Withdrawn.Parse, AddressOf TermsParse
            CheckBox5.DataBindings.Add(Withdrawn)

            Dim Accepted As New System.Windows.Forms.Binding("Checked", Me.BindingSource1, "Accepted")
            AddHandler Accepted.Format, AddressOf TermsFormat
            AddHandler Accepted.Parse, AddressOf TermsParse
            CheckBox8.DataBindings.Add(Accepted)

            Dim Rejected As New System.Windows.Forms.Binding("Checked", Me.BindingSource1, "Rejected")
            AddHandler Rejected.Format, AddressOf TermsFormat
            AddHandler Rejected.Parse, AddressOf TermsParse
            CheckBox9.DataBindings.Add(Rejected)

            Dim Interested As New System.Windows.Forms.Binding("Checked", Me.BindingSource1, "Interested")
            AddHandler Interested.Format, AddressOf TermsFormat
            AddHandler Interested.Parse, AddressOf TermsParse
            CheckBox2.DataBindings.Add(Interested)

            Dim Offered As New System.Windows.Forms.Binding("Checked", Me.BindingSource1, "Offered")
            AddHandler Offered.Format, AddressOf TermsFormat
            AddHandler Offered.Parse, AddressOf TermsParse
            CheckBox6.DataBindings.Add(Offered)

            Dim RejectedOffer As New System.Windows.Forms.Binding("Checked", Me.BindingSource1, "RejectedOffer")
            AddHandler RejectedOffer.Format, AddressOf TermsFormat
            AddHandler RejectedOffer.Parse, AddressOf TermsParse
            CheckBox7.DataBindings.Add(RejectedOffer)

            Dim NotInterested As New System.Windows.Forms.Binding("Checked", Me.BindingSource1, "NotInterested")
            AddHandler NotInterested.Format, AddressOf TermsFormat
            AddHandler NotInterested.Parse, AddressOf TermsParse
            CheckBox3.DataBindings.Add(NotInterested)

            Dim ToBeArranged As New System.Windows.Forms.Binding("Checked", Me.BindingSource1, "ToBeArranged")
            AddHandler ToBeArranged.Format, AddressOf TermsFormat
            AddHandler ToBeArranged.Parse, AddressOf TermsParse
            CheckBox10.DataBindings.Add(ToBeArranged)

            Dim DateCVSent As New System.Windows.Forms.Binding("Text", Me.BindingSource1, "DateCVSent")
            ' Edits typed into the text box are never written back. DateCVSent is changed instead
            ' through Button2, Button5 and LinkLabel2, and StartDate through Button3 and Button1.
            DateCVSent.DataSourceUpdateMode = DataSourceUpdateMode.Never
            AddHandler DateCVSent.Format, AddressOf CVDateFormat
            TextBox1.DataBindings.Add(DateCVSent)

            Dim DatePlaced As New System.Windows.Forms.Binding("Text", Me.BindingSource1, "StartDate")
            DatePlaced.DataSourceUpdateMode = DataSourceUpdateMode.Never
            AddHandler DatePlaced.Format, AddressOf CVDateFormat
            TextBox2.DataBindings.Add(DatePlaced)

            ' OnHold is an optional column. CheckBox1.Enabled also acts as the flag that
            ' RowPostPaint reads before touching OnHold.
            If dsData.Tables("CandidatesList2").Columns.Contains("OnHold") Then
                Dim OnHold As New System.Windows.Forms.Binding("Checked", Me.BindingSource1, "OnHold")
                AddHandler OnHold.Format, AddressOf TermsFormat
                AddHandler OnHold.Parse, AddressOf TermsParse
                CheckBox1.DataBindings.Add(OnHold)
                CheckBox1.Enabled = True
                ' Only the caption changes; the box is still bound to OnHold.
                If RSObjectModel.Application.Settings.ChangeOnHoldToCallBack Then CheckBox1.Text = "Call Back"
            Else
                CheckBox1.Enabled = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' DBNull passes through unchanged, a DateTime.MinValue becomes DBNull so the box shows blank,
    ''' and any other date is shown as a two-digit day, an abbreviated month name and a four-digit
    ''' year.
    ''' </summary>
    Private Sub CVDateFormat(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        If Not e.Value Is System.DBNull.Value Then

            If e.Value = nullDate Then
                e.Value = System.DBNull.Value
            Else
                e.Value = CDate(e.Value).ToString("dd MMM yyyy")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same display format as CVDateFormat, except that DBNull becomes an empty string and MinValue
    ''' is not treated specially.
    ''' </summary>
    Private Sub DateFormat(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        If e.Value Is System.DBNull.Value Then
            e.Value = ""
        Else
            e.Value = CDate(e.Value).ToString("dd MMM yyyy")
        End If

    End Sub

    Private Sub OnNotesChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)

    End Sub

    ''' <summary>
    ''' Used when a checkbox writes back, so a DBNull reaching the column is stored as False.
    ''' </summary>
    Private Sub TermsParse(ByVal Sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        If e.Value Is System.DBNull.Value Then e.Value = False
    End Sub

    ''' <summary>
    ''' A checkbox's Checked property cannot take DBNull or Nothing, so both are shown as unchecked.
    ''' </summary>
    Private Sub TermsFormat(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        If e.Value Is System.DBNull.Value Or e.Value Is Nothing Then e.Value = False
    End Sub

    ''' <summary>
    ''' Returns without changing anything when the ClientId column is missing; the constructor still
    ''' goes on to bind. For each row it sets null Boolean columns to False, fills legacy rows from
    ''' their vacancy, and then fills any empty client name, company or company id from the client
    ''' contact. An exception stops the loop, and rows already processed keep their changes.
    ''' </summary>
    Private Sub DataCheck()
        If Not dsData.Tables("CandidatesList2").Columns.Contains("ClientId") Then
            MessageBox.Show("Please contact Recruit Studio Support to update your database")
            Exit Sub
        End If

        Try
            For Each drow As DataRow In dsData.Tables("CandidatesList2").Rows
                For Each dColumn As DataColumn In dsData.Tables("CandidatesList2").Columns
                    If dColumn.DataType Is GetType(Boolean) Then
                        If drow.IsNull(dColumn.ColumnName) Then
                            drow(dColumn.ColumnName) = False
                        End If
                    End If
                Next
                ' This applies only when ClientId is empty and JobNumber is set. ClientId, Company
                ' and CompanyId are always taken from the vacancy, but Position is filled only
                ' when it is blank.
                If drow("ClientId").ToString = "" And drow("JobNumber").ToString <> "" Then 'Lookup using Jobnumber (for legacy data)
                    Dim vacancyRow As DataRow = Datasource.FindVacancy(drow("JobNumber").ToString)
                    If vacancyRow IsNot Nothing Then
                        drow("ClientId") = vacancyRow("ContactId").ToString
                        drow("Company") = vacancyRow("Company").ToString
                        drow("CompanyId") = vacancyRow("CompanyId").ToString
                        If drow("Position").ToString = "" Then drow("Position") = vacancyRow("JobTitle").ToString
                    End If
                End If

                If drow("ClientId").ToString <> "" Then
                    Dim cRow As DataRow
                    ' Each missing field does its own FindContact lookup, so a row missing all
                    ' three fields looks up the same contact three times.
                    If drow("ClientName").ToString = "" Then
                        cRow = Datasource.FindContact(drow("ClientId"))
                        If cRow IsNot Nothing Then drow("ClientName") = cRow("DisplayName").ToString
                    End If
                    If drow("Company").ToString = "" Then
                        cRow = Datasource.FindContact(drow("ClientId"))
                        If cRow IsNot Nothing Then drow("Company") = cRow("Company").ToString
                    End If
                    If drow("CompanyId").ToString = "" Then
                        cRow = Datasource.FindContact(drow("ClientId"))
                        If cRow IsNot Nothing Then drow("CompanyId") = cRow("CompanyId").ToString
                    End If
                End If
                ' Commits the row's pending edit so the filled values are in place before the
                ' binding sources read them.
                drow.EndEdit()
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Hides every generated column and then shows only InterviewDate and Notified. The grid is
    ''' read-only with single selection; Fill mode spreads the visible columns across the width, and
    ''' Notified is given a width of 55.
    ''' </summary>
    Private Sub SetInterviewsGrid()
        For Each column As DataGridViewColumn In DataGridView2.Columns
            column.Visible = False
        Next
        With DataGridView2
            .AllowUserToDeleteRows = False
            .ReadOnly = True
            .AutoResizeColumns()
            .MultiSelect = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .RowHeadersVisible = False
            .EnableHeadersVisualStyles = False
            .BackgroundColor = Color.White
            .RowsDefaultCellStyle.BackColor = Color.White
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .AlternatingRowsDefaultCellStyle.BackColor = Color.White
            .GridColor = Color.Gainsboro
            .Columns("InterviewId").Visible = False
            .Columns("InterviewDate").Visible = True
            .Columns("Notified").Visible = True
            .Columns("Notified").Width = 55
            .DefaultCellStyle.SelectionForeColor = Color.Blue
            .DefaultCellStyle.SelectionBackColor = Color.LightSteelBlue
        End With
    End Sub

    ''' <summary>
    ''' Shows four columns in the order Company, ClientName, Position and DateCVSent. Full-row
    ''' multiple selection lets OnSelectCV send to several entries at once, and AllowDrop lets
    ''' DataGrid1_DragEnter/DragDrop accept contacts and vacancies.
    ''' </summary>
    Private Sub SetGrid()
        For Each column As DataGridViewColumn In DataGridView1.Columns
            column.Visible = False
        Next
        With DataGridView1
            .BackgroundColor = Color.White
            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .MultiSelect = True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowDrop = True
            .DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
            .DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .GridColor = Color.Gainsboro
            .Columns("Company").Visible = True
            .Columns("Company").DisplayIndex = 0
            .Columns("Company").HeaderText = "Client Company"
            .Columns("ClientName").Visible = True
            .Columns("ClientName").DisplayIndex = 1
            .Columns("ClientName").HeaderText = "Client"
            .Columns("Position").Visible = True
            .Columns("Position").DisplayIndex = 2
            .Columns("DateCVSent").Visible = True
            .Columns("DateCVSent").DisplayIndex = 3
        End With
    End Sub

    ''' <summary>
    ''' Raised by ListControl with the id of the interview it just created; it moves the interview
    ''' grid to that row within the current filter.
    ''' </summary>
    Private Sub OnNewInterview(ByVal Id As String)
        Dim rowIndex As Integer = BindingSource2.Find("InterviewId", Id)
        BindingSource2.Position = rowIndex

        ' The reminder dialog appears only in Energize mode and only when the current user's team
        ' is named "contracts", compared trimmed and lower-cased. Rows.Find needs primary keys on
        ' both dtUsers and Teams.
        If RSObjectModel.Application.Settings.IsEnergize Then
            Dim teamID As String = RRdata.dtUsers.Rows.Find(RRdata.userId)("TeamId").ToString
            If Not String.IsNullOrEmpty(teamID) Then
                Dim teamRow = RSObjectModel.Application.CustomTables.Tables("Teams").Rows.Find(teamID)
                If teamRow IsNot Nothing Then
                    If String.Equals(teamRow("TeamName").ToString.ToLower.Trim, "contracts") Then
                        Dim reminderform As New InterviewReminder
                        reminderform.ShowDialog()
                        reminderform.Dispose()
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Raised by ListControl when an entry is accepted; it enables the placing button.
    ''' </summary>
    Private Sub OnAccepted(ByVal shortListId As String)
        Button1.Enabled = True
    End Sub
    ''' <summary>
    ''' Filters the entries to the given contact, with the id quoted inside the filter expression,
    ''' then selects the first entry and filters its interviews. In the interview filter {0} is the
    ''' entry's ClientId, {1} its ContactId as CandidateId and {2} its first column as
    ''' CandidateStatusRecord. When the contact has no entries, the interview filter is left as it
    ''' was.
    ''' </summary>
    Public Sub OnOpenContact(ByVal Id As String)
        Try
            contactId = Id
            BindingSource1.Filter = String.Format("ContactId = '{0}'", Id)
            If BindingSource1.Count > 0 Then
                BindingSource1.Position = 0
                Me.DataGridView1.Rows(0).Selected = True
                BindingSource2.Filter = String.Format("CandidateStatusRecord = '{2}' AND CandidateId = '{1}' AND ClientId = '{0}'", BindingSource1.Current("ClientId"), BindingSource1.Current("ContactId"), BindingSource1.Current(0))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Detaches the application, data-object, list-control and control handlers, since event
    ''' subscriptions would otherwise keep this form reachable from those publishers. It then shuts
    ''' down ListControl and disposes the binding sources. dsData and Datasource are cleared before
    ''' Close, so code that runs after this point finds them set to Nothing.
    ''' </summary>
    Public Sub CloseDown()
        RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
        RemoveHandler Datasource.OnOpenContact, AddressOf Me.OnOpenContact
        RemoveHandler ListControl.NewInterview, AddressOf Me.OnNewInterview
        RemoveHandler ListControl.Accepted, AddressOf OnAccepted

        RemoveHandler ToolStripButton1.Click, AddressOf Me.ToolStripButton1_Click
        RemoveHandler ToolStripButton2.Click, AddressOf Me.ToolStripButton2_Click

        RemoveHandler SetInterviewNotifiedToolStripMenuItem.Click, AddressOf Me.SetInterviewNotifiedToolStripMenuItem_Click
        RemoveHandler ToolStripDropDownButton1.Click, AddressOf Me.ToolStripDropDownButton1_Click

        RemoveHandler DataGridView1.DoubleClick, AddressOf DataGridView1_DoubleClick
        RemoveHandler DataGridView1.DragEnter, AddressOf Me.DataGrid1_DragEnter
        RemoveHandler DataGridView1.DragDrop, AddressOf Me.DataGrid1_DragDrop

        RemoveHandler DataGridView1.DataError, AddressOf Me.DataGridView1_DataError
        RemoveHandler DataGridView1.RowPostPaint, AddressOf DataGridView1_RowPostPaint

        RemoveHandler DataGridView2.DoubleClick, AddressOf DataGridView2_DoubleClick
        RemoveHandler Button2.Click, AddressOf Button2_Click
        RemoveHandler Button1.Click, AddressOf Button1_Click
        RemoveHandler Button3.Click, AddressOf Button3_Click

        RemoveHandler SetInterviewNotifiedToolStripMenuItem.Click, AddressOf Me.SetInterviewNotifiedToolStripMenuItem_Click

        RemoveHandler CheckBox1.Click, AddressOf CheckBox_Click
        RemoveHandler CheckBox2.Click, AddressOf Me.CheckBox_Click
        RemoveHandler CheckBox3.Click, AddressOf Me.CheckBox_Click
        RemoveHandler CheckBox5.Click, AddressOf Me.CheckBox_Click
        RemoveHandler CheckBox6.Click, AddressOf Me.CheckBox_Click
        RemoveHandler CheckBox7.Click, AddressOf Me.CheckBox_Click
        RemoveHandler CheckBox8.Click, AddressOf Me.CheckBox_Click
        RemoveHandler CheckBox9.Click, AddressOf Me.CheckBox_Click

        RemoveHandler DataGridView1.SelectionChanged, AddressOf DataGridView1_SelectionChanged

        KryptonSplitContainer1 = Nothing
        ListControl.CloseDown()
        ListControl = Nothing
        ToolStrip1.Dispose()
        BindingSource1.Dispose()
        BindingSource2.Dispose()
        If BindingSource3 IsNot Nothing Then
            BindingSource3.Dispose()
        End If
        dsData = Nothing
        Datasource = Nothing


        Me.Close()
    End Sub

    ''' <summary>
    ''' Public entry point that commits pending edits in all three binding sources; BindingSource3
    ''' is skipped when consolidated notes are off.
    ''' </summary>
    Public Sub Endedit()
        BindingSource1.EndEdit()
        BindingSource2.EndEdit()
        If BindingSource3 IsNot Nothing Then BindingSource3.EndEdit()
    End Sub

    ''' <summary>
    ''' Reapplies the style chosen in the application and then resets Panel1 to its fixed colour,
    ''' which overrides the Panel1 colour that Style picked.
    ''' </summary>
    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)
        Style(e.Data)
        Panel1.BackColor = Color.FromArgb(235, 236, 240)
    End Sub

    ''' <summary>
    ''' Chooses colours by the start of the style name: "O", "ID", "Sil", or anything else. The
    ''' "Sil" branch leaves the form's BackColor unchanged. The loop recolours only labels and
    ''' checkboxes placed directly in Panel1, and because the type test is exact, subclasses such as
    ''' LinkLabel keep their colour.
    ''' </summary>
    Private Sub Style(ByVal Style As String)

        If Style.StartsWith("O") Then
            Panel1.BackColor = Color.FromArgb(239, 239, 239)
            Me.BackColor = Color.FromArgb(235, 236, 240)
        ElseIf Style.StartsWith("ID") Then
            Panel1.BackColor = Color.FromArgb(239, 239, 239)
            Me.BackColor = SystemColors.ControlLight
        ElseIf Style.StartsWith("Sil") Then
            Panel1.BackColor = Color.Gainsboro
        Else
            Panel1.BackColor = Color.FromArgb(239, 239, 239)
            Me.BackColor = SystemColors.ControlLightLight
        End If

        For Each control As Control In Panel1.Controls()
            If control.GetType Is GetType(Label) Or control.GetType Is GetType(CheckBox) Then
                If Style.StartsWith("O") Then
                    control.BackColor = Color.FromArgb(235, 236, 240)
                ElseIf Style.StartsWith("ID") Then
                    control.BackColor = SystemColors.ControlLight
                ElseIf Style.StartsWith("Sil") Then
                    control.BackColor = Color.Gainsboro
                Else
                    control.BackColor = SystemColors.ControlLightLight
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Commits pending edits to the entry and its note before ListControl creates the interview; it
    ''' does nothing when the list is empty.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        BindingSource1.EndEdit()
        If BindingSource3 IsNot Nothing Then
            BindingSource3.EndEdit()
        End If
        If BindingSource1.Count = 0 Then Exit Sub
        ListControl.CreateInterview()
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        If DataGridView1.Rows.Count = 0 Or DataGridView1.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        ' This is the first row in SelectedRows, which in multiple selection is not always the top
        ' one. Its grid index is used directly as the BindingSource1 index.
        Dim currentMouseOverRow As Integer = DataGridView1.SelectedRows(0).Index
        If currentMouseOverRow >= 0 Then
            If MessageBox.Show("Are you sure you want to remove the entry for " _
                    + BindingSource1.Item(currentMouseOverRow)("ClientName") + " ?", "Remove Shortlist Entry", MessageBoxButtons.YesNo) = vbYes Then
                ' The selection is cleared before the record is removed, so the selection handlers
                ' do not act on the row being deleted.
                DataGridView1.ClearSelection()
                ListControl.RemoveRecord(BindingSource1.Item(currentMouseOverRow).Item(0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works only when the current entry is Accepted. After ListControl.Placed, TextBox2 is set
    ''' directly because its binding never writes back, and this shows the StartDate that Placed
    ''' stored.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        If BindingSource1.Current("Accepted") Then

            ListControl.Placed(BindingSource1.Current(0))
            If Not BindingSource1.Current("StartDate") = Nothing Then
                TextBox2.Text = CDate(BindingSource1.Current("StartDate")).ToString("dd MMM yyyy")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Marks the current interview as notified through ListControl, using the interview's first
    ''' column as its id.
    ''' </summary>
    Private Sub SetInterviewNotifiedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetInterviewNotifiedToolStripMenuItem.Click
        If DataGridView2.SelectedRows.Count = 0 Then Exit Sub
        ListControl.Notified(BindingSource2.Current(0))
    End Sub

    ''' <summary>
    ''' In the record's narrow pane these drop-downs sit in the toolbar's overflow, which Mono
    ''' leaves open when an item of theirs is clicked, so it is closed here.
    ''' </summary>
    Private Sub DropDownItemClicked(ByVal sender As System.Object, ByVal e As ToolStripItemClickedEventArgs) Handles ToolStripDropDownButton1.DropDownItemClicked, ToolStripDropDownButton2.DropDownItemClicked
        ToolStrip1.OverflowButton.HideDropDown()
    End Sub

    ''' <summary>
    ''' Rebuilds the drop-down from the selected entry contact's attachments of types 21, 40 and 43;
    ''' types 21 and 40 get one icon and 43 the other. Each item's Tag holds the attachment row's
    ''' first column, which OnSelectCV receives as sender.Tag. When exactly one item results, it is
    ''' clicked at once.
    ''' </summary>
    Private Sub ToolStripDropDownButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton1.Click
        If DataGridView1.Rows.Count = 0 Or DataGridView1.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        ToolStripDropDownButton1.DropDownItems.Clear()
        Dim attachmentsView As New DataView(Datasource.AttachmentsTable)
        attachmentsView.RowFilter = String.Format("Id = '{0}' AND (AttachmentType = 21 OR AttachmentType = 40 OR AttachmentType = 43)", Me.BindingSource1(Me.DataGridView1.SelectedRows(0).Index)("ContactId"))
        Dim n As Integer
        For Each drow As DataRowView In attachmentsView
            If drow("AttachmentType") = 21 Or drow("AttachmentType") = 40 Then
                ToolStripDropDownButton1.DropDownItems.Add(drow("Filename"), My.Resources.cvtodatabase, New EventHandler(AddressOf Me.OnSelectCV))
            Else
                ToolStripDropDownButton1.DropDownItems.Add(drow("Filename"), My.Resources.new_from_web_16x16, New EventHandler(AddressOf Me.OnSelectCV))
            End If
            ' n tracks the index of the item just added; this works because the list was cleared
            ' before the loop.
            ToolStripDropDownButton1.DropDownItems.Item(n).Tag = drow(0)
            n += 1
        Next

        If attachmentsView.Count = 0 Then
            MessageBox.Show("There are no CVs to send - drag a CV into the Attachments tab and make it Public.")
        End If
        attachmentsView.Dispose()
        If ToolStripDropDownButton1.DropDownItems.Count = 1 Then ToolStripDropDownButton1.DropDownItems.Item(0).PerformClick()

    End Sub

    ''' <summary>
    ''' Collects the entry ids of all selected rows. An entry whose CVSent is already True asks
    ''' whether to resend, and answering No drops that entry. A null CVSent is set to False first so
    ''' the If test does not fail on DBNull. When no entries remain, nothing is sent.
    ''' </summary>
    Private Sub OnSelectCV(ByVal sender As Object, ByVal e As System.EventArgs)
        If DataGridView1.Rows.Count = 0 Or DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        Dim shortListIds As New ArrayList
        Dim asRow As DataRowView
        For Each row As DataGridViewRow In DataGridView1.SelectedRows
            asRow = BindingSource1.Item(row.Index)
            If asRow.Row.IsNull("CVSent") Then asRow.Item("CVSent") = False
            If asRow.Item("CVSent") Then
                If MessageBox.Show("The CV has previously been sent to " + asRow.Item("ClientName").ToString + ". Do you want to send it again?", "CV Send", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Continue For
            End If
            shortListIds.Add(asRow(0))
        Next
        If shortListIds.Count = 0 Then Exit Sub
        ListControl.EMailCV(sender.Tag, shortListIds)
        RSObjectModel.Application.ShowStatus(Me, "Ready")
    End Sub

    ''' <summary>
    ''' Sends the chosen template, named by the item's text, for the first selected interview to the
    ''' recipient code that the e-mail menu item stored, and then reselects that row.
    ''' </summary>
    Private Sub OnTemplateSelected(ByVal sender As Object, ByVal e As System.EventArgs)

        If DataGridView2.Rows.Count = 0 Or DataGridView2.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        Dim currentMouseOverRow As Integer = DataGridView2.SelectedRows(0).Index
        If currentMouseOverRow >= 0 Then
            ListControl.SendInterviewEmail(interviewEmailRecipient, BindingSource2.Item(currentMouseOverRow)(0), sender.text)
            DataGridView2.Rows(currentMouseOverRow).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Reads the entry through BindingSource1.Current rather than the selected row index. It
    ''' updates ListControl and the interview filter, and in consolidated mode it makes sure a Notes
    ''' row exists for the entry. A null NotesId creates a row seeded with the old Notes text and
    ''' the interview notes. A NotesId that is not loaded locally is fetched from the server and
    ''' merged in.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim notesSQL As String = "Select * From Notes where NotesId ='{0}'"
        If DataGridView1.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        Try
            Dim currentMouseOverRow As Integer = DataGridView1.SelectedRows(0).Index
            If currentMouseOverRow < 0 Then
                Exit Sub
            End If

            DataGridView1.Rows(currentMouseOverRow).Selected = True
            ListControl.CurrentListId = BindingSource1.Current(0)
            BindingSource2.Filter = String.Format("CandidateStatusRecord = '{2}' AND CandidateId = '{1}' AND ClientId = '{0}'", BindingSource1.Current("ClientId"), BindingSource1.Current("ContactId"), BindingSource1.Current(0))

            If dsData.Tables("CandidatesList2").Columns.Contains("NotesId") And RSObjectModel.Application.Settings.ConsolidatedNotes Then
                ' Commits any text typed into the previous entry's note before BindingSource3
                ' moves to another row.
                BindingSource3.EndEdit()
                If BindingSource1.Current("NotesId") Is DBNull.Value Then
                    Dim notesRow As DataRow
                    notesRow = dsData.Tables("Notes").NewRow
                    ' The new row is filled by position: column 0 gets a new key and column 1 the
                    ' entry's ContactId.
                    notesRow(0) = RSObjectModel.Application.Factory.GetStringKey
                    notesRow(1) = BindingSource1.Current("ContactId").ToString
                    If Not String.IsNullOrWhiteSpace(BindingSource1.Current("Notes").ToString) Then notesRow("Text") = BindingSource1.Current("Notes").ToString

                    If BindingSource2.Count > 0 Then
                        ' The interview notes from GetInterviewNotes, which begin with a line
                        ' break, are appended after any text carried over from the entry.
                        notesRow("Text") += GetInterviewNotes()
                    End If

                    dsData.Tables("Notes").Rows.Add(notesRow)
                    BindingSource1.Current("NotesId") = notesRow(0).ToString
                    BindingSource1.EndEdit()
                Else

                    ' Rows.Find needs a primary key on the Notes table. The quotes in the id are
                    ' doubled before it is placed into notesSQL.
                    If dsData.Tables("Notes").Rows.Find(BindingSource1.Current("NotesId").ToString) Is Nothing Then
                        Cursor.Current = Cursors.WaitCursor

                        'the local version of the record isn't there so load it in
                        Dim localView As DataTable = RRdata.DataServer.SQLQuery(String.Format(notesSQL, BindingSource1.Current("NotesId").ToString.Replace("'", "''")))
                        localView.TableName = "Notes"
                        ' After the merge the fetched row is in the local Notes table, so the
                        ' BindingSource3.Find below can locate it.
                        dsData.Tables("Notes").Merge(localView)
                        localView.Dispose()
                        BindingSource1.EndEdit()
                    End If

                End If
                Dim notesIndex As Integer = BindingSource3.Find("NotesId", BindingSource1.Current("NotesId").ToString)
                ' When the note still cannot be found, for example because the server returned no
                ' row, the box is disabled and cleared instead of showing another entry's text.
                RichTextBox1.Enabled = notesIndex >= 0
                If notesIndex >= 0 Then
                    BindingSource3.Position = notesIndex
                    BindingSource3.ResetCurrentItem()
                Else
                    RichTextBox1.Clear()
                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' Restores the cursor whether or not the wait cursor was set or an exception occurred.
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Goes through the interviews visible under BindingSource2's current filter from oldest to
    ''' newest. For each interview with non-blank Notes it appends a line break, "#Interview on"
    ''' with the date, a blank line and then the notes. With two interviews where only one has
    ''' notes, one block results. The descending sort is put back afterwards.
    ''' </summary>
    Private Function GetInterviewNotes() As String
        Dim noteBuilder As New StringBuilder

        BindingSource2.Sort = "InterviewDate"

        For Each Interview As DataRowView In BindingSource2
            If Not String.IsNullOrWhiteSpace(Interview("Notes").ToString) Then
                noteBuilder.Append(Environment.NewLine)
                noteBuilder.Append("#Interview on " + CDate(Interview("InterviewDate")).ToString("dd MMM yyyy"))
                noteBuilder.Append(Environment.NewLine + Environment.NewLine)
                noteBuilder.Append(Interview("Notes").ToString + Environment.NewLine)
            End If
        Next

        BindingSource2.Sort = "InterviewDate DESC"

        Return noteBuilder.ToString
    End Function

    ''' <summary>
    ''' Opens the vacancy form when the entry has a job number, and otherwise the client contact
    ''' form. DataRowView column lookup falls back to case-insensitive matching, so "Jobnumber"
    ''' finds a JobNumber column.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        If DataGridView1.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        Try
            Dim currentMouseOverRow As Integer = DataGridView1.SelectedRows(0).Index

            If currentMouseOverRow < 0 Then
                Exit Sub
            End If

            If Not BindingSource1.Item(currentMouseOverRow)("Jobnumber").ToString = "" Then
                RRdata.DisplayForms.ShowForm(GetType(Vacancy3), BindingSource1.Item(currentMouseOverRow)("Company").ToString, BindingSource1.Item(currentMouseOverRow)("Jobnumber"))
            Else

                RRdata.DisplayForms.ShowForm(GetType(Contact2), BindingSource1.Item(currentMouseOverRow)("ClientName").ToString, BindingSource1.Item(currentMouseOverRow)("ClientId"), RRModule.Clients)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DataGrid1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragEnter

        ' Accepts any drag over the grid; DataGrid1_DragDrop then checks the format.
        e.Effect = DragDropEffects.All

    End Sub

    ''' <summary>
    ''' Expects comma-separated text in the form "type,id", where "0" is a contact and "1" a
    ''' vacancy; for example "1,X" calls VacancyDragged("X"). Other types are ignored. When
    ''' ListControl returns a new shortlist id, the grid moves to and selects that row, using the
    ''' same index for the binding source and the grid row.
    ''' </summary>
    Private Sub DataGrid1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragDrop
        Dim Obj As DataObject = e.Data
        If Obj.GetDataPresent(DataFormats.CommaSeparatedValue, False) = True Then
            Dim Index As Integer
            Dim strDropped() As String = Obj.GetData(DataFormats.CommaSeparatedValue, False).split(",")
            Dim shortlistId As String = Nothing
            Select Case strDropped(0)
                Case "0" 'a contact
                    shortlistId = ListControl.ContactDragged(strDropped(1))

                Case "1" 'a vacancy
                    shortlistId = ListControl.VacancyDragged(strDropped(1))

            End Select

            If Not shortlistId Is Nothing Then
                Index = BindingSource1.Find("ShortListId", shortlistId)
                If Index >= 0 Then
                    BindingSource1.Position = Index
                    DataGridView1.Rows(Index).Selected = True
                    DataGridView1.Show()
                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' Having a handler stops the grid from showing its default error dialog for bad cell values.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
    End Sub

    ''' <summary>
    ''' Filters interviews by entry id alone, which is narrower than the three-part filter in the
    ''' selection handlers, and makes the entry's contact the data object's active contact.
    ''' Exceptions are ignored, such as when Current is Nothing.
    ''' </summary>
    Private Sub BindingSource1_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BindingSource1.CurrentChanged
        Try
            ListControl.CurrentListId = BindingSource1.Current("ShortListId")

            BindingSource2.Filter = String.Format("CandidateStatusRecord = '{0}'", BindingSource1.Current("ShortListId"))
            Datasource.ActiveContact = BindingSource1.Current("ContactId")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Commits pending entry and note edits, then opens the interview editor in edit mode for the
    ''' selected interview's id.
    ''' </summary>
    Private Sub DataGridView2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView2.DoubleClick
        If DataGridView2.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        Dim currentMouseOverRow As Integer = DataGridView2.SelectedRows(0).Index
        BindingSource1.EndEdit()
        If BindingSource3 IsNot Nothing Then BindingSource3.EndEdit()

        Dim dlg As New NewInterview(Datasource, BindingSource2.Item(currentMouseOverRow)(0))
        dlg.IsNewInterview = False

        dlg.ShowDialog()
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Draws a 10-pixel status dot 20 pixels in from the row's left edge and 4 pixels down. Red
    ''' means any of Rejected, RejectedOffer, Withdrawn or NotInterested. Otherwise each later check
    ''' overrides the one before: Pink for OnHold, then Orange for Offered, then LawnGreen for
    ''' Accepted. LightBlue for Interested applies only when none of those is set, so Offered plus
    ''' Accepted draws green and OnHold plus Interested draws pink. With no flag set, the
    ''' transparent brush leaves nothing visible.
    ''' </summary>
    Private Sub DataGridView1_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint
        Try
            If e.RowIndex = -1 Then Exit Sub
            Dim r As SolidBrush = CType(Brushes.Transparent, SolidBrush)
            Dim rowView As DataRowView = BindingSource1.Item(e.RowIndex)
            'set all bool columns so there is no null which would give rise to three state checkboxes
            For Each dColumn As DataColumn In dsData.Tables("CandidatesList2").Columns
                If dColumn.DataType Is GetType(Boolean) Then

                    If rowView.Row.IsNull(dColumn.ColumnName) Then rowView(dColumn.ColumnName) = False
                    rowView.EndEdit()
                End If
            Next

            If BindingSource1.Item(e.RowIndex)("Rejected") Or BindingSource1.Item(e.RowIndex)("RejectedOffer") Or BindingSource1.Item(e.RowIndex)("Withdrawn") Or BindingSource1.Item(e.RowIndex)("NotInterested") Then
                r = CType(Brushes.Red, SolidBrush)
                e.Graphics.FillEllipse(r, e.RowBounds.Location.X + 20, e.RowBounds.Y + 4, 10, 10)
            Else
                ' OnHold is read only when CheckBox1 is enabled, meaning the column exists.
                If CheckBox1.Enabled Then

                    If BindingSource1.Item(e.RowIndex)("OnHold") Then
                        r = CType(Brushes.Pink, SolidBrush)
                    End If
                End If

                If BindingSource1.Item(e.RowIndex)("Offered") Then
                    r = CType(Brushes.Orange, SolidBrush)
                End If
                If BindingSource1.Item(e.RowIndex)("Accepted") Then
                    r = CType(Brushes.LawnGreen, SolidBrush)
                End If

                If r.Color = Color.Transparent Then
                    If BindingSource1.Item(e.RowIndex)("Interested") Then
                        r = CType(Brushes.LightBlue, SolidBrush)
                    End If
                End If
                e.Graphics.FillEllipse(r, e.RowBounds.Location.X + 20, e.RowBounds.Y + 4, 10, 10)

            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Writes CVSent and repaints the status dots. Only when the box is checked and
    ''' ListControl.StatusClick returns True does it log a CV-sent entry against the vacancy (if
    ''' there is a JobNumber) and against the contact. When dtSettings has a row whose Id is 218, it
    ''' also shows the back-door hire check.
    ''' </summary>
    Private Sub CheckBox4_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            BindingSource1.Current("CVSent") = CheckBox4.Checked
            BindingSource1.EndEdit()
            DataGridView1.Refresh()
            If Not CheckBox4.Checked Then Exit Sub
            If Not ListControl.StatusClick(sender.Tag) Then Exit Sub

            If Not String.IsNullOrEmpty(BindingSource1.Current("JobNumber").ToString) Then
                ' This log text uses a numeric month, unlike the abbreviated month names used
                ' elsewhere in the form.
                Datasource.CreateLog(1, BindingSource1.Current("JobNumber").ToString, BindingSource1.Current("DisplayName") + ": CV Sent on " + Date.Today.ToString("dd MM yyyy"), "", 1, Date.Now, "")
            End If
            Datasource.CreateLog(0, contactId, "CV Sent to " + BindingSource1.Current("ClientName").ToString + " at " + BindingSource1.Current("Company").ToString, "", 1, Date.Now, "")

            If RRdata.dtSettings.Select.Count(Function(p) p("Id") = 218) > 0 Then
                Dim checker As New BackDoorHireCheck(contactId, BindingSource1.Current("DisplayName").ToString, BindingSource1.Current("ClientName").ToString, BindingSource1.Current("Company").ToString)
                checker.ShowDialog()
                checker.Dispose()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Commits the entry, repaints the grid so the dot colour follows the new flag, and then lets
    ''' ListControl react according to the box's Tag.
    ''' </summary>
    Private Sub CheckBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.Click, CheckBox3.Click, CheckBox2.Click, CheckBox8.Click, CheckBox7.Click, CheckBox6.Click, CheckBox9.Click, CheckBox5.Click
        BindingSource1.EndEdit()
        DataGridView1.Refresh()
        ListControl.StatusClick(sender.Tag)
    End Sub

    ''' <summary>
    ''' Stores the chosen day as DateCVSent and sets CVSent; it does nothing if the dialog is
    ''' cancelled or the list has emptied in the meantime.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim dateDialog As New DateSelector

        If dateDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            If BindingSource1.Count = 0 Then Exit Sub
            BindingSource1.Current("DateCVSent") = dateDialog.DaySelected
            BindingSource1.Current("CVSent") = True
            BindingSource1.EndEdit()
        End If
        dateDialog.Dispose()
    End Sub

    ''' <summary>
    ''' Stores the chosen day at 12:00 as StartDate, which is the same time of day LinkLabel2 passes
    ''' for the CV-sent date.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim dateDialog As New DateSelector

        If dateDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            If BindingSource1.Count = 0 Then Exit Sub
            BindingSource1.Current("StartDate") = dateDialog.DaySelected.Date.AddHours(12)
            BindingSource1.EndEdit()
        End If
        dateDialog.Dispose()
    End Sub

    ''' <summary>
    ''' Opens an offer only when Offered is ticked and an Offers table exists. Rows.Find needs a
    ''' primary key on CandidatesList2, and an entry with an empty OfferId opens nothing.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        If Not CheckBox6.Checked Then Exit Sub
        If Not dsData.Tables.Contains("Offers") Then Exit Sub
        Dim contactRow As DataRow = dsData.Tables("CandidatesList2").Rows.Find(BindingSource1.Current("ShortlistId").ToString)
        If contactRow IsNot Nothing Then
            If Not String.IsNullOrEmpty(contactRow("OfferId").ToString) Then
                ListControl.ShowOfferedRecord(contactRow("ShortlistId").ToString)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds a stamp of date, short time and user, followed by a colon and two line breaks, and
    ''' pastes it at the start of the note through the clipboard, which replaces the clipboard's
    ''' contents. The caret is then moved to offset 24 and scrolled into view.
    ''' </summary>
    Private Sub InsertDateTimeStampAtTopToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertDateTimeStampAtTopToolStripMenuItem.Click
        RichTextBox1.Select(0, 0)
        Clipboard.SetDataObject(Date.Today.ToString("dd MMM yyyy") + " " + Date.Now.ToShortTimeString + " " + RRdata.sShortUser + ":" + Environment.NewLine + Environment.NewLine)

        RichTextBox1.Paste()
        RichTextBox1.Modified = True

        RichTextBox1.Select(24, 0)
        RichTextBox1.ScrollToCaret()
    End Sub

    ''' <summary>
    ''' The same stamp is pasted at the caret, replacing any selected text.
    ''' </summary>
    Private Sub InsertDateTimeStampAtCursorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertDateTimeStampAtCursorToolStripMenuItem.Click
        Clipboard.SetDataObject(Date.Today.ToString("dd MMM yyyy") + " " + Date.Now.ToShortTimeString + " " + RRdata.sShortUser + ":" + Environment.NewLine + Environment.NewLine)
        RichTextBox1.Paste()
        RichTextBox1.Modified = True
    End Sub

    ''' <summary>
    ''' Records the client as recipient and opens the template menu at the grid's top-left corner;
    ''' the chosen template goes to OnTemplateSelected.
    ''' </summary>
    Private Sub EMailClientToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EMailClientToolStripMenuItem.Click
        interviewEmailRecipient = 1
        Me.ContextMenuStrip3.Show(Me.DataGridView1, New Point(0, 0))
    End Sub

    ''' <summary>
    ''' Records the candidate as recipient and opens the same template menu.
    ''' </summary>
    Private Sub EMailCandidateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EMailCandidateToolStripMenuItem.Click
        interviewEmailRecipient = 2
        Me.ContextMenuStrip3.Show(Me.DataGridView1, New Point(0, 0))
    End Sub

    ''' <summary>
    ''' Writes a deletion log entry against the interview's vacancy and another against its
    ''' candidate, and then deletes the selected interview row.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If DataGridView2.SelectedRows.Count = 0 Then Exit Sub
        Dim currentMouseOverRow As Integer = DataGridView2.SelectedRows(0).Index

        Dim interview As DataRowView = BindingSource2.Item(currentMouseOverRow)

        Datasource.CreateLog(1, interview("VacancyId").ToString, "Interview for " + interview("CandidateName").ToString + " at " + interview("Company").ToString + " Deleted", "Position of " + interview("Job").ToString, 5, Date.Now, "")
        Datasource.CreateLog(0, interview("CandidateId").ToString, "Interview for " + interview("CandidateName").ToString + " at " + interview("Company").ToString + " Deleted", "Position of " + interview("Job").ToString, 5, Date.Now, "")
        interview.Delete()
        interview.EndEdit()
    End Sub

    ''' <summary>
    ''' Reads the note text from the server by joining the entry to Notes, so local edits that have
    ''' not been saved are not shown. The entry id has its quotes doubled, and only the first row's
    ''' text is displayed.
    ''' </summary>
    Private Sub ShowConsolidatedNotesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowConsolidatedNotesToolStripMenuItem.Click
        Dim ShortlistId As String = BindingSource1.Current("ShortlistId")
        If Not String.IsNullOrEmpty(ShortlistId) Then
            Dim notesSQL As String = "SELECT Notes.Text FROM CandidatesList2 INNER JOIN Notes ON CandidatesList2.NotesId = Notes.NotesId Where ShortlistId='{0}' AND Text<>''"
            Dim Data As DataTable = RRdata.DataServer.SQLQuery(String.Format(notesSQL, ShortlistId.Replace("'", "''")))
            If Data.Rows.Count = 0 Then Exit Sub
            Dim NotesForm As New ShowNotes(Data(0)("Text").ToString)
            NotesForm.ShowDialog()
            NotesForm.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' ListControl records the CV as sent for the current entry with today's date at 12:00, and the
    ''' grid is repainted to show the new status.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim row As DataRowView = BindingSource1.Current
        ListControl.CVSent(row("ShortListId").ToString, row("ContactId").ToString, Date.Today.AddHours(12))

        DataGridView1.Refresh()
    End Sub

    ''' <summary>
    ''' Clears the CV-sent date and flag. The checkbox and text box are reset directly, since
    ''' TextBox1's binding never writes back and the display would otherwise keep the old date.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        If BindingSource1.Count = 0 Then Exit Sub
        BindingSource1.Current("DateCVSent") = DBNull.Value
        BindingSource1.Current("CVSent") = False
        BindingSource1.EndEdit()
        CheckBox4.Checked = False
        TextBox1.Clear()
    End Sub
End Class
