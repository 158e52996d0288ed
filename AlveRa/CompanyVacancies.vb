' Shows a contact's or a company's vacancies in a read-only grid bound to the shared document's
' Vacancies table, and lets the user reopen, close, delete, copy and e-mail them. The constructor
' takes the active document's BusinessComponent and subscribes to its open-contact and
' open-company events. Whichever event arrives first runs SetUp once: it merges vacancies found
' through the contact's attachments into the shared DataSet, binds the grid through BindingSource1
' and picks the visible columns. After that, each change of view is only a new BindingSource1
' filter over the same table. Edits are written to the bound rows and committed with EndEdit, and
' CloseDown detaches the handlers and releases the controls.
Imports System.Net.Sockets
Public Class CompanyVacancies
    ''' <summary>
    ''' Business object of the active document, used for its DataSet, its events, logging and
    ''' lookups. CloseDown clears it after detaching the handlers.
    ''' </summary>
    Private Datasource As BusinessComponent
    ''' <summary>
    ''' The document's DataSet, taken once in the constructor. SetUp and AssociateId merge server
    ''' rows into it, and rows removed or deleted here leave the shared Vacancies table itself.
    ''' </summary>
    Private dsData As DataSet
    Private dvCompany As DataView
    Private dvAttachments As DataView
    Private CompanyForm As Object

    ''' <summary>
    ''' Set by OnOpenCompany. The Current, Closed and All menu items filter on it when no contact is
    ''' loaded, and the close and delete logs file their company entry under it.
    ''' </summary>
    Private sCompanyId As String = ""
    Private sCompanyName As String = ""
    ''' <summary>
    ''' Set only by OnOpenContact. When it holds an Id, the menu filters use status alone, and it is
    ''' the recipient of the summary e-mail.
    ''' </summary>
    Private clientId As String = ""

    Private objSender As Object
    ''' <summary>
    ''' Vacancy status list loaded in Load. RowPostPaint matches each row's JobStatus against its
    ''' StatusValue to draw a second coloured dot.
    ''' </summary>
    Private dvStatus As DataView
    ''' <summary>
    ''' Ensures the data is merged and the grid is bound only once per form, whichever open event
    ''' comes first.
    ''' </summary>
    Private bAlReadySetup As Boolean = False

    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        dsData = Datasource.GetDataSet
        Datasource.EditStart(Me)
        Datasource.RegisterForClose(Me)
        ' The form shows nothing until one of these events arrives with an Id, because both
        ' handlers are where SetUp runs.
        AddHandler Datasource.OnOpenContact, AddressOf OnOpenContact
        AddHandler Datasource.OnOpenCompany, AddressOf OnOpenCompany
    End Sub

    Private Sub CompanyVacancies_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With DataGridView1
            .ReadOnly = True
            .AllowUserToAddRows = False
            .AllowDrop = True
            .RowsDefaultCellStyle.BackColor = SystemColors.Window
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .RowHeadersVisible = True
            .ColumnHeadersVisible = True
            .AutoGenerateColumns = True
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoResizeColumns()
            .MultiSelect = True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            ' Mono's grid fills its width only on a layout, and SetUp has set the columns already.
            .PerformLayout()
            .Show()
        End With
        ' RowPostPaint reads this list for every row. If it is not loaded, the loop there throws
        ' and its Catch leaves the status dots undrawn.
        dvStatus = RRdata.menuSource.VacancyStatus()
        ' OnReShow only repaints the grid. The filter and the bindings stay as they are.
        AddHandler Datasource.OnReShow, AddressOf ShowItems
    End Sub

    Sub ShowItems()
        DataGridView1.Refresh()
    End Sub

    Private Sub SetColumns()
        Dim Column As DataGridViewColumn
        For Each Column In Me.DataGridView1.Columns
            Column.Visible = False
        Next
        With DataGridView1
            .Columns("JobTitle").Visible = True
            .Columns("DisplayName").Visible = True
            .Columns("PermanentJob").Visible = True
            .Columns("Location").Visible = True
            .Columns("UserReference").Visible = True
            .Columns("VacancyId").Visible = True
            .Columns("Sector").Visible = True
            .Columns("Username").Visible = True
            .Columns("JobTitle").HeaderText = "Position"
            .Columns("DisplayName").HeaderText = "Client"
            .Columns("PermanentJob").HeaderText = "JobType"
            .Columns("UserReference").HeaderText = "User Ref"
            .Columns("RegDate").Visible = True
            ' Both settings flags can be true. In that case the IsCoreCompany branch runs second,
            ' so its Progress header replaces Status/Start Date.
            If CType(RSObjectModel.Application.Settings, Settings).IsDradeLioGroup Then
                DataGridView1.Columns("ProgressStage").Visible = True
                DataGridView1.Columns("ProgressStage").HeaderText = "Status/Start Date"
            End If
            If CType(RSObjectModel.Application.Settings, Settings).IsCoreCompany Then
                DataGridView1.Columns("UserReference").Visible = False
                If dsData.Tables("Vacancies").Columns.Contains("ProgressStage") Then
                    DataGridView1.Columns("ProgressStage").Visible = True
                    DataGridView1.Columns("ProgressStage").HeaderText = "Progress"
                End If
            End If
            .Columns("VacancyId").HeaderText = "Vacancy No"
            ' Puts Position first on screen whatever order the columns have in the table.
            .Columns("JobTitle").DisplayIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' Only the first call stores the Id and runs SetUp. Later calls with another Id keep the first
    ''' contact's data and only reset the filter and the selection. Any exception is ignored.
    ''' </summary>
    Private Sub OnOpenContact(ByVal Id As String)
        '==============================================
        'Setup vacancies for a given contact
        '==============================================
        Try
            If Not bAlReadySetup Then
                'set the contact id
                Me.clientId = Id
                SetUp()
                bAlReadySetup = True
                ' The summary e-mail button appears only on the contact path, because that e-mail
                ' is sent to clientId.
                ToolStripButton3.Visible = True
            End If
            Me.BindingSource1.Filter = "Status = 0" 'show only those coming up
            Me.DataGridView1.ClearSelection()   'avoid loading the first item - may be modified by another contacts data
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Binds the grid on the first call. It then filters to this company's status 0 vacancies and
    ''' removes from the shared Vacancies table each one whose contact is marked Restricted.
    ''' </summary>
    Private Sub OnOpenCompany(ByVal Id As String)
        '==============================================
        'Setup vacancies for a given company
        '==============================================
        Dim row As DataRow
        Dim company As DataRow
        Dim arrReferences As New List(Of String)
        Dim dtVacancies As DataTable
        '=================================================================================
        'If this is first time through then need to run the Setup to initialise everything
        If Not bAlReadySetup Then
            ' When the company event comes first, contact events are no longer handled. clientId
            ' then stays unset, and the menu filters use the company Id.
            RemoveHandler Datasource.OnOpenContact, AddressOf OnOpenContact
            SetUp()
            bAlReadySetup = True
        End If
        sCompanyId = Id
        '=================================================================================
        Datasource.FindCompany(Id)
        ' The filter is applied first and the loop below walks only the rows it lets through, so
        ' restricted vacancies of other companies stay in the table.
        Me.BindingSource1.Filter = String.Format("Status = 0 AND CompanyId = '{0}'", Id) 'show only those coming up
        ' Restricted job numbers are only collected here. Removing rows from the table while
        ' walking the BindingSource over it would change the list being enumerated.
        For Each dRow As DataRowView In Me.BindingSource1
            row = Datasource.FindContact(dRow("ContactId").ToString)
            ' A contact that is not found, or whose Restricted value is null, counts as
            ' unrestricted.
            If row IsNot Nothing AndAlso Not row.IsNull("Restricted") Then
                If CBool(row("Restricted")) Then arrReferences.Add(dRow("JobNumber").ToString)
            End If
        Next
        '=================================================================================
        'Code here is to remove restricted jobs from the grid.  They shouldn't be visible
        '=================================================================================
        dtVacancies = dsData.Tables("Vacancies")
        If arrReferences.Count > 0 Then
            For Each reference As String In arrReferences
                ' Rows.Find searches by the table's primary key, so the JobNumber values must
                ' match that key. Rows.Remove takes the row out of the DataSet entirely instead of
                ' marking it Deleted.
                company = dtVacancies.Rows.Find(reference)
                dtVacancies.Rows.Remove(company)
            Next
        End If
        DataGridView1.ClearSelection()   'avoid loading the first item - may be modified by another contacts data
    End Sub

    ''' <summary>
    ''' Fetches a vacancy table from the server for each attachment with Type 1, AttachmentType 5
    ''' and a Ref equal to clientId, merges each into dsData, then binds the grid and sets the
    ''' columns.
    ''' </summary>
    Private Sub SetUp()
        Dim dr As DataRowView
        Dim dt As DataTable
        Try
            dvAttachments = New DataView(dsData.Tables("Attachments"))
            dvAttachments.RowFilter = String.Format("Type = 1 AND AttachmentType = 5 and Ref = '{0}'", clientId)
            If dvAttachments.Count <> 0 Then
                For Each dr In dvAttachments
                    dt = RRdata.DataServer.GetVacancy(CStr(dr("Id")))
                    If dt IsNot Nothing Then
                        'avoid duplicate update errors
                        dt.AcceptChanges()
                        dsData.Merge(dt)
                        dt.Dispose()
                    End If
                Next
            End If
            dvAttachments.Dispose()
            BindingSource1.DataSource = dsData
            BindingSource1.DataMember = "Vacancies"
            ' Lists status 0 rows ahead of status 1 rows.
            BindingSource1.Sort = "Status ASC"
            ' Mono's grid makes all its columns again when its window is made, so the window is
            ' made first.
            Dim gridWindow As IntPtr = DataGridView1.Handle
            DataGridView1.DataSource = BindingSource1
            SetColumns()
        Catch ex As SocketException
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Detaches all three event handlers before the controls are released, so the business object
    ''' no longer calls into this form.
    ''' </summary>
    Sub CloseDown()
        RemoveHandler Datasource.OnOpenContact, AddressOf OnOpenContact
        RemoveHandler Datasource.OnOpenCompany, AddressOf OnOpenCompany
        RemoveHandler Datasource.OnReShow, AddressOf ShowItems
        If dvAttachments IsNot Nothing Then dvAttachments.Dispose()
        ToolStrip1.Dispose()
        DataGridView1.Dispose()
        Datasource = Nothing
        BindingSource1.EndEdit()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Commits any pending edit on the current binding row into the Vacancies table. A failure is
    ''' shown in a message box and not rethrown.
    ''' </summary>
    Public Sub EndEdit()
        Try
            BindingSource1.EndEdit()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the whole filter, so any status condition is dropped and only this contact's rows
    ''' remain. Unlike AssociateId, it fetches nothing, so only rows already in dsData appear.
    ''' </summary>
    Public Sub ContactId(ByVal ID As String)
        Try
            BindingSource1.Filter = String.Format("ContactId = '{0}' ", ID)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Loads the associate's vacancies from the server into dsData, then filters to them. Any
    ''' failure is ignored and leaves the previous filter in place.
    ''' </summary>
    Public Sub AssociateId(ByVal ID As String)
        Try
            ' Quotes in the Id are doubled for the server query.
            Dim dt As DataTable = RRdata.DataServer.SelectFromTable("Vacancies", String.Format("AssociateId = '{0}'", ID.Replace("'", "''")))
            dt.AcceptChanges()
            dsData.Merge(dt)
            dt.Dispose()
            BindingSource1.Filter = String.Format("AssociateId = '{0}' ", ID)
        Catch
        End Try
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If clientId <> "" Then
                BindingSource1.Filter = ""
            Else
                BindingSource1.Filter = String.Format("Company = '{0}'", sCompanyName.Replace("'", "''")) 'show only those coming up
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Reopens the first selected vacancy. It logs against its contact, clears DateClosed when the
    ''' table has that column, and sets column position 2 to 0 before committing.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Dim index As Integer
        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            ' The grid row index can be used as a BindingSource position because the grid is bound
            ' directly to BindingSource1, with the same sort and filter.
            index = DataGridView1.SelectedRows(0).Index
            Datasource.CreateLog(EnumLogCategory.Contact, BindingSource1(index)("ContactId").ToString, "Vacancy Opened for " & BindingSource1(index)("JobTitle").ToString & " at " & BindingSource1(index)("Company").ToString, "", EnumLogSubCategory.Vacancy, Now, "")
            If Datasource.VacanciesTable.Columns.Contains("DateClosed") Then
                BindingSource1(index)("DateClosed") = System.DBNull.Value
            End If
            ' Written by position, so this relies on the Vacancies table's column order.
            BindingSource1(index)(2) = 0 'open
            ' Under the Closed Vacancies filter (Status = 1), the reopened row drops out of the
            ' view as soon as this commit applies.
            BindingSource1.EndEdit()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a reason in ClosedReasons, and writes nothing if the dialog is cancelled. On OK it
    ''' writes contact, vacancy and company log entries and a calendar journal entry, then stores
    ''' the reason as ProgressStage, stamps DateClosed and sets position 2 to 1.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim index As Integer
        Dim sNotes As String
        Dim sProgressStage As String = ""
        Dim sReference As String = ""
        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            index = DataGridView1.SelectedRows(0).Index
            sNotes = ""
            Dim f As New ClosedReasons
            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                sReference = "Vacancy Closed for " & BindingSource1(index)("JobTitle").ToString & ". Reason for vacancy closure: " + f.Reason
                sNotes = f.Notes.trim
                sProgressStage = f.Reason
                If Datasource.VacanciesTable.Columns.Contains("ProgressStage") Then BindingSource1(index)("ProgressStage") = f.Reason
            Else
                f.Dispose()
                Exit Sub
            End If
            f.Dispose()
            ' The contact entry adds the company name to the reason text, while the vacancy and
            ' company entries use the reason text alone.
            Datasource.CreateLog(EnumLogCategory.Contact, BindingSource1(index)("ContactId").ToString, sReference & " at " & BindingSource1(index)("Company").ToString, sNotes, EnumLogSubCategory.Vacancy, Now, "")
            Datasource.CreateLog(EnumLogCategory.Vacancy, BindingSource1(index)("JobNumber").ToString, sReference, sNotes, EnumLogSubCategory.Event, Now, "")
            Datasource.CreateLog(EnumLogCategory.Company, sCompanyId, sReference, sNotes, EnumLogSubCategory.Vacancy, Now, "")
            ' The journal description joins the company name and the chosen reason with a comma.
            Dim row As DataRow = Datasource.AddJournalEntry(EnumLogCategory.Calendar, BindingSource1(index)("JobNumber").ToString, BindingSource1(index)("JobTitle").ToString, BindingSource1(index)("Company").ToString & "," & sProgressStage)
            row("Value") = 2
            row.EndEdit()
            If Datasource.VacanciesTable.Columns.Contains("ProgressStage") Then
                BindingSource1(index)("ProgressStage") = sProgressStage
            End If
            If Datasource.VacanciesTable.Columns.Contains("DateClosed") Then
                BindingSource1(index)("DateClosed") = Now
            End If
            ' Under the Current Vacancies filter (Status = 0), the closed row drops out of the
            ' view once EndEdit commits it.
            BindingSource1(index)(2) = 1 'Close the Vacancy
            BindingSource1.EndEdit()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim index As Integer
        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            index = DataGridView1.SelectedRows(0).Index
            ' AllowDelete is converted to Boolean late-bound. A value that cannot be converted
            ' throws, and the handler below shows the error.
            If Not CType(RSObjectModel.Application.Factory.GetUserRecord(), DataRow)("AllowDelete") Then
                MessageBox.Show("You do not have permission to delete this item")
                Exit Sub
            End If
            If MessageBox.Show("Are you sure you want to delete the selected Vacancy ?", "Delete Vacancy", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
            Datasource.CreateLog(EnumLogCategory.Company, sCompanyId, "Vacancy Deleted " & BindingSource1(index)("JobTitle").ToString, "", EnumLogSubCategory.Event, Now, "")
            ' Marks the row Deleted in the shared table, which removes it from the bound view.
            BindingSource1(index).Row.Delete()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        '=========================================================
        'Copies all the vacancies to the clipboard
        '=========================================================
        'check we have a vacancy to copy
        If BindingSource1.Count = 0 Then Exit Sub
        '=========================================================
        'select all rows and copy data to clipboard
        '=========================================================
        DataGridView1.SelectAll()
        ' Header text is always included, so the pasted block starts with the visible column
        ' names.
        DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        ' GetClipboardContent takes the selected cells of visible columns only, so hidden columns
        ' are left out of the copy.
        Clipboard.SetDataObject(DataGridView1.GetClipboardContent)
        '=========================================================
        'we have now copied jobs - deselect all the rows
        '=========================================================
        DataGridView1.ClearSelection()
    End Sub

    ''' <summary>
    ''' Each single click passes the selected row's value at column position 0 to the business
    ''' object's OpenVacancy. Errors are ignored.
    ''' </summary>
    Private Sub DataGridView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        Dim index As Integer
        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub 'no items in list
            index = DataGridView1.SelectedRows(0).Index
            Datasource.OpenVacancy(BindingSource1(index)(0))
        Catch
        End Try
    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Dim index As Integer
        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub 'no items in list
            index = DataGridView1.SelectedRows(0).Index
            ' Opens the Vacancy3 form, giving it the company name and the row's value at column
            ' position 0.
            RRdata.DisplayForms.ShowForm(GetType(Vacancy3), BindingSource1(index)("Company").ToString, BindingSource1(index)(0))
        Catch
        End Try
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        ' With a contact loaded, only the status is filtered, so each row of the Vacancies table
        ' with status 0 is listed.
        If clientId = "" Then
            BindingSource1.Filter = String.Format("Status = 0 AND CompanyId = '{0}'", sCompanyId)
        Else
            BindingSource1.Filter = "Status = 0"
        End If
        ToolStripDropDownButton2.Text = "Current Vacancies"
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        ToolStripDropDownButton2.Text = "Closed Vacancies"
        If clientId = "" Then
            BindingSource1.Filter = String.Format("Status = 1 AND CompanyId = '{0}'", sCompanyId)
        Else
            BindingSource1.Filter = "Status = 1"
        End If
    End Sub

    Private Sub ShowAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowAllToolStripMenuItem.Click
        ToolStripDropDownButton2.Text = "All Vacancies"
        If clientId = "" Then
            BindingSource1.Filter = String.Format("CompanyId = '{0}'", sCompanyId)
        Else
            ' On the contact path this lists every row in the Vacancies table.
            BindingSource1.RemoveFilter()
        End If
    End Sub

    ''' <summary>
    ''' In the record's narrow pane these drop-downs sit in the toolbar's overflow, which Mono
    ''' leaves open when an item of theirs is clicked, so it is closed here.
    ''' </summary>
    Private Sub DropDownItemClicked(ByVal sender As System.Object, ByVal e As ToolStripItemClickedEventArgs) Handles ToolStripDropDownButton1.DropDownItemClicked, ToolStripDropDownButton2.DropDownItemClicked
        ToolStrip1.OverflowButton.HideDropDown()
    End Sub

    ''' <summary>
    ''' Draws two 10-pixel dots in each row. The first, at x+10, is green for status 0 and red
    ''' otherwise. The second, at x+23, uses the BackColour of the status entry whose StatusValue
    ''' matches the row's JobStatus, compared trimmed and case-insensitively.
    ''' </summary>
    Private Sub DataGridView1_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint
        Dim br As System.Drawing.SolidBrush
        Try
            If BindingSource1(e.RowIndex)("Status") = 0 Then
                br = New SolidBrush(Color.LawnGreen)
            Else
                br = New SolidBrush(Color.Red)
            End If
            e.Graphics.FillEllipse(br, e.RowBounds.Location.X + 10, e.RowBounds.Y + 4, 10, 10)
            For Each dr As DataRowView In dvStatus
                If dr("StatusValue").ToString.ToLower.Trim = BindingSource1(e.RowIndex)("JobStatus").ToString.ToLower.Trim Then
                    If Not dr.Row.IsNull("BackColour") Then
                        ' BackColour is read as a packed ARGB integer. A null BackColour leaves
                        ' the second dot undrawn.
                        br = New SolidBrush(Color.FromArgb(CInt(dr("BackColour"))))
                        e.Graphics.FillEllipse(br, e.RowBounds.Location.X + 23, e.RowBounds.Y + 4, 10, 10)
                    End If
                    ' Only the first matching status entry is used.
                    Exit For
                End If
            Next
        Catch ex As Exception
            '// Do nowt
        End Try
    End Sub


    ''' <summary>
    ''' Builds the HTML summary for clientId and closes the generator. If no HTML comes back it
    ''' stops with a message; otherwise it opens Emailer2 and fills in the subject, recipient and
    ''' body.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        '==========================================================
        'Send the latest summary of open vacancies to the client
        '==========================================================
        Dim s As EmailJobsSummary
        Dim html As String
        Dim form As Emailer2
        '==========================================================
        'Get the html version of vacancies to Send
        '==========================================================
        s = New EmailJobsSummary(clientId)
        html = s.ProcessVacancies()
        s.Close()
        If html Is Nothing Then
            MessageBox.Show("There are no vacancies/candidates to process or an error condition")
            Exit Sub
        End If
        '==========================================================
        'Set up the eMail
        '==========================================================
        form = RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer", Datasource)
        form.MailSubject("Weekly Update")
        form.Recipient(clientId)
        form.AddHTMLBody(html)
    End Sub
End Class
