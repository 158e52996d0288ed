''' <summary>
''' Shows the vacancies owned by one user, or by all users, filtered to current (status 0) or closed
''' (status 1), in a read-only grid over the active document's shared data object. The constructor
''' binds the form to that object and its DataSet. Load and every toolbar choice change sUser or
''' vacancyStatus and then call ShowListing, which first settles pending edits through SaveChanges,
''' then reloads and post-processes the Vacancies rows and binds a sorted DataView that
''' VacancyGridSet formats. Click, search, print and reassign handlers index dvVacancies with grid
''' row indexes, so the grid must stay bound to that view. CloseDown undoes the handler and style
''' subscriptions and must run before the form is discarded.
''' </summary>
Public Class ListVacancies
    ''' <summary>
    ''' Shared business object of the active document; the code treats its VacanciesTable and
    ''' dsData.Tables("Vacancies") as the same table, clearing through one and merging into the
    ''' other.
    ''' </summary>
    Dim Datasource As BusinessComponent
    Dim dsData As DataSet
    ''' <summary>
    ''' Prefix used in the SQL LIKE filters; an empty string matches every non-null user name, which
    ''' is how the all-vacancies view works.
    ''' </summary>
    Dim sUser As String
    Dim alConWidth As New ArrayList
    ''' <summary>
    ''' Rebuilt on every ShowListing; its row order, sorted and possibly filtered, is what grid row
    ''' indexes refer to.
    ''' </summary>
    Dim dvVacancies As DataView
    Dim vacancyStatus As Integer = 0 '0 = current vacancies 1 = closed vacancies
    ''' <summary>
    ''' Set by SaveChanges and read by ShowListing to decide whether to save before the table is
    ''' cleared.
    ''' </summary>
    Dim bSaveChanges As Boolean = False

    Sub New()
        InitializeComponent()

        ' Every later read, merge and save goes through this object and its DataSet, so the form
        ' cannot work without an active document.
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = Datasource.GetDataSet

        Datasource.RegisterForClose(Me)

    End Sub

    ''' <summary>
    ''' Checking the current-vacancies button matches the default vacancyStatus of 0, so toolbar
    ''' state and the first listing agree.
    ''' </summary>
    Private Sub ListVacancies_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then
            Style(RSObjectModel.Application.UIStyle)
        End If

        ' Removed again in CloseDown; otherwise the application would keep calling into this form
        ' after it closes.
        AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected

        ToolStripButton3.Checked = True
        sUser = RRdata.sLogInName
        ToolStripLabel2.Text = sUser
        ShowListing()

    End Sub

    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)
        Style(e.Data)
    End Sub

    Private Sub Style(ByVal Style As String)

        If Style.StartsWith("O") Then

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the listing for sUser and vacancyStatus; any failure other than a socket error is
    ''' only shown, leaving whatever the grid held before.
    ''' </summary>
    Private Sub ShowListing()
        Try
            ' A Cancel answer aborts the reload so the user's unsaved edits are not wiped by the
            ' Clear below.
            If Not SaveChanges() Then Exit Sub

            ' A Yes answer must be saved here, because the Clear below discards every row, edits
            ' included.
            If bSaveChanges Then Datasource.Save()

            Cursor.Current = Cursors.WaitCursor

            ' Clearing first stops rows from the previous user or status from surviving the merge.
            Datasource.VacanciesTable.Clear()
            ' Apostrophes are doubled so the name can sit inside the SQL literal; for sUser "ann"
            ' and status 0 the filter is UserName LIKE N'ann%' AND Status = 0, which also matches
            ' "anna".
            dsData.Merge(RRdata.DataServer.SelectFromTable("Vacancies", String.Format("UserName LIKE N'{0}%' AND Status = {1}", Replace(sUser, "'", "''"), vacancyStatus)))

            ' Vacancies where the user is second or third consultant are added only when the table
            ' has those columns; the table is renamed so Merge targets the same table, and with
            ' the primary key that Rows.Find relies on, a row returned by both queries becomes one
            ' row.
            If dsData.Tables("Vacancies").Columns.Contains("Username2") Then

                Dim dt1 As DataTable = RRdata.DataServer.SQLQuery(String.Format("Select * From Vacancies Where (UserName2 LIKE N'{0}%' OR Username3 Like N'{0}%') AND Status = {1}", Replace(sUser, "'", "''"), vacancyStatus))
                dt1.TableName = "Vacancies"
                dsData.Merge(dt1)
                dt1.Dispose()
            End If

            ' Makes the freshly loaded rows count as unchanged, so SaveChanges sees only real user
            ' edits.
            Datasource.VacanciesTable.AcceptChanges()

            If dvVacancies IsNot Nothing Then dvVacancies.Dispose()

            'apply team access rules
            If CType(RSObjectModel.Application.Settings, Settings).ApplyTeamRules Then
                ' Rows are collected first and removed after the loop, because removing from Rows
                ' while enumerating it would break the For Each; Rows.Remove drops a row outright,
                ' so nothing is left pending for a save.
                Dim dtV = dsData.Tables("Vacancies")
                Dim delRow As New List(Of DataRow)
                For Each row As DataRow In dtV.Rows
                    Dim al = row("AccessList").ToString
                    If RRdata.TeamAccessRules.AllowAccess(al) = False Then
                        delRow.Add(row)
                    End If
                Next
                If delRow.Count > 0 Then
                    For Each dr In delRow
                        dtV.Rows.Remove(dr)
                    Next
                End If
            End If

            ' Reuses the Segment column to hold display text for the salary range, e.g. Salary
            ' 25000, Salary1 30000 and Currency1 "£" give "£25000 - 30000", while 0 and 0 give an
            ' empty cell; a DBNull salary gives an empty part, so only two exact zeros blank the
            ' cell.
            For Each vacancyRow As DataRow In Datasource.VacanciesTable.Rows
                Dim s As String = vacancyRow.Item("Salary").ToString & " - " & vacancyRow.Item("Salary1").ToString
                If String.Equals(s, "0 - 0") Then
                    s = String.Empty
                Else
                    s = vacancyRow.Item("Currency1").ToString & s
                End If

                vacancyRow.Item("Segment") = s
                vacancyRow.EndEdit()
                ' Accepting each row keeps this display-only value from becoming a pending change
                ' that SaveChanges would offer to save.
                vacancyRow.AcceptChanges()
            Next

            ' The grid's row order follows this Company sort, and the click, search and reassign
            ' handlers index the view by grid row.
            dvVacancies = New DataView(Datasource.VacanciesTable)
            dvVacancies.Sort = "Company ASC"
            DataGridView1.DataSource = dvVacancies

            ' Runs after binding because the grid's columns are generated from the bound view.
            VacancyGridSet()

            Dim s1 As String = "current"
            If vacancyStatus = 1 Then s1 = "closed"
            ' For example "ann  12 current vacancies", counted from the view, so it reflects rows
            ' left after the team-rule removal.
            RSObjectModel.Application.ShowStatus(Me, sUser & "  " & dvVacancies.Count.ToString & " " & s1 & " vacancies")

        Catch x As System.Net.Sockets.SocketException
            ' Network failure is turned into NoDataException for the caller rather than shown here
            ' like other errors.
            Throw New NoDataException("Data Service not available")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Returns False only when the user cancels; True means the caller may reload, and bSaveChanges
    ''' says whether to save first. EndEdits runs first so edits still in progress count toward
    ''' HasChanges. With QueryOnClose off, dr stays Yes and changes are saved without asking.
    ''' </summary>
    Public Function SaveChanges() As Boolean


        Datasource.EndEdits()

        If Not dsData.HasChanges Then
            bSaveChanges = False
            Return True
        End If

        Dim dr As DialogResult = DialogResult.Yes
        If RSObjectModel.Application.Settings.QueryOnClose Then

            dr = MessageBox.Show("Do you want to save changes ?", "Recruit Studio", _
             MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        End If

        Select Case dr

            Case DialogResult.Cancel
                bSaveChanges = False
                Return False

            Case DialogResult.Yes
                bSaveChanges = True
                Return True

            Case DialogResult.No
                bSaveChanges = False
                Return True
        End Select


    End Function

    Private Sub DataGrid1_Resize(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Hides every generated column, then shows and labels a fixed set; a missing required column
    ''' throws, leaving the grid partly formatted and the error shown. Optional columns are checked
    ''' with Contains before use.
    ''' </summary>
    Private Sub VacancyGridSet()

        For Each c As DataGridViewColumn In DataGridView1.Columns
            c.Visible = False
        Next

        Try

            With DataGridView1
                .AllowUserToAddRows = False
                .ReadOnly = True
                .BackgroundColor = SystemColors.Window
                .BorderStyle = BorderStyle.None
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .EnableHeadersVisualStyles = False
                .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
                .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray


                .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
                .DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
                .DefaultCellStyle.SelectionBackColor = SystemColors.Highlight


                .BackgroundColor = Color.White

                .RowsDefaultCellStyle.BackColor = Color.White
                .RowsDefaultCellStyle.BackColor = Color.FromArgb(255, 244, 188)
                .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke

                .GridColor = Color.Gainsboro
                ' Makes the clipboard export in ToolStripButton9_Click include header text.
                .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells

            End With

            With DataGridView1
                .Columns("Company").Width = 65
                .Columns("Company").Visible = True
                .Columns("Company").DisplayIndex = 0

                .Columns("JobTitle").Width = 65
                .Columns("JobTitle").Visible = True
                .Columns("JobTitle").DisplayIndex = 1
                .Columns("JobTitle").HeaderText = "Position"

                .Columns("Segment").Width = 70
                .Columns("Segment").Visible = True
                .Columns("Segment").HeaderText = "Salary Offered"

                .Columns("DisplayName").Width = 65
                .Columns("DisplayName").Visible = True
                .Columns("DisplayName").HeaderText = "Client"

                .Columns("Sector").Width = 65
                .Columns("Sector").Visible = True

                .Columns("Location").Width = 65
                .Columns("Location").Visible = True

                .Columns("JobStatus").Width = 65
                .Columns("JobStatus").Visible = True
                .Columns("JobStatus").HeaderText = "Job Status"

                .Columns("VacancyId").Width = 65
                .Columns("VacancyId").Visible = True
                .Columns("VacancyId").HeaderText = "Vacancy No"

                If Datasource.VacanciesTable.Columns.Contains("UserReference") Then
                    .Columns("UserReference").Width = 65
                    .Columns("UserReference").Visible = True
                    If CType(RSObjectModel.Application.Settings, Settings).IsCoreCompany Then
                        .Columns("UserReference").HeaderText = "Priority"
                    Else
                        .Columns("UserReference").HeaderText = "User Ref"
                    End If

                End If

                If Datasource.VacanciesTable.Columns.Contains("ProgressStage") Then
                    .Columns("ProgressStage").Visible = True
                    .Columns("ProgressStage").Width = 65

                End If
                If Datasource.VacanciesTable.Columns.Contains("PaymentTerms") Then
                    .Columns("PaymentTerms").Visible = True
                    .Columns("PaymentTerms").Width = 65
                    .Columns("PaymentTerms").HeaderText = "Fee Amount"

                End If
                .Columns("Username").Width = 65
                .Columns("Username").Visible = True
                .Columns("Username").HeaderText = "Owner"

                ' Username3 is assumed to exist whenever Username2 does, matching the ShowListing
                ' query that reads both.
                If Datasource.VacanciesTable.Columns.Contains("Username2") Then
                    .Columns("Username2").Visible = True
                    .Columns("Username3").Visible = True
                    .Columns("Username2").Width = 65
                    .Columns("Username2").HeaderText = "Consultant2"
                    .Columns("Username2").DisplayIndex = 6
                    .Columns("Username3").Width = 65
                    .Columns("Username3").HeaderText = "Consultant3"

                End If

                .Columns("RegDate").Width = 65
                .Columns("RegDate").Visible = True
                .Columns("RegDate").HeaderText = "Entered"

                .Columns("Postcode").Visible = False

            End With

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the selected vacancy's log items into the shared DataSet, then tells the data object
    ''' which vacancy and contact are current; an empty string is passed when the row has no contact
    ''' or FindContact cannot locate it.
    ''' </summary>
    Private Sub DataGridView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        Dim iRow As Integer

        If Me.DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        iRow = Me.DataGridView1.SelectedRows(0).Index
        If iRow < 0 Then Exit Sub

        Dim dtLog As DataTable = RRdata.DataServer.SelectFromTable("LogItems", String.Format("ItemId = '{0}'", Replace(dvVacancies(iRow).Item("JobNumber").ToString, "'", "''")))
        ' Accepting before the merge keeps the merged log rows from showing up as unsaved changes.
        dtLog.AcceptChanges()
        dsData.Merge(dtLog)
        dtLog.Dispose()

        Datasource.VacancyClicked(dvVacancies(iRow).Item("JobNumber"))

        If Not dvVacancies(iRow).Row.IsNull("ContactId") Then

            If Datasource.FindContact(dvVacancies(iRow).Item("ContactId")) Is Nothing Then
                Datasource.ContactClicked("")
                Exit Sub
            End If

            Datasource.ContactClicked(dvVacancies(iRow).Item("ContactId"))

        Else
            Datasource.ContactClicked("")
        End If

    End Sub

    ''' <summary>
    ''' Opens the vacancy form for the selected row, passing its company and job number.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick

        Try

            If Me.DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            Dim iRow As Integer = Me.DataGridView1.SelectedRows(0).Index
            If iRow < 0 Then Exit Sub

            RRdata.DisplayForms.ShowForm(GetType(Vacancy3), dvVacancies(iRow).Item("Company").ToString, dvVacancies(iRow).Item("JobNumber").ToString)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        DataGridView1.SelectAll()
    End Sub

    ''' <summary>
    ''' Fills the third context-menu item with one sub-item per user, only once (the Count check
    ''' prevents duplicates on later popups) and only when the user record allows menu access; any
    ''' error just leaves the menu as it is.
    ''' </summary>
    Private Sub ContextMenu2_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu2.Popup

        Try

            If Not CType(RSObjectModel.Application.Factory.GetUserRecord(), DataRow)("AllowMenuAccess") Then Exit Sub

            Dim menuitem As MenuItem = ContextMenu2.MenuItems(2)
            If menuitem.MenuItems.Count <> 0 Then Exit Sub

            For Each c As DataRowView In RRdata.menuSource.Users
                menuitem.MenuItems.Add(CStr(c.Item("UserName")), AddressOf RSUsers_Click)
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Reassigns the owner of every selected vacancy to the clicked user-name item's text. Column 0
    ''' of the view is used as the key for Rows.Find. If the save prompt is declined, the changes
    ''' stay pending, so ShowListing's SaveChanges deals with them again before reloading.
    ''' </summary>
    Protected Sub RSUsers_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim al As New ArrayList
        Dim x As Integer
        Try

            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                al.Add(dvVacancies(row.Index)(0))
            Next

            If al.Count = 0 Then Exit Sub

            For x = 0 To al.Count - 1
                Me.Datasource.VacanciesTable.Rows.Find(al(x)).Item("UserName") = sender.text
            Next


            If dsData.HasChanges Then
                If MessageBox.Show("Do you want to save these changes ?", _
                                    "Change User Name", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Dim dsSave As DataSet = dsData.GetChanges
                    RRdata.DataSave.SaveData(dsSave)
                    ' Accepting only after SaveData succeeds keeps the shared DataSet from
                    ' reporting these rows as changed again.
                    dsData.AcceptChanges()
                    dsSave.Dispose()
                End If
                ShowListing()
            End If

        Catch x1 As System.Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try


    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click

        Try
            ' Restricts the current view to vacancies entered today ({1} is today's date); the
            ' filter is lost on the next ShowListing, which builds a new view, and a failing
            ' filter leaves the view unchanged.
            dvVacancies.RowFilter = String.Format("RegDate >= '{1} 00:00:00' AND RegDate <= '{1} 23:59:59'  AND Status = {0}", vacancyStatus, Date.Today.ToString("dd MMM yyyy"))
        Catch

        End Try

    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click

        Try

            ' Shows vacancies entered from the start of the day ten days ago ({2}) up to the end
            ' of today ({1}), with {0} the current status.
            dvVacancies.RowFilter = String.Format("RegDate >= '{2}' AND RegDate < '{1} 23:59:59'  AND Status = {0}", vacancyStatus, Date.Today.ToString("dd MMM yyyy"), Date.Today.Subtract(New TimeSpan(10, 0, 0, 0)).ToString("dd MMM yyyy"))
        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Returns the listing to the logged-in user's own vacancies.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        sUser = RSObjectModel.Application.LoginName
        ToolStripLabel2.Text = RSObjectModel.Application.LoginName
        ShowListing()
    End Sub

    ''' <summary>
    ''' Empties the search box each time it gains focus, so every search starts fresh.
    ''' </summary>
    Private Sub ToolStripTextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripTextBox1.GotFocus
        ToolStripTextBox1.Text = ""
        ToolStripTextBox1.Focus()
    End Sub

    ''' <summary>
    ''' On Enter, walks the view for the first company starting with the typed text, ignoring case;
    ''' nStartPos ends at Count when nothing matches. For companies Acme, Beta, Bold and text "bo",
    ''' nStartPos is 2, that row is selected, and the click handler loads its details.
    ''' </summary>
    Private Sub ToolStripTextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStripTextBox1.KeyDown
        Dim nStartPos As Integer = 0

        If e.KeyCode = Keys.Enter Then

            If ToolStripTextBox1.Text <> "" Then

                For Each row As DataRowView In dvVacancies
                    If row.Item("Company").ToString.ToLower.StartsWith(ToolStripTextBox1.Text.ToLower) Then
                        Exit For
                    End If
                    nStartPos += 1
                Next

                If nStartPos <= dvVacancies.Count - 1 Then
                    DataGridView1.ClearSelection()
                    DataGridView1.Rows(nStartPos).Selected = True
                    DataGridView1_Click(Me, Nothing)
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' A cancelled dialog leaves the current user and listing untouched.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        Dim frmUsers As New UsersExplorer
        Dim dr As DialogResult = frmUsers.ShowDialog

        If dr = DialogResult.Cancel Then
            frmUsers.Dispose()
            Exit Sub
        End If

        sUser = frmUsers.SelectedUser

        ToolStripLabel2.Text = frmUsers.SelectedUser
        frmUsers.Dispose()
        ShowListing()
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' The empty user makes ShowListing list vacancies of every user for the current status.
        ClearButtons(ToolStripButton2)
        sUser = ""
        ToolStripLabel2.Text = "All Vacancies"
        ShowListing()
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Unchecks every other button, including the user buttons, and marks this one as the
        ' active status.
        ClearButtons(ToolStripButton3)
        ToolStripButton3.Checked = True
        vacancyStatus = 0
        ShowListing()
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ClearButtons(ToolStripButton4)
        ToolStripButton4.Checked = True
        vacancyStatus = 1
        ShowListing()
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ContextMenu3.Show(ToolStrip1, New Point(390, 20))
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        ContextMenu2.Show(ToolStrip1, New Point(490, 20))
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        ' For that group, only administrators may print. The report reads dvVacancies, so the
        ' current sort and any date filter are printed, and the column layout depends on
        ' IsCoreCompany.
        If CType(RSObjectModel.Application.Settings, Settings).IsDradeLioGroup AndAlso Not CType(RSObjectModel.Application.Settings, Settings).IsAdministrator() Then
            MessageBox.Show("Only an Administrator can print the Vacancies list")
            Exit Sub
        End If

        Dim rpt As vbReport.ReportDocument = Nothing
        Try
            rpt = New vbReport.ReportDocument
            With rpt

                .DefaultPageSettings.Landscape = True
                .SubTitleRight = Date.Today.ToShortDateString
                .FooterLeft = "Recruit Studio"
                .Font = New Font("Ariel", 10)
                .SubTitleLeft = sUser
                .AutoDiscover = False
                .DataSource = dvVacancies

            End With

            With rpt
                .Title = "Vacancies"

                .Columns.Add("Company", 0)

                If Not CType(RSObjectModel.Application.Settings, Settings).IsCoreCompany Then
                    .Columns.Add("Vacancy", "JobTitle", 175)
                    .Columns.Add("Client", "DisplayName", 305)
                    .Columns.Add("Location", 425)
                    .Columns.Add("Type", "PermanentJob", 545)
                    .Columns.Add("Status", "JobStatus", 675)
                    .Columns.Add("My Ref", "VacancyId", 745)
                    .Columns.Add("User", "UserName", 865)
                Else
                    .Columns.Add("Vacancy", "JobTitle", 225)
                    .Columns.Add("Client", "DisplayName", 400)
                    .Columns.Add("Location", 550)
                    .Columns.Add("Consultant", "UserName", 650)
                End If

            End With


            Using dlg As New PrintPreviewDialog
                dlg.Document = rpt
                dlg.WindowState = FormWindowState.Maximized
                dlg.ShowDialog()
            End Using
            ' Disposed after the preview closes; the Catch disposes it too, so an error in setup
            ' or preview does not keep it alive.
            rpt.Dispose()

        Catch
            If rpt IsNot Nothing Then rpt.Dispose()
            System.Windows.Forms.MessageBox.Show("Error in printing")
        End Try
    End Sub

    ''' <summary>
    ''' Unchecks every toolbar button except sender; callers then check their own button if it
    ''' should stay checked.
    ''' </summary>
    Private Sub ClearButtons(ByRef sender As Object)
        Dim tlbItem As ToolStripItem
        For Each tlbItem In ToolStrip1.Items
            If tlbItem IsNot sender AndAlso TypeOf tlbItem Is ToolStripButton Then
                CType(tlbItem, ToolStripButton).Checked = False
            End If
        Next


    End Sub

    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        ' Saving is left to whatever handles SaveData; this form does not save here.
        RaiseEvent SaveData()
    End Sub
    Public Event SaveData()

    ''' <summary>
    ''' Detaches the toolbar and application handlers, disposes the view and toolbar, and drops the
    ''' data object, so the form must not be refreshed after this call.
    ''' </summary>
    Public Sub CloseDown()
        RemoveHandler ToolStripButton1.Click, AddressOf ToolStripButton1_Click
        RemoveHandler ToolStripButton2.Click, AddressOf ToolStripButton2_Click
        RemoveHandler ToolStripButton3.Click, AddressOf ToolStripButton3_Click
        RemoveHandler ToolStripButton4.Click, AddressOf ToolStripButton4_Click
        RemoveHandler ToolStripButton5.Click, AddressOf ToolStripButton5_Click
        RemoveHandler ToolStripButton6.Click, AddressOf ToolStripButton6_Click
        RemoveHandler ToolStripButton7.Click, AddressOf ToolStripButton7_Click
        RemoveHandler ToolStripButton8.Click, AddressOf ToolStripButton8_Click

        If dvVacancies IsNot Nothing Then dvVacancies.Dispose()
        RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected

        ToolStrip1.Dispose()
        Datasource = Nothing
        Me.Close()
    End Sub

    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        ' Copies every row with its header text to the clipboard; DataGridView copies only visible
        ' columns, so hidden fields are left out. The selection is cleared afterwards.
        Me.DataGridView1.SelectAll()
        Clipboard.SetDataObject(Me.DataGridView1.GetClipboardContent)
        Me.DataGridView1.ClearSelection()
        MessageBox.Show("Please paste into Excel")
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        ' Opens a separate open-vacancies summary spreadsheet, independent of this grid's data.
        Dim summary As New OpenVacanciesSummary
        summary.ShowSpreadsheet()
    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        Dim summary As New ClosedVacanciesSummary
        summary.ShowSpreadsheet()
    End Sub
End Class
