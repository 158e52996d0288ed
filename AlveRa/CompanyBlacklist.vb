''' <summary>
''' Shows the active company's blacklist entries in a grid and lets users add one by dropping a
''' candidate onto the grid, or delete the selected one. Load runs a SQL join into dtList, a display
''' table kept apart from the shared dataset's Blacklists table. A drop writes a new row with the
''' same key to both tables, asks for notes and writes a log entry. A delete removes the record from
''' the database, drops any unsaved copy in the dataset and removes the grid row. Double-clicking a
''' row shows its notes, and CloseDown detaches the handlers and disposes the display table.
''' </summary>
Public Class CompanyBlacklist

    Private Datasource As BusinessComponent
    Private dsData As DataSet
    Private contactId As String
    ''' <summary>
    ''' {0} is filled with the active company id, with single quotes doubled. The result is
    ''' display-only, joining the contact's name to the blacklist fields.
    ''' </summary>
    Private getBlacklist As String = "SELECT Blacklists.BlacklistId, Contacts.DisplayName, Blacklists.Username, Blacklists.DateEntered, Blacklists.Notes FROM Contacts INNER JOIN " &
                                           " Blacklists ON Contacts.ContactId = Blacklists.ContactId Where Blacklists.CompanyId = '{0}'"
    Private dtList As DataTable
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        dsData = Datasource.GetDataSet
        Datasource.RegisterForClose(Me)

    End Sub

    Private Sub CompanyBlacklist_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' If the shared dataset has no Blacklists table, the grid is disabled and loading stops
        ' before any query runs.
        If Not dsData.Tables.Contains("BlackLists") Then
            ToolStripLabel1.Text = "You must update your database to use the Blacklist feature"
            DataGridView1.Enabled = False
            Exit Sub
        End If

        With DataGridView1
            .BackgroundColor = Color.White
            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowDrop = True
            .DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
            .DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .GridColor = Color.Gainsboro

        End With
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Doubling quotes turns a company id such as A'B into 'A''B' inside the SQL literal. A
            ' Nothing result leaves the grid unbound.
            dtList = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(getBlacklist, Replace(Datasource.ActiveCompany, "'", "''")))
            If dtList Is Nothing Then Exit Sub
        Catch ex As Exception
            MessageBox.Show("Cannot get Blacklist data from database")
            Exit Sub
        Finally
            Cursor.Current = Cursors.Default
        End Try
        ' The grid and BindingSource1 share dtList, and the handlers below use a grid row index as
        ' a BindingSource index.
        BindingSource1.DataSource = dtList
        DataGridView1.DataSource = dtList
        DataGridView1.Columns("Notes").Visible = False
        DataGridView1.Columns("BlacklistId").Visible = False
        DataGridView1.Columns("Username").HeaderText = "Entered By"
        DataGridView1.Columns("DateEntered").HeaderText = "Date Entered"
        DataGridView1.Columns("DisplayName").HeaderText = "Candidate"
        DataGridView1.ClearSelection()

    End Sub

    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        ' With single full-row selection, SelectedRows(0) is the one chosen row. The notes dialog
        ' opens only when that row has notes.
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim index As Integer = DataGridView1.SelectedRows(0).Index
        If Not String.IsNullOrEmpty(BindingSource1.Item(index).Item("Notes").ToString) Then
            Dim getNotes As New GetNotes
            getNotes.notesString = BindingSource1.Item(index).Item("Notes")
            getNotes.ShowDialog()
            getNotes.Dispose()
        End If
    End Sub

    Private Sub DataGridView1_DragEnter(sender As Object, e As DragEventArgs) Handles DataGridView1.DragEnter

        ' Any drag is accepted here, and DragDrop decides what to do with the payload.
        e.Effect = DragDropEffects.All

    End Sub

    Private Sub DataGridView1_DragDrop(sender As Object, e As DragEventArgs) Handles DataGridView1.DragDrop

        If dtList Is Nothing Then Exit Sub
        Dim DO1 As DataObject = e.Data
        ' The payload is read as comma-separated text: a type code, a contact id and a display
        ' name, e.g. "0,K1,Candidate A". Only type "0" is handled, and other codes are ignored.
        If DO1.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
            Dim PassedData() As String = DO1.GetData(DataFormats.CommaSeparatedValue, False).split(",")
            Dim type As String = PassedData(0)
            Select Case type
                Case "0"  'Candidate
                    ' Nothing is added unless the contact's Descriptor value, converted to an
                    ' integer, is at least 2.
                    If CInt(RSObjectModel.Application.DataService.DataServer.GetItem("Contacts", PassedData(1).ToString, "Descriptor")) >= 2 _
                            Then
                        ' The dataset row and the display row below get the same key, so a later
                        ' delete can match them through BlacklistId.
                        Dim row As DataRow = dsData.Tables("Blacklists").NewRow
                        row.Item(0) = CType(RSObjectModel.Application.Factory, Factory).GetStringKey
                        row.Item("CompanyId") = Datasource.ActiveCompany
                        row.Item("ContactId") = PassedData(1)
                        row.Item("Username") = RSObjectModel.Application.LoginName
                        row.Item("DateEntered") = Date.Now
                        row.Item("Notes") = ""
                        dsData.Tables("Blacklists").Rows.Add(row)
                        ' The display row mirrors the visible columns, so the entry appears in the
                        ' grid without querying the database again.
                        Dim viewRow As DataRow = dtList.NewRow
                        viewRow.Item(0) = row.Item(0)
                        viewRow.Item("DisplayName") = PassedData(2)
                        viewRow.Item("Username") = RSObjectModel.Application.LoginName
                        viewRow.Item("DateEntered") = Date.Now
                        viewRow.Item("Notes") = ""
                        dtList.Rows.Add(viewRow)

                        ' Both rows stay added even if the dialog is cancelled, and then their
                        ' notes remain empty.
                        Dim getNotes As New GetNotes
                        If getNotes.ShowDialog = DialogResult.OK Then
                            row.Item("Notes") = getNotes.notesString
                            row.EndEdit()
                            viewRow.Item("Notes") = getNotes.notesString
                            viewRow.EndEdit()
                        End If
                        ' The log entry is written whatever the dialog result was, but only when
                        ' the active company is found in CompaniesTable.
                        Dim comprow As DataRow = Datasource.CompaniesTable.Rows.Find(Datasource.ActiveCompany)
                        If comprow IsNot Nothing Then
                            Datasource.CreateLog(0, PassedData(1), "Blacklisted by " & comprow.Item("CompanyName").ToString, getNotes.notesString, 1, Date.Now, Datasource.ActiveCompany)
                        End If
                        getNotes.Dispose()
                    End If
            End Select
        End If

    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim index As Integer = DataGridView1.SelectedRows(0).Index
        If MessageBox.Show("Are you sure you want to delete the selected record ?", "Delete Blacklist Record", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
        ' Managers may delete any entry. Other users may delete only entries whose Username
        ' matches their login name, compared case-insensitively.
        If Not CType(RSObjectModel.Application.Settings, Settings).IsManager Then
            If RSObjectModel.Application.LoginName.ToLower <> BindingSource1.Item(index).Item("Username").ToString.ToLower Then
                MessageBox.Show("You must be a Manager or the creator of the record to delete it")
                Exit Sub
            End If
        End If
        ' The record is deleted in the database at once.
        RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Delete From Blacklists Where BlacklistId = '{0}'", Replace(BindingSource1.Item(index).Item(0).ToString, "'", "''")))
        ' A matching dataset row still in Added state has never been saved; calling Delete on it
        ' removes it from the table, so it is not inserted later. Rows in other states are left as
        ' they are.
        For Each dsRow As DataRow In dsData.Tables("Blacklists").Select(String.Format("BlacklistId = '{0}'", Replace(BindingSource1.Item(index).Item(0).ToString, "'", "''")))
            If dsRow.RowState = DataRowState.Added Then dsRow.Delete()
        Next
        BindingSource1.RemoveAt(index)
    End Sub

    ''' <summary>
    ''' Detaches the grid and button handlers, disposes the display table and drops the references
    ''' to the data source and the binding source.
    ''' </summary>
    Public Sub CloseDown()

        RemoveHandler DataGridView1.DoubleClick, AddressOf DataGridView1_DoubleClick
        RemoveHandler DataGridView1.DragEnter, AddressOf DataGridView1_DragEnter
        RemoveHandler DataGridView1.DragDrop, AddressOf DataGridView1_DragDrop
        RemoveHandler ToolStripButton1.Click, AddressOf ToolStripButton1_Click
        Datasource = Nothing
        If dtList IsNot Nothing Then dtList.Dispose()
        BindingSource1 = Nothing

    End Sub


End Class
