''' <summary>
''' Shows the vacancies linked to one contact in a grid, read from Collections joined to Vacancies
''' where the contact is the ObjectId and ItemType matches the list kind chosen in the constructor.
''' The contact id arrives through the data source's OnOpenContact event. Load builds the status
''' context menu from settings rows, then calls GetData and SetGrid, but stops first if no contact
''' id has been set by then. Adding, status changes, moving and deleting write to Collections
''' through direct SQL, then call GetData so the grid is reloaded from the table. CloseDown detaches
''' the event and releases the data references.
''' </summary>
Public Class CandidateVacancies
    ''' <summary>
    ''' Document data object used for vacancy lookups, journal and log writes and the OnOpenContact
    ''' event; CloseDown sets it to Nothing.
    ''' </summary>
    Private Datasource As BusinessComponent
    Private dsData As DataSet

    ''' <summary>
    ''' Contact whose list is shown; it stays empty until OnOpenContact runs, and an empty value
    ''' makes Load skip all loading.
    ''' </summary>
    Dim contactId As String = ""

    ''' <summary>
    ''' Collections.ItemType used to filter, insert and describe rows: 3 for the long list and 4 for
    ''' the target list. Any other list type leaves the default of 3.
    ''' </summary>
    Dim itemType As Integer = 3
    ''' <summary>
    ''' Result table of the latest GetData query, bound through BindingSource1 and replaced on each
    ''' reload.
    ''' </summary>
    Private dtLongList As DataTable

    Public Sub New(listType As String)
        InitializeComponent()
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = Datasource.GetDataSet()
        Datasource.RegisterForClose(Me)

        ' Matching ignores case. For "longlist" the button that sets ItemType to 3 is hidden,
        ' since those rows already have that type.
        Select Case listType.ToLower
            Case "longlist"
                itemType = 3
                ToolStripButton3.Visible = False
            Case "target"
                itemType = 4

        End Select

        ' OnOpenContact only stores the id; the grid is filled later by Load.
        AddHandler Datasource.OnOpenContact, AddressOf OnOpenContact
    End Sub

    Private Sub CandidateVacancies_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If String.IsNullOrEmpty(contactId) Then Exit Sub

        ' Settings rows with Id 194 drive the context menu: each distinct StrValue1 becomes a
        ' top-level item, and a non-empty StrValue2 becomes a child item under it.
        Dim dView As New DataView(RRdata.dtSettings)
        dView.RowFilter = "Id=194"

        If dView.Count > 0 Then
            Dim Added As New List(Of String)
            ' Both menus are cleared first so a repeated Load does not duplicate items;
            ' SetStatusToolStripMenuItem is cleared but not refilled here.
            Me.SetStatusToolStripMenuItem.DropDownItems.Clear()
            Me.ContextMenuStrip1.Items.Clear()
            ' Sorting groups rows that share a parent, while the Added list is what stops a parent
            ' from being created twice.
            dView.Sort = "StrValue1 ASC"

            For Each drView As DataRowView In dView
                Dim menu As ToolStripMenuItem
                ' For rows (A, ""), (B, x), (B, y): A is added with a click handler, B is added
                ' once without one, then x and y go under B, with the second B found through
                ' Items.Find.
                If Not Added.Contains(drView.Item("StrValue1").ToString) Then

                    Added.Add(drView.Item("StrValue1").ToString)

                    If String.IsNullOrEmpty(drView.Item("StrValue2").ToString) Then
                        menu = Me.ContextMenuStrip1.Items.Add(drView.Item("StrValue1").ToString, Nothing, New EventHandler(AddressOf Me.OnMenuClick))
                    Else
                        menu = Me.ContextMenuStrip1.Items.Add(drView.Item("StrValue1").ToString)

                    End If

                    ' The Name lets Items.Find locate this parent when a later row repeats
                    ' StrValue1.
                    menu.Name = drView.Item("StrValue1").ToString
                Else
                    ' Menu already exists
                    Dim obj As Object = Me.ContextMenuStrip1.Items.Find(drView.Item("StrValue1").ToString, False)(0)
                    menu = DirectCast(obj, ToolStripMenuItem)
                End If

                If Not String.IsNullOrEmpty(drView.Item("StrValue2").ToString) Then
                    menu.DropDownItems.Add(drView.Item("StrValue2").ToString, Nothing, New EventHandler(AddressOf OnMenuClick))
                End If

            Next

        End If
        dView.Dispose()

        GetData()

        SetGrid()

    End Sub
    Private Sub OnMenuClick(sender As Object, e As EventArgs)
        ' The clicked item's caption is the status written, so StrValue1 or StrValue2 text becomes
        ' the ListName value as it stands.
        UpdateStatus(sender.text)
    End Sub

    Sub OnOpenContact(Id As String)
        contactId = Id

    End Sub


    Public Sub GetData()
        Try
            Cursor.Current = Cursors.WaitCursor

            ' The previous table is disposed before the new query result replaces it.
            If dtLongList IsNot Nothing Then dtLongList.Dispose()
            ' Aliases give the names the rest of the form reads: Position, Client, Status,
            ' VacancyId, ListItemId, ContactId, Date Added and Added By. The contact id goes in as
            ' a quoted literal through SqlText, and itemType as a bare number.
            dtLongList = RRdata.DataServer.SQLQuery(String.Format("SELECT  Collections.ObjectId as ContactId,Collections.ListItemId, Vacancies.Company, Vacancies.JobTitle AS Position, Vacancies.DisplayName AS Client, Collections.ListName AS Status, Collections.ListId as VacancyId, Collections.RegDate As 'Date Added', Collections.Username As 'Added By' FROM Collections INNER JOIN  Vacancies ON Collections.ListId = Vacancies.JobNumber Where Collections.ObjectId='{0}' AND ItemType={1} ", SqlText(contactId), itemType.ToString))

            BindingSource1.DataSource = dtLongList
            DataGridView1.DataSource = BindingSource1

            ' Selecting the first row gives the toolbar buttons and the status menu a target right
            ' after loading.
            If BindingSource1.Count > 0 Then
                DataGridView1.Rows(0).Selected = True
            End If
            ToolStripStatusLabel1.Text = BindingSource1.Count.ToString & " Vacancies"

        Catch ex As Exception
            ' Errors are shown as full exception text, and the Finally block restores the cursor
            ' in both cases.
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub SetGrid()
        ' All columns are hidden first and then six are shown, so ListItemId, VacancyId and
        ' ContactId stay bound but unseen. The names below must match the aliases in GetData.
        For Each column As DataGridViewColumn In DataGridView1.Columns
            column.Visible = False
        Next

        With DataGridView1
            .BackgroundColor = System.Drawing.Color.White
            .RowHeadersDefaultCellStyle.BackColor = System.Drawing.Color.White

            ' Change the selection settings
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = System.Drawing.Color.DimGray
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .MultiSelect = True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' AllowDrop lets the DragDrop handler receive vacancies dragged onto the grid.
            .AllowDrop = True

            .DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
            .DefaultCellStyle.SelectionBackColor = SystemColors.Highlight

            ' Set the background color for all rows and for alternating rows. 
            ' The value for alternating rows overrides the value for all rows. 
            .DefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = System.Drawing.Color.WhiteSmoke
            .GridColor = System.Drawing.Color.Gainsboro

            .Columns("Company").Visible = True
            .Columns("Position").Visible = True
            .Columns("Client").Visible = True
            .Columns("Status").Visible = True
            .Columns("Date Added").Visible = True
            .Columns("Added By").Visible = True

        End With
    End Sub
    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick

        Try
            Dim indexrow As Integer

            ' Only the first selected row is opened; its Company and VacancyId are passed to
            ' ShowForm for a Vacancy3 form.
            indexrow = DataGridView1.SelectedRows(0).Index
            If indexrow < 0 Then Return

            RRdata.DisplayForms.ShowForm(GetType(Vacancy3), BindingSource1(indexrow)("Company").ToString, BindingSource1(indexrow)("VacancyId").ToString)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)

        End Try
    End Sub
    Private Sub DataGridView1_DragEnter(sender As Object, e As DragEventArgs) Handles DataGridView1.DragEnter
        e.Effect = DragDropEffects.All
    End Sub


    Private Sub DataGridView1_DragDrop(sender As Object, e As DragEventArgs) Handles DataGridView1.DragDrop

        Dim data() As String = Nothing
        Try
            Dim dataObject As DataObject = e.Data
            ' The payload is comma-separated text with a type flag first and the vacancy id
            ' second. For example, "1,ABC" adds vacancy ABC, and any other flag is ignored.
            If dataObject.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
                data = dataObject.GetData(DataFormats.CommaSeparatedValue, False).split(",")
                ' Binding is suspended while AddRecord runs and resumed once it returns.
                BindingSource1.SuspendBinding()

                Select Case data(0)  ' flag

                    Case "1" 'vacancy

                        AddRecord(data(1)) 'Vacancyid is second item

                End Select
                BindingSource1.ResumeBinding()


            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub AddRecord(vacancyId As String)


        ' The vacancy must exist in the data source; an unknown id adds nothing and logs nothing.
        Dim row As DataRow = Datasource.FindVacancy(vacancyId)

        If row IsNot Nothing Then

            Dim company As String = row.Item("Company").ToString
            Dim position As String = row.Item("JobTitle").ToString
            Dim newid As String = RSObjectModel.Application.Factory.GetStringKey
            ' {5} is the unquoted ItemType number, while {0} to {4} are quoted strings. New rows
            ' start with ListName 'Added', IsLocked 'False' and today's date as yyyy-MM-dd.
            Dim sql1 As String = "Insert Into Collections (ListItemId, ObjectId, ItemType, ListId, RegDate, IsLocked, ListName, Username) Values ('{0}','{1}',{5},'{2}','{3}','False', 'Added', '{4}')"
            RRdata.DataSave.SQLNonQuery(String.Format(sql1, SqlText(newid), SqlText(contactId), SqlText(vacancyId), Date.Today.ToString("yyyy-MM-dd"), SqlText(RSObjectModel.Application.LoginName), itemType.ToString))

            ' A journal entry of type 53 and a Target list log are written only for target rows
            ' with SaleSupportRecords on. Every other case logs as Long list, including target
            ' adds with that setting off.
            If itemType = 4 And CType(RSObjectModel.Application.Settings, Settings).SaleSupportRecords Then
                Datasource.InsertJournalEntry(53, newid, vacancyId, contactId)
                Datasource.CreateLog(RSObjectModel.JournalAction.None, contactId, String.Format("Added to Target list for position of {0} at {1}", position, company), "", 1, Date.Now, "")
            Else
                Datasource.CreateLog(RSObjectModel.JournalAction.None, contactId, String.Format("Added to Long list for position of {0} at {1}", position, company), "", 1, Date.Now, "")

            End If
            GetData()

        End If
    End Sub
    ''' <summary>
    ''' Each fixed menu handler passes a literal status to UpdateStatus; the literal, not the
    ''' handler's name, decides the ListName stored.
    ''' </summary>
    Private Sub MessageSentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MessageSentToolStripMenuItem.Click
        UpdateStatus("Added")
    End Sub
    Private Sub PendingDecisionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PendingDecisionToolStripMenuItem.Click
        UpdateStatus("Contacted - Pending Response")
    End Sub

    Private Sub NotInterestedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotInterestedToolStripMenuItem.Click
        UpdateStatus("Repeat Contact - Pending Response")
    End Sub
    Private Sub NoResponseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NoResponseToolStripMenuItem.Click
        UpdateStatus("No Response")
    End Sub
    Private Sub UpdateStatus(status As String)

        Dim row As DataRow
        Dim company As String
        Dim position As String
        Dim notes As String

        ' With no selection nothing is written or reloaded.
        If DataGridView1.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        Try

            notes = String.Empty
            Cursor.Current = Cursors.WaitCursor

            ' Each selected row gets its own UPDATE, an in-memory Status change and a log entry
            ' against that row's ContactId. A row whose vacancy is no longer found is still
            ' updated but not logged.
            For Each dgr As DataGridViewRow In DataGridView1.SelectedRows
                RRdata.DataSave.SQLNonQuery(String.Format("Update Collections Set ListName='{1}' Where ListItemId='{0}'", SqlText(BindingSource1(dgr.Index)("ListItemId").ToString()), SqlText(status)))

                BindingSource1(dgr.Index)("Status") = status


                row = Datasource.FindVacancy(BindingSource1(dgr.Index)("VacancyId").ToString)

                If row IsNot Nothing Then

                    company = row.Item("Company").ToString
                    position = row.Item("JobTitle").ToString
                    ' Only ItemType 3 is described as Long list; any other value is described as
                    ' Target list.
                    If itemType = 3 Then
                        notes = String.Format("Status changed to {0} in Long list for position of {1} at {2}", status, position, company)
                    Else
                        notes = String.Format("Status changed to {0} in Target list for position of {1} at {2}", status, position, company)
                    End If
                    RRdata.Logger1.CreateLogNoData(RSObjectModel.JournalAction.None, BindingSource1(dgr.Index)("ContactId").ToString(), notes, 1, "")

                End If

            Next

            ' After every row is done, edits are committed and GetData reloads from the database,
            ' so the grid shows stored values before the selection is cleared.
            BindingSource1.EndEdit()
            GetData()
            DataGridView1.ClearSelection()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub UpdateStatus1(ByVal listItemId As String, ByVal status As String)

        Try
            Cursor.Current = Cursors.WaitCursor

            RRdata.DataSave.SQLNonQuery(String.Format("Update Collections Set ListName='{1}' Where ListItemId='{0}'", SqlText(listItemId), SqlText(status)))
            BindingSource1(Me.DataGridView1.SelectedRows(0).Index)("Status") = status

            BindingSource1.EndEdit()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        If DataGridView1.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        ' Insert into candidates Vacancies 
        Dim RowIndex As Integer = DataGridView1.SelectedRows(0).Index

        Dim vacancyId As String = BindingSource1(RowIndex)("VacancyId").ToString

        Dim listItemId As String = BindingSource1(RowIndex)("ListItemId").ToString

        ' The vacancy of each selected row is added to the client list before the status
        ' changes.
        For Each dgr As DataGridViewRow In DataGridView1.SelectedRows
            ' AddVacancyToClientList runs for every selected row, but only once per row even if
            ' rows share a vacancy.
            Datasource.AddVacancyToClientList(BindingSource1(dgr.Index)("VacancyId").ToString)
        Next

        UpdateStatus("Added to Client List")

    End Sub
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        If DataGridView1.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        ' Only the first selected row is moved. Setting ItemType to 3 takes it out of this target
        ' view after GetData reloads.
        Dim RowIndex As Integer = DataGridView1.SelectedRows(0).Index

        Dim listItemId As String = BindingSource1(RowIndex)("ListItemId").ToString

        Dim sql As String = "Update Collections Set ItemType=3 where ListItemId='{0}'"

        ' The message shows only when SQLNonQuery returns True, but the grid reloads either way.
        If RRdata.DataSave.SQLNonQuery(String.Format(sql, SqlText(listItemId))) Then
            MessageBox.Show("Candidate added to LongListed")
        End If
        GetData()

    End Sub
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        If DataGridView1.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        ' Only the first selected row is deleted, with no confirmation, and the grid then reloads.
        Dim RowIndex As Integer = DataGridView1.SelectedRows(0).Index

        Dim listItemId As String = BindingSource1(RowIndex)("ListItemId").ToString


        RRdata.DataSave.SQLNonQuery(String.Format("Delete From Collections Where ListItemId='{0}'", SqlText(listItemId)))
        GetData()
    End Sub

    Public Sub CloseDown()
        ' Removes the handler added in the constructor so the data source stops calling
        ' OnOpenContact on this form.
        RemoveHandler Datasource.OnOpenContact, AddressOf OnOpenContact
        Datasource = Nothing
        dsData = Nothing

        BindingSource1.Dispose()

    End Sub


    ''' <summary>
    ''' Handling DataError, even with an empty body, stops the grid from showing its default error
    ''' dialog for bad cell data.
    ''' </summary>
    Private Sub DataGridView1_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
    End Sub

    Private Sub FeedbackRequestToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FeedbackRequestToolStripMenuItem.Click
        UpdateStatus("Not Interested")
    End Sub

    Private Sub FeedbackReminderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FeedbackReminderToolStripMenuItem.Click
        UpdateStatus("Booked for Presentation")
    End Sub

    Private Sub OOOCallBackToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OOOCallBackToolStripMenuItem.Click
        UpdateStatus("O.O.O Call Back")
    End Sub

    Private Sub VerbalPresentationPendingDecisionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerbalPresentationPendingDecisionToolStripMenuItem.Click
        UpdateStatus("Verbal Presentation - Pending Decision")
    End Sub

    Private Sub EmailPresentationPendingDecisionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmailPresentationPendingDecisionToolStripMenuItem.Click
        UpdateStatus("Email Presentation - Pending Decision")
    End Sub

    Private Sub AddedToClientListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddedToClientListToolStripMenuItem.Click
        UpdateStatus("Added to Client List")
    End Sub

    ' Doubles single quotes so a value can sit inside a quoted SQL literal.
    Private Function SqlText(value As String) As String
        ' Nothing becomes an empty string; for example, O'Neil becomes O''Neil.
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function
End Class
