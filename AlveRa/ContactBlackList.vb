' A form that lists the companies the active contact is blacklisted from, and lets the user add
' and remove entries. The constructor takes the active document's data object and its shared
' DataSet. Load queries the database for the contact's blacklist rows and binds them to the grid.
' Dropping a company on the grid adds a row to both the shared DataSet table and the displayed
' table, asks for notes and writes a log entry. Deleting removes the record from the database and
' the grid, and CloseDown detaches handlers and releases the held objects.
Imports Contact2020
Public Class ContactBlackList

    Private Datasource As BusinessComponent
    Private dsData As DataSet
    Private contactId As String
    ''' <summary>
    ''' The {0} placeholder takes the contact id with single quotes doubled. BlacklistId is the
    ''' first selected column, so code that reads column index 0 gets the record key.
    ''' </summary>
    Private getBlacklist As String = "SELECT BlacklistId, Companies.CompanyName, Blacklists.Username, Blacklists.DateEntered, Blacklists.Notes FROM Blacklists INNER JOIN Companies ON Blacklists.CompanyId = Companies.CompanyId Where ContactId = '{0}'"
    ''' <summary>
    ''' Holds the query result shown in the grid. It is a separate table from dsData's Blacklists
    ''' table, so a dropped company must be added to both.
    ''' </summary>
    Private dtList As DataTable

    Public Sub New()
        InitializeComponent()

        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = Datasource.GetDataSet
        Datasource.RegisterForClose(Me)
    End Sub

    Private Sub ContactBlackList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Without a Blacklists table, no query runs and dtList stays Nothing, so the drag-drop
        ' handler exits early.
        If Not dsData.Tables.Contains("BlackLists") Then
            Me.ToolStripLabel1.Text = "You must update your database to use the Blacklist feature"
            Me.DataGridView1.Enabled = False
            Return
        End If

        With Me.DataGridView1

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
            ' Quotes in the id are doubled before formatting, so a value such as O'B becomes O''B
            ' inside the SQL literal.
            dtList = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(getBlacklist, Replace(Datasource.ActiveContact, "'", "''")))
            If dtList Is Nothing Then
                Exit Sub
            End If

        Catch ex As Exception
            MessageBox.Show("Cannot get Blacklist data from database")
            Exit Sub
        Finally
            ' Runs on every path, including both Exit Sub exits above, so the wait cursor is
            ' always reset.
            Cursor.Current = Cursors.Default
        End Try

        Me.BindingSource1.DataSource = dtList
        Me.DataGridView1.DataSource = dtList
        ' Notes are hidden here and shown only through the double-click dialog.
        Me.DataGridView1.Columns("Notes").Visible = False
        Me.DataGridView1.Columns("BlacklistId").Visible = False
        Me.DataGridView1.Columns("Username").HeaderText = "Entered By"
        Me.DataGridView1.Columns("DateEntered").HeaderText = "Date Entered"
        Me.DataGridView1.Columns("CompanyName").HeaderText = "Company Name"
        ' Clears the initial selection, so double-click and delete do nothing until the user
        ' selects a row.
        Me.DataGridView1.ClearSelection()
    End Sub

    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        If Me.DataGridView1.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        ' The grid row index is used as the position in BindingSource1, which wraps the same
        ' dtList table.
        Dim index As Integer = Me.DataGridView1.SelectedRows(0).Index
        ' A DBNull or empty note gives an empty string, so no dialog opens.
        If Not String.IsNullOrEmpty(Me.BindingSource1(index).Item("Notes").ToString) Then
            Dim notesform As New GetNotes
            notesform.notesString = Me.BindingSource1(index).item("Notes")
            notesform.ShowDialog()
            notesform.Dispose()
        End If
    End Sub

    Private Sub DataGridView1_DragEnter(sender As Object, e As DragEventArgs) Handles DataGridView1.DragEnter
        e.Effect = DragDropEffects.All
    End Sub

    Private Sub DataGridView1_DragDrop(sender As Object, e As DragEventArgs) Handles DataGridView1.DragDrop
        Dim d As DataObject = CType(e.Data, DataObject)

        If d.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
            ' The payload is split on commas into a type code, a company id and a company name.
            ' For example, "9,C1,Acme" blacklists company C1, shown as Acme. Only type "9" is
            ' handled.
            Dim sp() As String = d.GetData(DataFormats.CommaSeparatedValue, False).split(",")
            Select Case sp(0)
                Case "9"
                    'Drag a Company in the Blacklist Grid
                    If dtList Is Nothing Then Exit Sub
                    ' The new row is only added to the shared DataSet here, with no database
                    ' write, unlike delete, which runs SQL directly.
                    Dim row = dsData.Tables("Blacklists").NewRow
                    row(0) = RSObjectModel.Application.Factory.GetStringKey
                    row("CompanyId") = sp(1)
                    row("ContactId") = Datasource.ActiveContact
                    row("Username") = RSObjectModel.Application.LoginName
                    row("DateEntered") = Date.Now
                    row("Notes") = ""
                    dsData.Tables("Blacklists").Rows.Add(row)

                    Dim dtableRow = dtList.NewRow
                    ' Uses the same key as the DataSet row, so a later delete can find that row by
                    ' BlacklistId.
                    dtableRow(0) = row(0)
                    dtableRow("CompanyName") = sp(2)
                    dtableRow("Username") = RSObjectModel.Application.LoginName
                    dtableRow("DateEntered") = Date.Now
                    dtableRow("Notes") = ""
                    dtList.Rows.Add(dtableRow)

                    Dim notesform As New GetNotes
                    ' If the dialog is not confirmed, both rows keep an empty note.
                    If notesform.ShowDialog = DialogResult.OK Then
                        row("Notes") = notesform.notesString
                        row.EndEdit()
                        dtableRow("Notes") = notesform.notesString
                        dtableRow.EndEdit()
                    End If

                    ' The log entry is written whichever way the notes dialog closed.
                    Datasource.CreateLog(0, Datasource.ActiveContact, "Blacklisted by " & sp(2), notesform.notesString, 1, Date.Now, "")
                    notesform.Dispose()

            End Select
        End If
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        If Me.DataGridView1.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        Dim index As Integer = Me.DataGridView1.SelectedRows(0).Index
        Dim msg = MessageBox.Show("Are you sure you want to delete the selected record ?", "Delete Blacklist Record", MessageBoxButtons.YesNo)
        If msg = DialogResult.No Then
            Exit Sub
        End If

        ' Non-managers may delete only records whose Username matches their login, ignoring case.
        If Not RSObjectModel.Application.Settings.IsManager() Then
            If Not RSObjectModel.Application.LoginName.ToLower = Me.BindingSource1(index).item("Username").ToString.ToLower Then
                MessageBox.Show("You must be a Manager or the creator of the record to delete it")
                Exit Sub
            End If
        End If

        ' Deletes the record from the database at once, keyed by the BlacklistId in column 0.
        RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Delete From Blacklists Where BlacklistId = '{0}'", Replace(Me.BindingSource1(index).item(0).ToString, "'", "''")))
        For Each dsRow As DataRow In dsData.Tables("Blacklists").Select(String.Format("BlacklistId = '{0}'", Replace(Me.BindingSource1(index).item(0).ToString, "'", "''")))
            ' Only rows still in the Added state, meaning rows dropped in this session, are
            ' deleted. Deleting an Added row removes it from the table outright, and rows in any
            ' other state are left unchanged.
            If dsRow.RowState = DataRowState.Added Then dsRow.Delete()
        Next

        Me.BindingSource1.RemoveAt(index)
    End Sub

    ''' <summary>
    ''' Detaches the event handlers, drops the references to the data object and DataSet, and
    ''' disposes the displayed table.
    ''' </summary>
    Public Sub CloseDown()
        RemoveHandler DataGridView1.DoubleClick, AddressOf DataGridView1_DoubleClick
        RemoveHandler DataGridView1.DragEnter, AddressOf DataGridView1_DragEnter
        RemoveHandler DataGridView1.DragDrop, AddressOf DataGridView1_DragDrop
        RemoveHandler ToolStripButton1.Click, AddressOf ToolStripButton1_Click

        dsData = Nothing
        Datasource = Nothing
        If dtList IsNot Nothing Then
            dtList.Dispose()
        End If

        BindingSource1 = Nothing
    End Sub


End Class
