''' <summary>
''' Lists shortlist entries still awaiting action for one user, or for all users, within a chosen
''' date window, and lets the operator mark selected entries as rejected or withdrawn. Load styles
''' the grid, sets a seven-day window and calls GetData. GetData builds a UNION query from the
''' shared user and dateSelection fields, fills or refills dtShortList, and then has List write a
''' computed Action text into each row. The toolstrip controls change user or dateSelection and call
''' GetData again, while UpdateStatus logs and updates each entry in the database and drops it from
''' the table. An interviews form can be docked in the lower split panel, and CloseQuery tears it
''' down before the form closes.
''' </summary>
Public Class PendingCvs2
    ''' <summary>
    ''' Used as a LIKE prefix, so an empty string matches every user name.
    ''' </summary>
    Private user As String = RRdata.sLogInName
    Private dtShortList As DataTable
    Private dateSelection As String
    ''' <summary>
    ''' Created at most once by ToolStripButton7; interviewsShowing tells CloseQuery whether there
    ''' is a form to shut down.
    ''' </summary>
    Private Interviews As Interviews2
    Private interviewsShowing As Boolean = False

    ''' <summary>
    ''' The Vacancies join lets the first WHERE test Vacancies.Status. The column list must match
    ''' selectCVsPending2 in count and order, because UNION combines the two result sets by
    ''' position.
    ''' </summary>
    Private selectCVsPending As String = "SELECT CandidatesList2.ShortlistId,CandidatesList2.ContactId, CandidatesList2.DisplayName, NotInterested, CandidatesList2.CVSent, CandidatesList2.DateCVSent, RejectedOffer, ToBeArranged, Interview1, Rejected, Offered, Accepted, CandidatesList2.UserName, Withdrawn, CandidatesList2.Position, ClientName, CandidatesList2.Company, Contacts.CandidateRef From CandidatesList2 INNER JOIN Contacts ON CandidatesList2.ContactId = Contacts.ContactId Inner Join Vacancies ON CandidatesList2.JobNumber = Vacancies.JobNumber "
    ''' <summary>
    ''' Has no Vacancies join, so these rows are not limited by vacancy status. UNION drops any row
    ''' that both halves return.
    ''' </summary>
    Private selectCVsPending2 As String = "SELECT CandidatesList2.ShortlistId,CandidatesList2.ContactId, CandidatesList2.DisplayName, NotInterested, CandidatesList2.CVSent, CandidatesList2.DateCVSent, RejectedOffer, ToBeArranged, Interview1, Rejected, Offered, Accepted, CandidatesList2.UserName, Withdrawn, CandidatesList2.Position, ClientName, CandidatesList2.Company, Contacts.CandidateRef From CandidatesList2 INNER JOIN Contacts ON CandidatesList2.ContactId = Contacts.ContactId "
    Private getCVsPending As String = " WHERE (Vacancies.Status=0 AND (CandidatesList2.UserName LIKE '{0}%' OR CandidatesList2.UserName='' OR CandidatesList2.UserName is null) AND  (OnHold=0 OR OnHold is NULL) AND Rejected = 0 AND Withdrawn = 0 AND RejectedOffer = 0 AND ({1})) "
    ''' <summary>
    ''' The ORDER BY comes last, so it sorts the whole UNION result rather than this half alone.
    ''' </summary>
    Private getCVsPending2 As String = " WHERE  (CandidatesList2.UserName LIKE '{0}%' OR CandidatesList2.UserName='' OR CandidatesList2.UserName is null) AND  (OnHold=0 OR OnHold is NULL) AND Rejected = 0 AND Withdrawn = 0 AND RejectedOffer = 0 AND ({1}) Order By Company, ClientName, DateCVSent "

    Private Sub PendingCvs2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Pushes the splitter to the bottom so the grid fills the form until the interviews panel
        ' is opened.
        SplitContainer1.SplitterDistance = SplitContainer1.Height - 1
        ToolStripLabel1.Text = RRdata.sLogInName
        SetGrid()
        ' Personal-views-only users cannot switch to another user or to all users.
        If RRdata.PersonalViewsOnly = True Then
            ToolStripButton5.Enabled = False
            ToolStripButton6.Enabled = False
        End If
        ' Sets the same seven-day window as combo index 0: rows whose CV was sent since midnight
        ' seven days ago, or rows registered since then with no CV date yet.
        dateSelection = String.Format("DateCVSent >= '{0}T00:00:00' OR (CandidatesList2.RegDate >= '{0}T00:00:00' AND DateCVSent is Null)", Date.Today.AddDays(-7).ToString("yyyy-MM-dd"))
        GetData()
        ' Attached only after the first fetch, so an index change raised while the form
        ' initialises does not run an extra query.
        AddHandler ToolStripComboBox1.SelectedIndexChanged, AddressOf ToolStripComboBox1_SelectedIndexChanged
    End Sub
    Private Sub GetData()
        ' Date literals are built in en-US. The Finally block puts back RRdata.currentCulture.
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")

        Dim sSelect = New System.Text.StringBuilder()
        sSelect.Append(selectCVsPending)
        ' Quotes in the user name are doubled so it can sit inside a SQL literal. dateSelection is
        ' inserted as it stands.
        sSelect.Append(String.Format(getCVsPending, Replace(user, "'", "''"), dateSelection))
        sSelect.Append(" UNION ")
        sSelect.Append(selectCVsPending2)
        sSelect.Append(String.Format(getCVsPending2, Replace(user, "'", "''"), dateSelection))


        Try
            Cursor.Current = Cursors.WaitCursor
            ' The first call creates and binds the table, and SetColumns adds the Action column.
            ' Later calls clear the same table and merge new rows into it, so the binding and the
            ' Action column survive. Action comes back empty until List fills it.
            If dtShortList Is Nothing Then
                dtShortList = RRdata.DataServer.SQLQuery(sSelect.ToString)
                BindingSource1.DataSource = dtShortList
                DataGridView1.DataSource = BindingSource1
                SetColumns()
            Else
                dtShortList.Clear()
                dtShortList.Merge(RRdata.DataServer.SQLQuery(sSelect.ToString))
                ' Marks the merged rows as unchanged, so the Action edits made by List are the
                ' only pending changes.
                dtShortList.AcceptChanges()
            End If
            If dtShortList Is Nothing Then
                MessageBox.Show("Error reading data")
                Exit Sub
            End If
            ' Runs after every fetch because Action is not read from the database.
            List()

        Catch ex As Exception

            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
            System.Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
        End Try

    End Sub
    ''' <summary>
    ''' Makes the grid read-only with full-row multi-select, and copies to the clipboard with header
    ''' text. It runs before any data is bound.
    ''' </summary>
    Private Sub SetGrid()
        With DataGridView1
            .DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
            .DefaultCellStyle.SelectionBackColor = SystemColors.Highlight

            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray

            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke

            .BorderStyle = BorderStyle.None
            .ReadOnly = True
            .AllowUserToDeleteRows = False
            .AllowUserToAddRows = False
            .AllowDrop = False
            .AutoResizeColumns()
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .MultiSelect = True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .BackgroundColor = Color.White
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .GridColor = Color.Gainsboro

            .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        End With

    End Sub
    ''' <summary>
    ''' Runs only on the first fetch. It adds Action to the table, hides every grid column and then
    ''' shows a fixed set, with the first four placed by DisplayIndex.
    ''' </summary>
    Private Sub SetColumns()
        Dim myColumn As DataColumn
        Try
            myColumn = New DataColumn With {
                .ColumnName = "Action",
                .AllowDBNull = True,
                .DataType = Type.GetType("System.String")
            }
            dtShortList.Columns.Add(myColumn)
            ' Rebound: Mono's grid adds no column for one its bound table gains.
            DataGridView1.DataSource = Nothing
            DataGridView1.DataSource = BindingSource1

            ' Id and flag columns stay in the table for List and UpdateStatus but are hidden from
            ' view.
            For Each col As DataGridViewColumn In DataGridView1.Columns
                col.Visible = False
            Next
            With DataGridView1
                .Columns("Company").Visible = True
                .Columns("Company").DisplayIndex = 0
                .Columns("ClientName").Visible = True
                .Columns("ClientName").HeaderText = "Client"
                .Columns("ClientName").DisplayIndex = 1
                .Columns("DisplayName").Visible = True
                .Columns("DisplayName").HeaderText = "Candidate"
                .Columns("DisplayName").DisplayIndex = 2
                .Columns("CandidateRef").Visible = True
                .Columns("CandidateRef").HeaderText = "Candidate No"
                .Columns("CandidateRef").Width = 120
                .Columns("CandidateRef").DisplayIndex = 3
                ' "d8" pads an integer to eight digits, so 42 shows as 00000042.
                .Columns("CandidateRef").DefaultCellStyle.Format = "d8"
                .Columns("DateCVSent").Visible = True
                .Columns("Position").Visible = True
                .Columns("UserName").Visible = True
                .Columns("UserName").HeaderText = "User"
                .Columns("Action").Visible = True


                .Columns("DateCVSent").DefaultCellStyle.Format = "dd MMM yyyy"


            End With

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Picks each row's Action in order of precedence: ToBeArranged, then a null CVSent, then
    ''' Offered, then Accepted, and otherwise the CVSent-based text. For example, CVSent True,
    ''' Offered False and Accepted True gives "Accepted". Each flag is tested with IsNull before
    ''' CBool, because CBool on DBNull throws.
    ''' </summary>
    Private Sub List()
        Dim action As String
        For Each r As DataRowView In BindingSource1
            action = ""
            If (Not r.Row.IsNull("ToBeArranged")) AndAlso CBool(r.Item("ToBeArranged")) Then
                r.Item("Action") = "Arrange Interview"
                ' Commits the edit on this row view before moving to the next one.
                r.EndEdit()

            ElseIf r.Row.IsNull("CVSent") Then
                r.Item("Action") = "Send CV"
                r.EndEdit()

            Else
                ' CVSent is known to be non-null on this branch.
                If Not r.Item("CVSent") Then
                    action = "Send CV"
                Else
                    action = "Decision on CV/Interview"
                End If
                If (Not r.Row.IsNull("Offered")) AndAlso CBool(r.Item("Offered")) Then
                    r.Item("Action") = "Offered"
                    r.EndEdit()

                ElseIf (Not r.Row.IsNull("Accepted")) AndAlso CBool(r.Item("Accepted")) Then
                    r.Item("Action") = "Accepted"
                    r.EndEdit()
                Else
                    r.Item("Action") = action
                    r.EndEdit()
                End If
            End If

        Next
    End Sub
    ''' <summary>
    ''' The interview form is closed through its own CloseQuery first, then both panels are emptied
    ''' and the binding source is disposed. Always returns True.
    ''' </summary>
    Public Function CloseQuery() As Boolean
        If interviewsShowing = True Then

            Interviews.CloseQuery()
            Interviews = Nothing
        End If
        SplitContainer1.Panel1.Controls.Clear()
        SplitContainer1.Panel2.Controls.Clear()

        BindingSource1.Dispose()
        Me.Close()
        Return True
    End Function


    ''' <summary>
    ''' Bound to DoubleClick. Opens the contact form for the current row; the grid row index is used
    ''' as the BindingSource position because the grid is bound to it. Any error other than a socket
    ''' error, such as having no current row, is ignored.
    ''' </summary>
    Private Sub DataGridView1_Click(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Try
            Dim selectedRow As Integer = DataGridView1.CurrentRow.Index
            RRdata.DisplayForms.ShowForm(GetType(Contact2), BindingSource1(selectedRow)("DisplayName").ToString, BindingSource1(selectedRow)("ContactId"), RRModule.Candidates)
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        GetData()
    End Sub
    ''' <summary>
    ''' Indexes 0 to 2 set 7-, 30- and 90-day windows. Index 3 removes the date limit, and any other
    ''' index keeps the previous window.
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs)
        Select Case ToolStripComboBox1.SelectedIndex
            Case 0
                dateSelection = String.Format("DateCVSent >= '{0}T00:00:00' OR (CandidatesList2.RegDate >= '{0}T00:00:00' AND DateCVSent is Null)", Date.Today.AddDays(-7).ToString("yyyy-MM-dd"))
            Case 1
                dateSelection = String.Format("DateCVSent >= '{0}T00:00:00' OR (CandidatesList2.RegDate >= '{0}T00:00:00' AND DateCVSent is Null)", Date.Today.AddDays(-30).ToString("yyyy-MM-dd"))
            Case 2
                dateSelection = String.Format("DateCVSent >= '{0}T00:00:00' OR (CandidatesList2.RegDate >= '{0}T00:00:00' AND DateCVSent is Null)", Date.Today.AddDays(-90).ToString("yyyy-MM-dd"))

            Case 3
                ' This condition is true for every row, so it matches everything while keeping the
                ' WHERE clause valid.
                dateSelection = "(CandidatesList2.RegDate is null OR CandidatesList2.Regdate is not null)"

        End Select
        GetData()
        DataGridView1.Focus()
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        DataGridView1.SelectAll()
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        UpdateStatus("Rejected")
    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        UpdateStatus("Withdrawn")
    End Sub
    ''' <summary>
    ''' status names the flag column to set to 'True'; it is "Rejected" or "Withdrawn" here. The
    ''' first pass writes a log item for each selected row and collects ids. The second pass updates
    ''' each id and finds its DataRow. Rows are removed only afterwards, because removing rows while
    ''' enumerating dtShortList.Rows breaks the loop.
    ''' </summary>
    Private Sub UpdateStatus(status As String)
        If DataGridView1.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        Dim idList As New List(Of String)
        ' This local shadows the user field. It holds the logged-in user's row, which supplies
        ' ShortUser for the log.
        Dim user As DataRow = RRdata.dtUsers.Rows.Find(RRdata.userId)
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.CreateSpecificCulture("en-US")
        Try
        Dim logText As String
        For Each row As DataGridViewRow In DataGridView1.SelectedRows
            ' Rows are read by grid index before any row is removed, so the index still matches
            ' the BindingSource position.
            idList.Add(BindingSource1(row.Index)("ShortlistId").ToString)
            logText = BindingSource1(row.Index)("DisplayName").ToString & String.Format(" {0} for ", status) & BindingSource1(row.Index)("Position").ToString & " at " & BindingSource1(row.Index)("Company").ToString
            ' Each log item gets a new key from the factory and today's date with a fixed noon
            ' time. The subject is sent as an N'' literal with its quotes doubled.
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Insert Into LogItems (LogItemId, ItemId, LogDate, Subject, Type ,ShortUser, Icon, HasLogData, UserId) Values ('{0}', '{1}','{2}',N'{3}',0,'{4}',1,'False','{5}')", RSObjectModel.Application.Factory.GetStringKey, BindingSource1(row.Index)("ContactId").ToString, Date.Now.ToString("yyyy-MM-ddT12:00:00"), logText.Replace("'", "''"), user.Item("ShortUser").ToString.Replace("'", "''"), RRdata.userId))


        Next
        Dim rowsToBeRemoved As New List(Of DataRow)
        For Each id As String In idList

            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Update CandidatesList2 Set {1} = 'True' Where ShortlistId = '{0}'", id, status))
            For Each row As DataRow In dtShortList.Rows
                If row.Item("ShortlistId").ToString = id Then
                    rowsToBeRemoved.Add(row)
                    ' Only the first row with a matching id is taken.
                    Exit For
                End If
            Next
        Next
        Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
        ' Removing rows from the bound table also removes them from the grid. A refresh would not
        ' bring them back, since the queries require Rejected = 0 and Withdrawn = 0.
        For Each row As DataRow In rowsToBeRemoved
            dtShortList.Rows.Remove(row)

        Next
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
        End Try

    End Sub


    ''' <summary>
    ''' A user chosen in UsersExplorer replaces the user prefix and triggers a fresh fetch. The
    ''' dialog is disposed in Finally.
    ''' </summary>
    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
        Dim usersExp As UsersExplorer = Nothing
        Try
            usersExp = New UsersExplorer()
            If usersExp.ShowDialog() = DialogResult.OK Then
                user = usersExp.SelectedUser
                ToolStripLabel1.Text = user
                GetData()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            usersExp.Dispose()
        End Try


    End Sub

    Private Sub ToolStripButton6_Click(sender As Object, e As EventArgs) Handles ToolStripButton6.Click
        ToolStripLabel1.Text = "All Users"
        ' With an empty prefix the LIKE test matches any name, and the other clauses cover empty
        ' and null names.
        user = ""
        GetData()
    End Sub

    ''' <summary>
    ''' Builds the interviews form only once and embeds it as a child control. TopLevel has to be
    ''' False before a form can be added to Panel2. The splitter moves to half height so the grid
    ''' and interviews share the form.
    ''' </summary>
    Private Sub ToolStripButton7_Click(sender As Object, e As EventArgs) Handles ToolStripButton7.Click
        If interviewsShowing = False Then
            SplitContainer1.SplitterDistance = CInt(SplitContainer1.Height / 2)
            Interviews = New Interviews2()
            With Interviews
                .TopLevel = False
                .Location = New Point(0, 0)
                .Dock = DockStyle.Fill
                .FormBorderStyle = FormBorderStyle.None
                .Show()

                SplitContainer1.Panel2.Controls.Add(Interviews)
                interviewsShowing = True
            End With
        End If
    End Sub
End Class
