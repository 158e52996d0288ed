''' <summary>
''' Lists placements in a grid filtered by consultant and registration date, and lets the user build
''' a new placement by dropping contacts and vacancies onto group boxes. Load fills the shared
''' DataSet dsData through RRdata and repairs missing RegDate values, then GetData loads Placements
''' and binds BindingSource1 to the grid and, when consolidated notes are on, BindingSource2 to
''' Notes. The drop and date-picker handlers store the new placement's parts in fields that
''' Button15_Click reads to add the row, write journal and log entries, save and reload it. Other
''' edits and deletions stay in dsData until a drop-to-invoice on the grid or CloseQuery saves them
''' through Datasource.
''' </summary>
Public Class Placements2
    ''' <summary>
    ''' Wraps dsData once Load assigns it, and serves contact and vacancy lookups, journal and log
    ''' entries, and saving for the whole form.
    ''' </summary>
    Private Datasource As New BusinessComponent
    Private dsData As DataSet
    Private BindingSource2 As BindingSource
    Private dtCandNo As DataTable
    ''' <summary>
    ''' Maps each grid column name to its visibility, built from the grid on first use and shared by
    ''' SelectColumns and the column chooser; reset to Nothing when the saved settings cannot be
    ''' applied.
    ''' </summary>
    Private listOfColumns As Dictionary(Of String, Boolean)
    Private billableSalary As Integer
    Private invoiceTotal As Integer
    ''' <summary>
    ''' These three ids are filled by the group box drops, read by Button15_Click and reset to empty
    ''' by ToolStripButton1_Click; an empty string means nothing has been dropped.
    ''' </summary>
    Private newPlacementCandId As String
    Private newPlacementClientId As String
    Private newPlacementJobNumber As String
    ''' <summary>
    ''' Copied from CheckBox1 when a placement is saved; when True the details dialog opens for the
    ''' new row.
    ''' </summary>
    Private showDetailsOnSave As Boolean = False
    ''' <summary>
    ''' Both stay at Date.MinValue, which equals Nothing, until a picker changes, so Button15_Click
    ''' can tell an unset date and leave the column empty.
    ''' </summary>
    Private startDate As Date
    Private placedDate As Date
    ''' <summary>
    ''' The default range covers every RegDate from the start of 2000 to the end of next year;
    ''' ToolStripButton2 and ToolStripButton12 restore exactly these values.
    ''' </summary>
    Private fromDate As Date = New Date(2000, 1, 1)
    Private toDate As Date = New Date(Date.Today.Year + 1, 12, 31)
    ''' <summary>
    ''' True when the Placements table has OfferAgreedDate; the Excel export refuses to run without
    ''' it.
    ''' </summary>
    Private hasDates As Boolean
    
    Private Sub Placements2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim tableList As ArrayList = New ArrayList From {"Placements", "Contacts", "Vacancies", "Notes", "LogItems", "Journal"}
        ' The sub-dataset must exist before Datasource and the document's DataObject are pointed
        ' at it, because every later step reads dsData.
        dsData = RRdata.DataProperties.GetSubDataSet(tableList)
        Datasource.SetDataset = dsData
        RSObjectModel.Application.ActiveDocument.DataObject = Datasource
        SplitContainer1.Panel1MinSize = 0
        ' The new-placement panel starts hidden; ToolStripButton1 opens it and Button15 or
        ' Button16 collapses it again.
        SplitContainer1.Panel1Collapsed = True
        For Each dr As DataRowView In RRdata.menuSource.Users
            ' Column 1 of each user row fills the consultant list; the login name is then shown as
            ' the default filter.
            ToolStripComboBox1.Items.Add(dr(1))
        Next
        ToolStripComboBox1.Text = RRdata.sLogInName
        With DataGridView1
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable

            .RowsDefaultCellStyle.BackColor = SystemColors.Window

            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point, 0)
            .RowHeadersVisible = True
            .ColumnHeadersVisible = True
            .AutoGenerateColumns = True
            .AllowUserToAddRows = False
            ' The grid is read-only, so all edits go through the data rows and BindingSource1
            ' rather than cell editing.
            .ReadOnly = True
            .AllowUserToDeleteRows = False
            .AutoResizeColumns()
            .MultiSelect = True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .ClearSelection()
        End With
        ' Copying to the clipboard stays disabled unless the logged-in user's row has AllowExport
        ' set; ToolStripButton8 checks this same mode as its permission test.
        If CBool(RSObjectModel.Application.CustomTables.Tables("Users").Rows.Find(RRdata.userId)("AllowExport")) Then
            DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        End If

        If Not RSObjectModel.Application.Settings.IsManager Then ToolStripButton4.Visible = False
        GroupBox1.AllowDrop = True
        GroupBox2.AllowDrop = True
        GroupBox3.AllowDrop = True
        ' When settings row 237 exists and the user is not an administrator, the delete, export,
        ' clipboard and fifth toolbar buttons are hidden.
        If RRdata.dtSettings.Select.Count(Function(p) p("Id") = 237) > 0 And Not RSObjectModel.Application.Settings.IsAdministrator Then
            ToolStripButton3.Visible = False
            ToolStripButton4.Visible = False
            ToolStripButton8.Visible = False
            ToolStripButton5.Visible = False

        End If

        If RRdata.PersonalViewsOnly Then
            ToolStripButton2.Enabled = False
            ToolStripComboBox1.Enabled = False
        End If
        ' Null RegDate values are filled on the server first, so the rows GetData loads can be
        ' sorted and date-filtered.
        FixRegDate()

        GetData()
        AddHandler ToolStripComboBox1.SelectedIndexChanged, AddressOf ToolStripComboBox1_SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Loads every placement with candidate and client emails, binds it sorted newest first and
    ''' filtered to the consultant in the combo, then sets up notes and column visibility.
    ''' </summary>
    Private Sub GetData()
        Dim sFromDate As String = fromDate.ToString("yyyy-MM-dd")
        Dim sToDate As String = toDate.ToString("yyyy-MM-dd")
        Dim strSQL = "Select Placements.*, Contacts.Email AS CandEmail, Contacts_1.Email AS ClientEmail, Contacts.CandidateRef As CandidateNo
                                        From Placements INNER JOIN Contacts ON Placements.ContactId = Contacts.ContactId INNER JOIN 
                                        Contacts AS Contacts_1 ON Placements.ClientId = Contacts_1.ContactId Order by RegDate"

        Dim dt As DataTable = RRdata.DataServer.SQLQuery(strSQL)
        dt.TableName = "Placements"
        ' The joined rows merge into the existing Placements table with preserveChanges False, so
        ' server values overwrite local ones; the CandEmail, ClientEmail and CandidateNo columns
        ' are added to the schema here.
        dsData.Tables("Placements").Merge(dt, False, MissingSchemaAction.Add)
        dt.Dispose()
        Dim result As DataTable = RRdata.DataServer.SQLQuery("Select * FROM Placements")
        result.TableName = "Placements"
        ' A second merge with the plain table brings in any Placements column the join did not
        ' supply; AcceptChanges then leaves every loaded row Unchanged so HasChanges reflects only
        ' later edits.
        dsData.Merge(result, False, MissingSchemaAction.Add)
        dsData.Tables("Placements").AcceptChanges()
        result.Dispose()
        If dsData.Tables("Placements").Columns.Contains("OfferAgreedDate") Then
            hasDates = True
        Else
            hasDates = False
        End If
        BindingSource1.DataSource = dsData
        BindingSource1.DataMember = "Placements"
        ' Quotes are doubled for the filter expression, so a consultant named O'Brien gives
        ' Username = 'O''Brien'.
        BindingSource1.Filter = $"Username = '{ToolStripComboBox1.Text.Replace("'", "''")}'"
        DataGridView1.DataSource = BindingSource1
        BindingSource1.Sort = "RegDate DESC"
        ' Selecting row 0 only when rows exist avoids an out-of-range index on an empty filter.
        If BindingSource1.Count > 0 Then DataGridView1.Rows(0).Selected = True
        RSObjectModel.Application.ShowStatus(Me, DataGridView1.Rows.Count.ToString + " Placements. Double click a row to show details")

        ' Notes are bound only when the schema has NotesId and ConsolidatedNotes is on; otherwise
        ' BindingSource2 stays Nothing and RefreshPlacement and GetNotes skip the notes work.
        If Not dsData.Tables("Placements").Columns.Contains("NotesId") Or Not RSObjectModel.Application.Settings.ConsolidatedNotes Then
            BindingSource2 = Nothing
        Else
            If dsData.Tables("Placements").Columns.Contains("NotesId") Then
                BindingSource2 = New BindingSource With {
                .DataSource = dsData,
                .DataMember = "Notes"
                }
                If BindingSource1.Count > 0 Then
                    If Not String.IsNullOrEmpty(BindingSource1.Current("NotesId").ToString) Then
                        ' Moves the notes binding to the note of the current placement; a current
                        ' placement with no NotesId drops the notes binding instead.
                        BindingSource2.Position = BindingSource2.Find("NotesId", BindingSource1.Current("NotesId").ToString)
                    Else
                        BindingSource2 = Nothing
                    End If
                End If
            End If
        End If
        ' SetColumns must run before SelectColumns, because SelectColumns snapshots the visibility
        ' SetColumns leaves as its defaults before applying the saved file.
        SetColumns()
        SelectColumns()
    End Sub
    ''' <summary>
    ''' Applies per-user column visibility stored in My
    ''' Documents\RSFormSettings\PlacementColumns.txt, one "name,value" line per column.
    ''' </summary>
    Private Sub SelectColumns()
        Dim sFilename As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments + "\RSFormSettings\PlacementColumns.txt"
        Try
            If listOfColumns Is Nothing Then
                listOfColumns = New Dictionary(Of String, Boolean)
                For Each column As DataGridViewColumn In DataGridView1.Columns
                    listOfColumns.Add(column.Name, column.Visible)
                Next
            End If
            If IO.File.Exists(sFilename) Then
                Dim fileReader As IO.FileStream = New IO.FileStream(sFilename, IO.FileMode.Open, IO.FileAccess.Read)
                Dim sr As New IO.StreamReader(fileReader)

                Dim textLine As String = sr.ReadLine()
                ' Reading stops at the first empty line or end of file; lines without exactly one
                ' comma are skipped.
                While (Not (String.IsNullOrEmpty(textLine)))
                    Dim isVisible As Boolean = False
                    Dim parts As String() = textLine.Split(","c)
                    If parts.Length = 2 Then
                        ' Any value starting with "T" shows the column and anything else hides it,
                        ' so "True" and "T" both count as visible.
                        If parts(1).ToString.StartsWith("T") Then isVisible = True
                        listOfColumns(parts(0)) = isVisible
                    End If

                    textLine = sr.ReadLine()
                End While
                sr.Close()
                sr.Dispose()
                fileReader.Close()
                fileReader.Dispose()
                For Each mykvp As KeyValuePair(Of String, Boolean) In listOfColumns
                    ' A name in the file that the grid does not have makes this lookup throw,
                    ' which sends control to the Catch below.
                    DataGridView1.Columns(mykvp.Key).Visible = mykvp.Value
                Next

                DataGridView1.Refresh()

            End If

        Catch ex As Exception
            MessageBox.Show("There was an error reading your column settings - please select columns again")
            ' On any failure the file is deleted and the dictionary cleared, so the next load
            ' falls back to the SetColumns defaults.
            If IO.File.Exists(sFilename) Then IO.File.Delete(sFilename)
            If Not listOfColumns Is Nothing Then listOfColumns = Nothing
        End Try


    End Sub
    Private Sub SetColumns()
        ' The empty Catch means a missing column stops the remaining steps silently and leaves the
        ' grid with whatever was set so far.
        Try
            For Each column As DataGridViewColumn In DataGridView1.Columns
                column.Visible = False
            Next
            With DataGridView1
                .Columns("DisplayName").Visible = True
                .Columns("ClientName").Visible = True
                .Columns("Position").Visible = True
                .Columns("Company").Visible = True
                .Columns("StartDate").Visible = True
                .Columns("Username").Visible = True
                .Columns("Sector").Visible = True
                .Columns("DisplayName").DisplayIndex = 0
                .Columns("Position").DisplayIndex = 1
                .Columns("Company").DisplayIndex = 2
                .Columns("DisplayName").HeaderText = "Candidate"
                .Columns("Username").HeaderText = "Consultant"
                .Columns("ClientName").HeaderText = "Client"
                .Columns("StartDate").HeaderText = "Start Date"

            End With
            If dsData.Tables("Placements").Columns.Contains("Invoiced") Then
                DataGridView1.Columns("Invoiced").Visible = True
            End If

            If dsData.Tables("Placements").Columns.Contains("Location") Then
                ' Location and Discipline are hidden together whenever Location exists, so
                ' Discipline is expected whenever Location is present.
                DataGridView1.Columns("Location").Visible = False
                DataGridView1.Columns("Discipline").Visible = False
            End If

            With DataGridView1
                .Columns("StartDate").DefaultCellStyle.Format = "dd MMM yyyy"
                ' Sector is shown above and then hidden here, so it ends up hidden.
                .Columns("Sector").Visible = False
                .Columns("Company").HeaderText = "Client Company"
                .ClearSelection()

            End With
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Refilters on the chosen consultant and the current date range, and unchecks the
    ''' new-placement button.
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        BindingSource1.EndEdit()
        ToolStripButton1.Checked = False
        Dim sFromDate As String = fromDate.ToString("yyyy-MM-dd")
        ' The end date gets the time 23:59:59 so the whole last day is included; a toDate of 31
        ' December becomes 31 December 23:59:59.
        Dim sToDate As String = toDate.ToString("yyyy-MM-ddT23:59:59")

        ' The ISO date strings compare against the RegDate column inside the DataView filter.
        BindingSource1.Filter = $"Username = '{ToolStripComboBox1.Text.Replace("'", "''")}' and RegDate>='{sFromDate}' and RegDate<= '{sToDate}'"
        DataGridView1.Focus()
        RSObjectModel.Application.ShowStatus(Me, DataGridView1.Rows.Count.ToString + " Placements. Double click a row to show details")
    End Sub
    ''' <summary>
    ''' Opens the column chooser on the shared dictionary and applies whatever visibility it holds
    ''' when the dialog closes.
    ''' </summary>
    Private Sub ToolStripButton7_Click(sender As Object, e As EventArgs) Handles ToolStripButton7.Click
        If listOfColumns Is Nothing Then
            listOfColumns = New Dictionary(Of String, Boolean)
            For Each column As DataGridViewColumn In DataGridView1.Columns
                listOfColumns.Add(column.Name, column.Visible)
            Next
        End If
        ' Filename tells the dialog which settings file to write, the same file SelectColumns
        ' reads.
        Dim dlg = New SelectCols(listOfColumns) With {.Filename = "PlacementColumns.txt"}
        dlg.ShowDialog()
        dlg.Dispose()
        For Each mykvp As KeyValuePair(Of String, Boolean) In listOfColumns
            DataGridView1.Columns(mykvp.Key).Visible = mykvp.Value
        Next

        DataGridView1.Refresh()
    End Sub
    Private Sub ToolStripButton6_Click(sender As Object, e As EventArgs) Handles ToolStripButton6.Click
        DataGridView1.SelectAll()
    End Sub
    Private Sub DataGridView1_DragEnter(sender As Object, e As DragEventArgs) Handles DataGridView1.DragEnter
        e.Effect = DragDropEffects.All
    End Sub
    ''' <summary>
    ''' A comma-separated drop whose first field is "23" takes the second field as a file id and
    ''' hands the selected placement and that file to the Invoicing add-in.
    ''' </summary>
    Private Sub DataGridView1_DragDrop(sender As Object, e As DragEventArgs) Handles DataGridView1.DragDrop
        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            ' The row index is taken before any save or menu click, so later steps still address
            ' the placement that was selected when the drop happened.
            Dim rowid As Integer = DataGridView1.SelectedRows.Item(0).Index
            Dim obj As DataObject = e.Data
            If obj.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
                Dim parts() As String = obj.GetData(DataFormats.CommaSeparatedValue, False).split(",")

                Dim filename As String
                Select Case parts(0)
                    Case "23"
                        filename = RRdata.FileServer.ToTempFile(parts(1))
                        ' ToTempFile returning Nothing ends the drop with no changes made.
                        If filename Is Nothing Then Exit Sub
                        Dim item As RSObjectModel.MainMenuItem = Nothing
                        For Each menuItem As RSObjectModel.MainMenuItem In RSObjectModel.Application.MainMenuItems
                            If menuItem.Name = "Invoicing" Then
                                item = menuItem
                                Exit For
                            End If
                        Next
                        BindingSource1.EndEdit()
                        If dsData.HasChanges Then
                            ' MakeLogs runs before Save because it chooses rows by their Added or
                            ' Modified state.
                            MakeLogs()
                            Datasource.Save()
                        End If
                        If item Is Nothing Then
                            MessageBox.Show("The Invoicing Add In is not installed")
                            Exit Sub

                        End If
                        ' The add-in's menu item is clicked first, then its invoicer object is
                        ' fetched from the factory.
                        item.Click(Nothing)
                        Dim info As Object = RSObjectModel.Application.Factory.Invoicer
                        ' if MErge Data, moves to next record, hence below paramaerer must be 
                        Dim PlacementId As String = BindingSource1.Item(rowid).Item(0)
                        If dsData.Tables("Placements").Columns.Contains("Invoiced") Then
                            BindingSource1.Item(rowid).Item("Invoiced") = True
                            BindingSource1.EndEdit()
                        End If
                        If dsData.Tables("Placements").Columns.Contains("BillableSalary") Then
                            ' Null amounts become 0 in the bound row before formatting, so the
                            ' CDec calls below always have a number.
                            If IsDBNull(BindingSource1.Item(rowid).Item("BillableSalary")) Then BindingSource1.Item(rowid).Item("BillableSalary") = 0.0
                            If IsDBNull(BindingSource1.Item(rowid).Item("InvoiceTotal")) Then BindingSource1.Item(rowid).Item("InvoiceTotal") = 0.0
                            Dim sql As String = "Update Placements Set Salary = '{0}', InvoiceAmount='{1}' Where PlacementId='{2}'"
                            ' Amounts are written with "N2", two decimals in the current culture;
                            ' under en-US 45000 becomes "45,000.00".
                            Dim updateSql As String = String.Format(sql, CDec(BindingSource1.Item(rowid).Item("BillableSalary")).ToString("N2"), CDec(BindingSource1.Item(rowid).Item("InvoiceTotal")).ToString("N2"), PlacementId.Replace("'", "''"))
                            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(updateSql)
                        End If


                        ' Called late-bound on the invoicer object with the placement id and the
                        ' temporary file.
                        info.CreateInvoice(PlacementId, filename)

                End Select

            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)

        End Try

    End Sub
    ''' <summary>
    ''' For each new or changed placement, records the journal entry and logs, and copies a numeric
    ''' Salary to the candidate's starting and current salary.
    ''' </summary>
    Private Sub MakeLogs()
        ' The same {0} fills both salary columns; the value is inserted unquoted, so only rows
        ' where IsNumeric passes are used.
        Dim sql As String = "Update Candidates Set StartingSalary = {0}, CurrentSalary = {0} Where ContactId = '{1}'"
        For Each dr As DataRow In dsData.Tables("Placements").Rows
            If dr.RowState = DataRowState.Added Then
                ' Only rows in Added state get a journal entry and logs, so the rows must not have
                ' been accepted yet.
                Datasource.AddJournalEntry(RRdata.JournalEvent.Placement, dr.Item(0), dr.Item("DisplayName"), dr.Item("Company"))
                Addlogs(dr)
            End If
            If dr.RowState = DataRowState.Added Or dr.RowState = DataRowState.Modified Then
                If (Not dr.IsNull("Salary")) AndAlso IsNumeric(dr("Salary")) Then
                    Dim tSql As String = String.Format(sql, dr("Salary").ToString, dr("ContactId").ToString.Replace("'", "''"))
                    RSObjectModel.Application.DataService.Datasave.SQLNonQuery(tSql)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes one log on the candidate, one on the client (with the CompanyId) and, when a vacancy
    ''' is linked, one on the vacancy.
    ''' </summary>
    Private Sub Addlogs(ByRef dr As DataRow)
        ' The empty Catch means a missing column skips the remaining logs without any message.
        Try
            Dim candName As String = dr("CandFirstName").ToString + " " + dr("CandLastName").ToString

            Datasource.CreateLog(0, dr("ContactId").ToString, "Candidate placed at " + dr("Company").ToString + " position of " + dr("Position").ToString, "", 1, Date.Now, "")
            Datasource.CreateLog(0, dr("ClientId").ToString, candName + " placed at " + dr("Company").ToString + " position of " + dr("Position").ToString, "", 1, Date.Now, dr("CompanyId").ToString)
            If dr("VacancyId").ToString <> "" Then
                Datasource.CreateLog(1, dr("VacancyId").ToString, candName + " placed at " + dr("Company").ToString + " position of " + dr("Position").ToString, "", 1, Date.Now, "")

            End If
        Catch ex As Exception

        End Try

    End Sub
    Private Sub Panel1_DragEnter(sender As Object, e As DragEventArgs) Handles GroupBox1.DragEnter, GroupBox2.DragEnter, GroupBox3.DragEnter
        e.Effect = DragDropEffects.All
    End Sub

    ''' <summary>
    ''' Handles drops on all three group boxes: a contact or vacancy id in a comma-separated payload
    ''' fills the new-placement fields.
    ''' </summary>
    Private Sub GroupBox1_DragDrop(sender As Object, e As DragEventArgs) Handles GroupBox1.DragDrop, GroupBox2.DragDrop, GroupBox3.DragDrop
        Dim obj As DataObject = e.Data
        If obj.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
            Dim parts() As String = obj.GetData(DataFormats.CommaSeparatedValue, False).split(",")
            Dim dr As DataRow
            Select Case parts(0)
                Case "0" ' User has dropped a contact in
                    dr = Datasource.FindContact(parts(1))
                    If dr Is Nothing Then
                        Exit Sub
                    Else
                        ' A contact whose second column is 1 fills the client fields and client
                        ' id; 2 fills the candidate fields, candidate id and CandidateRef; any
                        ' other value is ignored.
                        Select Case dr.Item(1)
                            Case 1
                                TextBox3.Text = dr.Item("DisplayName").ToString
                                TextBox4.Text = dr.Item("Company").ToString
                                TextBox15.Text = dr.Item("Sector").ToString
                                newPlacementClientId = dr.Item("ContactId").ToString

                            Case 2
                                newPlacementCandId = dr.Item("ContactId").ToString
                                TextBox1.Text = dr.Item("DisplayName").ToString
                                TextBox29.Text = dr.Item("Company").ToString
                                TextBox27.Text = RRdata.DataServer.GetItem("Contacts", dr.Item("ContactId").ToString, "CandidateRef")

                        End Select

                    End If
                Case "1" ' User has dropped a vacancy in.
                    ' A dropped vacancy also sets the client id and client fields, replacing any
                    ' client dropped before it.
                    dr = Datasource.FindVacancy(parts(1).ToString)
                    If dr Is Nothing Then
                        Exit Sub
                    Else
                        newPlacementJobNumber = dr.Item(0).ToString
                        newPlacementClientId = dr.Item("ContactId").ToString
                        TextBox3.Text = dr.Item("DisplayName").ToString
                        TextBox4.Text = dr.Item("Company").ToString
                        TextBox5.Text = dr.Item("JobTitle").ToString
                        TextBox15.Text = dr.Item("Sector").ToString
                    End If

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Opens the new-placement panel and clears every field and stored id so nothing from an
    ''' earlier entry is carried into the next save.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        showDetailsOnSave = False
        SplitContainer1.Panel1Collapsed = False
        SplitContainer1.SplitterDistance = 330
        TextBox1.Clear()
        TextBox16.Clear()
        TextBox27.Clear()
        TextBox29.Clear()

        TextBox3.Clear()
        TextBox4.Clear()
        TextBox15.Clear()

        TextBox5.Clear()
        TextBox17.Clear()
        placedDate = Date.MinValue
        startDate = Date.MinValue
        newPlacementClientId = ""
        newPlacementCandId = ""
        newPlacementJobNumber = ""
    End Sub

    ''' <summary>
    ''' Builds a new placement row from the dropped candidate, client and vacancy and the picked
    ''' dates, logs it, saves it, reloads it from the server and selects it.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Dim sql As String = "Select * From Notes where NotesId ='{0}'"
        ' Both a candidate and a client must have been dropped; a vacancy is optional.
        If String.IsNullOrEmpty(newPlacementCandId) Or String.IsNullOrEmpty(newPlacementClientId) Then
            MessageBox.Show("There is no candidate or client for the placement")
            Exit Sub
        End If

        Dim newId As String
        Dim candId As String = ""
        SplitContainer1.Panel1Collapsed = True
        showDetailsOnSave = CheckBox1.Checked
        Dim dr As DataRow = Nothing
        Try
            Dim drv = CType(BindingSource1.AddNew(), DataRowView)
            ' The key comes from the factory because the row gets no id of its own; newId is kept
            ' to relog, reload and reselect the row.
            drv.Item(0) = RSObjectModel.Application.Factory.GetStringkey
            newId = drv.Item(0).ToString
            ' RegDate is today at 13:00, inside the default date range and the end-of-day bound
            ' used by the filters.
            drv.Item("RegDate") = Date.Today.AddHours(13)
            drv.Item("InvoiceTotal") = 0.0
            ' An empty combo, as after ToolStripButton2, falls back to the logged-in user.
            If ToolStripComboBox1.Text = "" Then
                drv.Item("Username") = RRdata.sLogInName
            Else
                drv.Item("Username") = ToolStripComboBox1.Text
            End If
            If placedDate <> Nothing Then drv.Item("DatePlaced") = placedDate
            If startDate <> Nothing Then drv.Item("StartDate") = startDate


            If Not String.IsNullOrEmpty(TextBox5.Text) Then drv.Item("Position") = TextBox5.Text


            If Not String.IsNullOrEmpty(newPlacementCandId) Then
                dr = Datasource.FindContact(newPlacementCandId)
                If Not dr Is Nothing Then
                    candId = dr.Item(0).ToString
                    drv.Item("DisplayName") = dr.Item("DisplayName")
                    drv.Item("CandFirstName") = dr.Item("FirstName")
                    drv.Item("CandLastName") = dr.Item("LastName")
                    drv.Item("ContactId") = candId
                    drv.Item("CandidateSource") = dr.Item("ContactSource").ToString
                End If
            End If
            Cursor.Current = Cursors.WaitCursor
            If Not dsData.Tables("Placements").Columns.Contains("NotesId") Or Not RSObjectModel.Application.Settings.ConsolidatedNotes Then
                BindingSource2 = Nothing
            Else
                ' BindingSource1.Current is the row just added, so the NotesId looked up is that
                ' new row's value.
                Dim dtNotes As DataTable = RRdata.DataServer.SQLQuery(String.Format(sql, BindingSource1.Current("NotesId").ToString.Replace("'", "''")))
                If dtNotes.Rows.Count > 0 Then
                    dtNotes.TableName = "Notes"
                    dsData.Tables("Notes").Merge(dtNotes)
                    dtNotes.Dispose()
                Else
                    ' When nothing matches, a new note row is created for the candidate and its
                    ' key stored in the placement's NotesId.
                    dr = dsData.Tables("Notes").NewRow
                    dr.Item(0) = RSObjectModel.Application.Factory.GetStringKey
                    dr.Item(1) = newPlacementCandId
                    dr.Item("Text") = ""
                    dsData.Tables("Notes").Rows.Add(dr)
                    drv.Item("NotesId") = dr.Item(0).ToString
                End If
            End If

            Dim clientId = ""
            If Not String.IsNullOrEmpty(newPlacementClientId) Then
                dr = Datasource.FindContact(newPlacementClientId)
                If Not dr Is Nothing Then
                    ' The client row supplies ClientId, name, company and sector; a vacancy found
                    ' below overwrites ClientId, Clientname and Company with its own values.
                    drv.Item("ClientId") = dr.Item(0).ToString
                    clientId = dr.Item(0).ToString
                    drv.Item("Clientname") = dr.Item("DisplayName")
                    drv.Item("Company") = dr.Item("Company")
                    drv.Item("Sector") = dr.Item("Sector").ToString
                End If
            End If

            Dim jobId As String = ""
            If Not String.IsNullOrEmpty(newPlacementJobNumber) Then
                dr = Datasource.FindVacancy(newPlacementJobNumber)
                If Not dr Is Nothing Then
                    drv.Item("VacancyId") = dr.Item(0).ToString
                    jobId = dr.Item(0).ToString
                    ' The vacancy's job title is used as Position only when the user typed none in
                    ' TextBox5.
                    If String.IsNullOrEmpty(TextBox5.Text) Then
                        drv.Item("Position") = dr.Item("JobTitle").ToString
                    End If
                    drv.Item("PaymentTerms") = dr.Item("PaymentTerms")
                    drv.Item("RebatePeriod") = dr.Item("RebatePeriod").ToString
                    drv.Item("ClientId") = dr.Item("ContactId").ToString
                    drv.Item("Clientname") = dr.Item("DisplayName").ToString
                    drv.Item("Company") = dr.Item("Company").ToString
                    drv.Item("Benefits") = dr.Item("Benefits").ToString
                    drv.Item("Fee") = dr.Item("Fee").ToString
                    drv.Item("Location") = dr.Item("Location").ToString

                End If
            End If
            ' Both edits are ended before logging and saving so the new row is committed to the
            ' table.
            drv.EndEdit()
            BindingSource1.EndEdit()

            Datasource.AddJournalEntry(RRdata.JournalEvent.Placement, newId, TextBox1.Text, TextBox4.Text)
            ' Log failures are ignored so the placement is still saved.
            Try
                Datasource.CreateLog(0, candId, "Candidate placed at " + TextBox4.Text + ". Position of " + TextBox5.Text, "", 1, Date.Now, "")
                If Not String.IsNullOrEmpty(clientId) Then
                    Datasource.CreateLog(0, clientId, TextBox1.Text + " placed at " + TextBox4.Text + ". Position of " + TextBox5.Text, "", 1, Date.Now, "")
                End If
                If Not String.IsNullOrEmpty(jobId) Then
                    Datasource.CreateLog(1, jobId, TextBox1.Text + " placed at " + TextBox4.Text + ". Position of " + TextBox5.Text, "", 1, Date.Now, "")
                End If
            Catch ex As Exception

            End Try
            Datasource.SaveChanges()
            ' The diary entry is made only when a start date was picked.
            If startDate <> Nothing Then RRdata.DiaryData.AddToOutlook(startDate.Date.AddHours(10), "Starting today - " + TextBox1.Text, "Placement to be billed!", 0.5)
            ' Reloading pulls the saved row back from the server, picking up any columns filled
            ' there.
            RefreshPlacement(newId, candId)
            DataGridView1.ClearSelection()
            DataGridView1.Refresh()
            RSObjectModel.Application.ShowStatus(Me, DataGridView1.Rows.Count.ToString + " Placements. Double click a row to show details")
            ' Find locates the new row by PlacementId in the sorted, filtered view; the row index
            ' is then used to select it in the grid.
            BindingSource1.Position = BindingSource1.Find("PlacementId", newId)
            DataGridView1.Rows(BindingSource1.Position).Selected = True
            ' The details dialog is opened through the double-click handler, which reads the row
            ' just selected.
            If showDetailsOnSave Then DataGridView1_DoubleClick(Me, Nothing)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Merges the placement with id plId from the server into dsData and, when notes are bound, all
    ''' notes of contactId.
    ''' </summary>
    Private Sub RefreshPlacement(plId As String, contactId As String)
        Dim sqlp As String = "Select * From Placements where PlacementId='{0}'"
        Dim sqlc As String = "Select * from Notes Where ContactId='{0}'"
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim dt = RRdata.DataServer.SQLQuery(String.Format(sqlp, Replace(plId, "'", "''")))
            ' Neither early Exit Sub skips the Finally, so the cursor is always reset.
            If dt.Rows.Count = 0 Then Exit Sub
            dt.TableName = "Placements"
            dsData.Tables("Placements").Merge(dt)

            dt.Dispose()
            If Not BindingSource2 Is Nothing Then
                Dim dtc As DataTable = RRdata.DataServer.SQLQuery(String.Format(sqlc, Replace(contactId, "'", "''")))
                If dtc.Rows.Count = 0 Then Exit Sub
                dtc.TableName = "Notes"
                dsData.Tables("Notes").Merge(dtc)
                dtc.Dispose()

            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        SplitContainer1.Panel1Collapsed = True
    End Sub

    ''' <summary>
    ''' Each picker stores its value for Button15_Click and shows it as "dd MMM yyyy" in the
    ''' read-only textbox beside it.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged
        placedDate = DateTimePicker1.Value
        TextBox16.Text = DateTimePicker1.Value.ToString("dd MMM yyyy")
    End Sub

    Private Sub DateTimePicker2_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker2.ValueChanged
        startDate = DateTimePicker2.Value
        TextBox17.Text = DateTimePicker2.Value.ToString("dd MMM yyyy")
        ' The diary entry at 10:00 on the start date is made when the placement is saved.
    End Sub

    ''' <summary>
    ''' Syncs BindingSource1 to the row the user clicked and loads that placement's consolidated
    ''' note.
    ''' </summary>
    Private Sub DataGridView1_Click(sender As Object, e As EventArgs) Handles DataGridView1.Click
        If BindingSource1.Count = 0 Then Exit Sub
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Try
            Dim ri = DataGridView1.SelectedRows.Item(0).Index()
            BindingSource1.Position = ri
            GetNotes(BindingSource1.Current("ContactId").ToString)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Makes sure the current placement has a note row in dsData and moves BindingSource2 to it;
    ''' candId is only used when a new note has to be made.
    ''' </summary>
    Private Sub GetNotes(candId As String)
        Dim sql As String = "Select * From Notes where NotesId ='{0}'"
        If Not dsData.Tables("Placements").Columns.Contains("NotesId") Or Not RSObjectModel.Application.Settings.ConsolidatedNotes Then
            BindingSource2 = Nothing
            Exit Sub
        End If
        If dsData.Tables("Placements").Columns.Contains("NotesId") Then
            ' A placement with no NotesId gets a new note row for the candidate, seeded from the
            ' old Notes column when that has text, and the new key is written back to the
            ' placement.
            If BindingSource1.Current("NotesId") Is DBNull.Value Then
                Dim dr As DataRow = dsData.Tables("Notes").NewRow
                dr.Item(0) = RSObjectModel.Application.Factory.GetStringKey
                dr.Item(1) = candId
                If Not String.IsNullOrWhiteSpace(BindingSource1.Current("Notes").ToString) Then
                    dr.Item("Text") = BindingSource1.Current("Notes").ToString
                End If
                dsData.Tables("Notes").Rows.Add(dr)
                BindingSource1.Current("NotesId") = dr.Item(0).ToString
                BindingSource1.EndEdit()
            Else
                Dim noteRow As Object = dsData.Tables("Notes").Rows.Find(BindingSource1.Current("NotesId").ToString)
                ' A note that is not yet loaded locally is fetched by its id and merged into the
                ' Notes table.
                If noteRow Is Nothing Then
                    Cursor.Current = Cursors.WaitCursor
                    Dim dtNotes As DataTable = RRdata.DataServer.SQLQuery(String.Format(sql, BindingSource1.Current("NotesId").ToString.Replace("'", "''")))
                    dtNotes.TableName = "Notes"
                    dsData.Tables("Notes").Merge(dtNotes)
                    dtNotes.Dispose()
                End If
            End If
            If Not BindingSource2 Is Nothing Then
                Dim dr As DataRow = dsData.Tables("Notes").Rows.Find(BindingSource1.Current("NotesId").ToString)
                If Not dr Is Nothing Then
                    ' The note's index in the Notes table is used as the binding position.
                    BindingSource2.Position = dsData.Tables("Notes").Rows.IndexOf(dr)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the details dialog for the selected row's id, taken from column 0 of the bound row; it
    ''' also runs after a save when showDetailsOnSave is set.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim rowIndex = DataGridView1.SelectedRows.Item(0).Index()
        Dim id = BindingSource1.Item(rowIndex).Item(0).ToString
        Dim details As PlacedDetails = New PlacedDetails(id)
        details.ShowDialog()
        details.Dispose()
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        BindingSource1.EndEdit()
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        ' Deletion needs AllowDelete on the user's record; without it the click does nothing.
        If Not CType(RSObjectModel.Application.Factory.GetUserRecord(), DataRow)("AllowDelete") Then Exit Sub
        Dim rowIndex = DataGridView1.SelectedRows.Item(0).Index()
        If MessageBox.Show("Are you sure you want to delete the selected item ?", "Delete Item", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            ' Rows.Find uses the Placements primary key; the row is only marked Deleted here and
            ' leaves the database when dsData is next saved.
            Dim dr As DataRow = dsData.Tables("Placements").Rows.Find(BindingSource1.Item(rowIndex).Item(0))
            If Not dr Is Nothing Then
                dr.Delete()
                BindingSource1.EndEdit()
                DataGridView1.Refresh()
                RSObjectModel.Application.ShowStatus(Me, DataGridView1.Rows.Count.ToString + " Placements. Double click a row to show details")
            End If
        End If
    End Sub
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        BindingSource1.EndEdit()
        ' The combo is cleared before RemoveFilter, so any filter its change handler applies is
        ' removed and every placement shows.
        ToolStripComboBox1.Text = ""
        fromDate = New Date(2000, 1, 1)
        toDate = New Date(Date.Today.Year + 1, 12, 31)
        ToolStripTextBox1.Clear()
        ToolStripTextBox2.Clear()
        BindingSource1.RemoveFilter()
        RSObjectModel.Application.ShowStatus(Me, DataGridView1.Rows.Count.ToString + " All Placements. Double click a row to show details")

    End Sub

    ''' <summary>
    ''' Exports the selected grid rows to a new Excel workbook: headers on row 4 from column B, data
    ''' from row 6, one sheet row per selected row.
    ''' </summary>
    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        Dim objApp As Microsoft.Office.Interop.Excel.Application
        Dim objBook As Microsoft.Office.Interop.Excel.Workbook
        Dim objSheets As Microsoft.Office.Interop.Excel.Sheets
        Dim objSheet As Microsoft.Office.Interop.Excel.Worksheet

        Dim myThread As Threading.Thread = System.Threading.Thread.CurrentThread
        Dim actualCulture As System.Globalization.CultureInfo = myThread.CurrentCulture
        Try
            BindingSource1.EndEdit()
            ' hasDates comes from GetData; without OfferAgreedDate the export stops before Excel
            ' is started.
            If Not hasDates Then
                MessageBox.Show("Your database will need to be updated to create a spreadsheet")
                Exit Sub
            End If
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            ' The culture is switched only for the Excel calls and restored in Finally even when
            ' an error occurs.
            myThread.CurrentCulture = New System.Globalization.CultureInfo("en-US") 'SWITCH TO ENGLISH CULTURE TO PASS A DATE OR NUMBER CORRECTLY AS A STRING

            Dim obj As Object
            Dim dr As DataRowView
            obj = System.Reflection.Missing.Value
            objApp = CreateObject("Excel.Application")
            ' create a new workbook
            objBook = objApp.Workbooks.Add(obj)

            objSheets = objBook.Sheets
            objSheet = objSheets("sheet1")
            objSheet.Name = "Placements"
            objApp.DisplayAlerts = False
            objApp.Visible = True

            ' set the values of various cells in the worksheets

            objSheet.Cells(4, 2) = "Candidate"
            objSheet.Cells(4, 3) = "Position"
            objSheet.Cells(4, 4) = "Company"
            objSheet.Cells(4, 5) = "Client"
            objSheet.Cells(4, 6) = "Consultant"
            objSheet.Cells(4, 7) = "Start Date"
            objSheet.Cells(4, 8) = "Offer Agreed Date"
            objSheet.Cells(4, 9) = "Contract Signed"
            objSheet.Cells(4, 10) = "Resignation"
            objSheet.Cells(4, 11) = "Leaving Date"
            objSheet.Cells(4, 12) = "End of Guarantee"
            objSheet.Cells(4, 13) = "Send Survey Date"
            objSheet.Cells(4, 14) = "Induction Review"
            objSheet.Cells(4, 15) = "Billable Salary"
            objSheet.Cells(4, 16) = "Percent Fee"
            objSheet.Cells(4, 17) = "Invoice Total"
            objSheet.Cells(4, 18) = "Invoice Date"
            objSheet.Cells(4, 19) = "Purchase Order"
            objSheet.Cells(4, 20) = "Location"
            objSheet.Cells(4, 21) = "Discipline"
            objSheet.Cells(4, 22) = "ConsultantShare"
            objSheet.Cells(4, 23) = "CandidateProvider"
            objSheet.Cells(4, 24) = "CandProviderShare"
            objSheet.Cells(4, 25) = "Sector"
            objSheet.Cells(4, 26) = "Notes"
            objSheet.Cells(4, 27) = "Currency1"
            objSheet.Cells(4, 28) = "Currency2"
            objSheet.Cells(4, 29) = "Salary"
            objSheet.Cells(4, 30) = "VacancyId"
            objSheet.Cells(4, 31) = "CandEmail"
            objSheet.Cells(4, 32) = "ClientEmail"

            objSheet.Range("B2").EntireColumn.ColumnWidth = 15
            objSheet.Range("C2").EntireColumn.ColumnWidth = 15
            objSheet.Range("D4").EntireColumn.ColumnWidth = 15
            objSheet.Range("E4").EntireColumn.ColumnWidth = 15
            objSheet.Range("F4").EntireColumn.ColumnWidth = 15
            objSheet.Range("G4").EntireColumn.ColumnWidth = 15
            objSheet.Range("H4").EntireColumn.ColumnWidth = 15
            objSheet.Range("I4").EntireColumn.ColumnWidth = 15
            objSheet.Range("J4").EntireColumn.ColumnWidth = 15
            objSheet.Range("K4").EntireColumn.ColumnWidth = 15
            objSheet.Range("L4").EntireColumn.ColumnWidth = 15
            objSheet.Range("M4").EntireColumn.ColumnWidth = 15
            objSheet.Range("N4").EntireColumn.ColumnWidth = 15
            objSheet.Range("O4").EntireColumn.ColumnWidth = 15
            objSheet.Range("P4").EntireColumn.ColumnWidth = 15
            objSheet.Range("Q4").EntireColumn.ColumnWidth = 15
            objSheet.Range("R4").EntireColumn.ColumnWidth = 15
            objSheet.Range("S4").EntireColumn.ColumnWidth = 15
            objSheet.Range("T4").EntireColumn.ColumnWidth = 15
            objSheet.Range("U4").EntireColumn.ColumnWidth = 15
            objSheet.Range("V4").EntireColumn.ColumnWidth = 15
            objSheet.Range("W4").EntireColumn.ColumnWidth = 15
            objSheet.Range("X4").EntireColumn.ColumnWidth = 15
            objSheet.Range("Y4").EntireColumn.ColumnWidth = 15
            objSheet.Range("Z4").EntireColumn.ColumnWidth = 25
            objSheet.Range("AA4").EntireColumn.ColumnWidth = 25
            objSheet.Range("AB4").EntireColumn.ColumnWidth = 25
            objSheet.Range("AC4").EntireColumn.ColumnWidth = 25
            objSheet.Range("AD4").EntireColumn.ColumnWidth = 25
            objSheet.Range("AE4").EntireColumn.ColumnWidth = 25
            objSheet.Range("AF4").EntireColumn.ColumnWidth = 25
            objSheet.Range("B4", "AF4").Font.Bold = True
            Dim useDate As Boolean = False
            If dsData.Tables("Placements").Columns.Contains("OfferAgreedDate") Then useDate = True
            Dim row As Integer = 0
            For Each ob As DataGridViewRow In DataGridView1.SelectedRows
                ' Selected grid rows index BindingSource1 directly, so each ob.Index maps to the
                ' same row in the sorted, filtered view.
                dr = BindingSource1.Item(ob.Index)
                objSheet.Cells(6 + row, 2) = dr.Item("DisplayName").ToString
                objSheet.Cells(6 + row, 3) = dr.Item("Position").ToString
                objSheet.Cells(6 + row, 4) = dr.Item("Company").ToString
                objSheet.Cells(6 + row, 5) = dr.Item("ClientName").ToString
                objSheet.Cells(6 + row, 6) = dr.Item("Username").ToString
                If Not dr.Row.IsNull("StartDate") Then objSheet.Cells(6 + row, 7) = CDate(dr.Item("StartDate")).ToString("dd MMM yyyy")
                ' Without the OfferAgreedDate column only the first six columns are filled for
                ' each row.
                If useDate = False Then
                    row += 1
                Else
                    If Not dr.Row.IsNull("OfferAgreedDate") Then objSheet.Cells(6 + row, 8) = CDate(dr.Item("OfferAgreedDate")).ToString("dd MMM yyyy")
                    If Not dr.Row.IsNull("ContractSignedDate") Then objSheet.Cells(6 + row, 9) = CDate(dr.Item("ContractSignedDate")).ToString("dd MMM yyyy")
                    If Not dr.Row.IsNull("ResignationDate") Then objSheet.Cells(6 + row, 10) = CDate(dr.Item("ResignationDate")).ToString("dd MMM yyyy")
                    If Not dr.Row.IsNull("LeavingDate") Then objSheet.Cells(6 + row, 11) = CDate(dr.Item("LeavingDate")).ToString("dd MMM yyyy")
                    If Not dr.Row.IsNull("GuaranteeEndDate") Then objSheet.Cells(6 + row, 12) = CDate(dr.Item("GuaranteeEndDate")).ToString("dd MMM yyyy")
                    If Not dr.Row.IsNull("SurveySendDate") Then objSheet.Cells(6 + row, 13) = CDate(dr.Item("SurveySendDate")).ToString("dd MMM yyyy")
                    If Not dr.Row.IsNull("ReviewDate") Then objSheet.Cells(6 + row, 14) = CDate(dr.Item("ReviewDate")).ToString("dd MMM yyyy")
                    If dsData.Tables("Placements").Columns.Contains("BillableSalary") Then
                        ' Nulls here are written back as 0 into the bound row, leaving dsData with
                        ' changes that CloseQuery saves.
                        If dr.Row.IsNull("BillableSalary") Then dr.Item("BillableSalary") = 0
                        If dr.Row.IsNull("InvoiceTotal") Then dr.Item("InvoiceTotal") = 0
                        objSheet.Cells(6 + row, 15) = dr.Item("BillableSalary").ToString
                        objSheet.Cells(6 + row, 17) = dr.Item("InvoiceTotal").ToString
                    Else
                        ' Databases without BillableSalary fall back to Salary and InvoiceAmount
                        ' for the same two sheet columns.
                        objSheet.Cells(6 + row, 15) = dr.Item("Salary").ToString
                        objSheet.Cells(6 + row, 17) = dr.Item("InvoiceAmount").ToString
                    End If
                    objSheet.Cells(6 + row, 16) = dr.Item("Fee").ToString
                    If Not dr.Row.IsNull("InvoiceDate") Then objSheet.Cells(6 + row, 18) = CDate(dr.Item("InvoiceDate")).ToString("dd MMM yyyy")
                    objSheet.Cells(6 + row, 19) = dr.Item("PurchaseOrder").ToString
                    objSheet.Cells(6 + row, 20) = dr.Item("Location").ToString
                    objSheet.Cells(6 + row, 21) = dr.Item("Discipline").ToString
                    ' Nulls in the two fee shares are also written back as 0 before export.
                    If dr.Row.IsNull("PercentFeeShare1") Then dr.Item("PercentFeeShare1") = 0
                    If dr.Row.IsNull("PercentFeeShare2") Then dr.Item("PercentFeeShare2") = 0
                    objSheet.Cells(6 + row, 22) = dr.Item("PercentFeeShare1").ToString
                    objSheet.Cells(6 + row, 23) = dr.Item("CandidateProvider").ToString
                    objSheet.Cells(6 + row, 24) = dr.Item("PercentFeeShare2").ToString
                    objSheet.Cells(6 + row, 25) = dr.Item("Sector").ToString
                    objSheet.Cells(6 + row, 26) = dr.Item("Notes").ToString
                    objSheet.Cells(6 + row, 27) = dr.Item("Currency1").ToString
                    objSheet.Cells(6 + row, 28) = dr.Item("Currency2").ToString
                    objSheet.Cells(6 + row, 29) = dr.Item("Salary").ToString
                    objSheet.Cells(6 + row, 30) = dr.Item("VacancyId").ToString
                    objSheet.Cells(6 + row, 31) = dr.Item("CandEmail").ToString
                    objSheet.Cells(6 + row, 32) = dr.Item("ClientEmail").ToString
                    row += 1

                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)

        Finally
            myThread.CurrentCulture = actualCulture

        End Try


    End Sub

    ''' <summary>
    ''' Removes the combo handler and saves pending changes before releasing the data. When saving
    ''' fails, the error is shown, the handler is restored and it returns False.
    ''' </summary>
    Function CloseQuery() As Boolean
        ' The handler is removed so that no refilter runs while the form saves and closes; it is
        ' added back only when the save fails.
        RemoveHandler ToolStripComboBox1.SelectedIndexChanged, AddressOf ToolStripComboBox1_SelectedIndexChanged
        BindingSource1.EndEdit()
        Try
            If dsData.HasChanges Then
                Cursor.Current = Cursors.WaitCursor
                Datasource.Save()
            End If


        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            AddHandler ToolStripComboBox1.SelectedIndexChanged, AddressOf ToolStripComboBox1_SelectedIndexChanged
            Return False
        Finally
            Cursor.Current = Cursors.Default
        End Try
        ' Releasing the references after a successful save means the form must not be used again
        ' once this returns True.
        Datasource = Nothing
        dsData = Nothing
        Me.Close()
        Return True
    End Function

    ''' <summary>
    ''' Copies the selected cells with headers; the copy mode set in Load from AllowExport decides
    ''' whether copying is allowed.
    ''' </summary>
    Private Sub ToolStripButton8_Click(sender As Object, e As EventArgs) Handles ToolStripButton8.Click
        If DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable Then
            MessageBox.Show("You do not have permission to export to the Clipboard")
            Exit Sub
        End If
        Clipboard.SetDataObject(DataGridView1.GetClipboardContent)
        MessageBox.Show("Selected data copied to Clipboard - paste into Excel")
    End Sub

    ''' <summary>
    ''' Picks the start date and resets the end to the close of next year, filling both textboxes
    ''' that ToolStripButton11 requires.
    ''' </summary>
    Private Sub ToolStripButton9_Click(sender As Object, e As EventArgs) Handles ToolStripButton9.Click
        Dim dlg As DateSelector = New DateSelector()
        If dlg.ShowDialog() = DialogResult.OK Then
            fromDate = dlg.DaySelected
            ToolStripTextBox1.Text = fromDate.ToString("dd MMM yyyy")
            toDate = New Date(Date.Today.Year + 1, 12, 31)
            ToolStripTextBox2.Text = toDate.ToString("dd MMM yyyy")
        End If
        dlg.Dispose()

    End Sub

    ''' <summary>
    ''' Picks only the end date; the start date keeps its last value.
    ''' </summary>
    Private Sub ToolStripButton10_Click(sender As Object, e As EventArgs) Handles ToolStripButton10.Click
        Dim dlg As DateSelector = New DateSelector()
        If dlg.ShowDialog() = DialogResult.OK Then
            toDate = dlg.DaySelected
            ToolStripTextBox2.Text = toDate.ToString("dd MMM yyyy")
        End If
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Filters by consultant name prefix and the chosen RegDate range.
    ''' </summary>
    Private Sub ToolStripButton11_Click(sender As Object, e As EventArgs) Handles ToolStripButton11.Click

        If BindingSource1 Is Nothing Then Exit Sub
        ' Both textboxes must be filled; only the date picker buttons fill them, and
        ' ToolStripButton2 and ToolStripButton12 clear them.
        If String.IsNullOrEmpty(ToolStripTextBox1.Text) Or String.IsNullOrEmpty(ToolStripTextBox2.Text) Then
            MessageBox.Show("Please select start and end dates for your selection")
            Exit Sub
        End If
        BindingSource1.RemoveFilter()
        If Not BindingSource2 Is Nothing Then BindingSource2.Dispose()
        Dim u As String = ToolStripComboBox1.Text
        If String.IsNullOrEmpty(u) Then u = ""
        Dim sFromDate As String = fromDate.ToString("yyyy-MM-dd")
        Dim sToDate As String = toDate.ToString("yyyy-MM-ddT23:59:59")

        ' Like with a trailing * matches any name starting with the combo text: "Sam" matches
        ' "Samantha", and an empty combo matches every consultant.
        BindingSource1.Filter = $"Username like '{u.Replace("'", "''")}*' and RegDate>='{sFromDate}' and RegDate<= '{sToDate}'"
        DataGridView1.Focus()
        RSObjectModel.Application.ShowStatus(Me, DataGridView1.Rows.Count.ToString + " Placements. Double click a row to show details")

    End Sub

    ''' <summary>
    ''' These three menu items switch the grid between fill, fit-to-displayed-cells and fixed column
    ''' widths.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        With DataGridView1
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .Refresh()
        End With

    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        With DataGridView1
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            .Refresh()
        End With

    End Sub

    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        With DataGridView1
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Writes a RegDate, derived from each placement id by GetRegDate, into every placement whose
    ''' RegDate is null on the server.
    ''' </summary>
    Private Sub FixRegDate()
        Dim sql As String = "Select PlacementId From Placements where RegDate is null"
        Dim sql2 As String = "Update Placements set RegDate='{0}' where PlacementId='{1}'"
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim result As DataTable = RRdata.DataServer.SQLQuery(sql)
            If result.Rows.Count = 0 Then Exit Sub
            Dim dt As Date
            For Each dr As DataRow In result.Rows
                dt = GetRegDate(dr(0).ToString)
                ' Ids GetRegDate cannot read return Nothing and are left null; a conversion error
                ' stops the loop and shows the message.
                If dt <> Nothing Then RRdata.DataSave.SQLNonQuery(String.Format(sql2, dt.ToString("yyyy-MM-dd"), dr(0).ToString.Replace("'", "''")))

            Next
            result.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)

        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Derives a date from the third dash-separated part of the id as a year offset from 2000 and a
    ''' day of that year, returning Nothing when the id has no three parts.
    ''' </summary>
    Private Function GetRegDate(ByVal id As String) As Date
        Dim yearOffset As Integer
        Dim daynumber As Integer
        Dim sArr As String() = id.Split("-")
        If sArr.Length <> 3 Then Return Nothing

        ' Lengths 3 and 4 are ambiguous: a leading pair above 20 means a one-digit year. "125"
        ' gives year 12 day 5, "215" year 2 day 15, "1234" year 12 day 34 (3 February 2012),
        ' "3100" year 3 day 100.
        Select Case sArr(2).Length
            Case 2
                yearOffset = sArr(2).Substring(0, 1)
                daynumber = sArr(2).Substring(1, 1)
                ' In the two-digit form "75" means year 7 day 5; a year digit below 7 gives
                ' Nothing.
                If yearOffset < 7 Then Return Nothing
            Case 3
                yearOffset = sArr(2).Substring(0, 2)
                If yearOffset > 20 Then
                    yearOffset = sArr(2).Substring(0, 1)
                    daynumber = sArr(2).Substring(1, 2)
                Else
                    daynumber = sArr(2).Substring(2, 1)
                End If
            Case 4
                yearOffset = sArr(2).Substring(0, 2)
                If yearOffset > 20 Then
                    yearOffset = sArr(2).Substring(0, 1)
                    daynumber = sArr(2).Substring(1, 3)
                Else
                    daynumber = sArr(2).Substring(2, 2)
                End If

            ' The five-digit form is always a two-digit year and three-digit day: "12345" is day
            ' 345 of 2012, 10 December.
            Case 5
                yearOffset = sArr(2).Substring(0, 2)
                daynumber = sArr(2).Substring(2, 3)

        End Select
        ' Any other part length leaves both numbers at 0, which yields the day before the start of
        ' 2000.
        Dim tempDate As Date = New Date(yearOffset + 2000, 1, 1)
        Return tempDate.AddDays(daynumber - 1)


    End Function

    ''' <summary>
    ''' Clears the date range and shows only the combo's consultant, matching the initial filter
    ''' GetData sets.
    ''' </summary>
    Private Sub ToolStripButton12_Click(sender As Object, e As EventArgs) Handles ToolStripButton12.Click
        BindingSource1.EndEdit()
        BindingSource1.RemoveFilter()
        fromDate = New Date(2000, 1, 1)
        toDate = New Date(Date.Today.Year + 1, 12, 31)
        ToolStripTextBox1.Clear()
        ToolStripTextBox2.Clear()
        BindingSource1.Filter = $"Username = '{ToolStripComboBox1.Text.Replace("'", "''")}'"
        DataGridView1.Focus()
        RSObjectModel.Application.ShowStatus(Me, DataGridView1.Rows.Count.ToString + " Placements. Double click a row to show details")

    End Sub

End Class
