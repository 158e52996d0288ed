Imports System.Globalization
Imports System.Threading
Imports System.Windows.Forms
''' <summary>
''' Shows the interviews one user registered within the controller's CV date range in a read-only
''' grid. A cell click loads a client or candidate contact. The context menu opens client,
''' candidate, status or interview forms.
''' </summary>
Public Class InterviewsPending
    Private DataSource As BusinessComponent
    Private dsData As DataSet
    Private Controller As SalesController
    ''' <summary>
    ''' Starts as the login name and is replaced whenever the controller raises FollowUpUser, so
    ''' every later query filters on the user being followed up rather than the logged-in one.
    ''' </summary>
    Private currentUser As Object = RSObjectModel.Application.LoginName
    Private dtInterviews As DataTable
    ''' <summary>
    ''' The inner join on CandidateStatusRecord = ShortListId drops interviews with no matching
    ''' shortlist row. ClientId, CandidateId, shortlistId and InterviewId stay hidden in the grid
    ''' but are read back by the click and menu handlers.
    ''' </summary>
    Private selectCVsPending As String = "SELECT CandidatesList2.ClientName, CandidatesList2.Company, Interviews.CandidateName, Interviews.RegDate, CandidatesList2.Position, Interviews.ClientId, Interviews.CandidateId, " &
                "candidatesList2.shortlistId, Interviews.InterviewId " &
                "FROM Interviews INNER JOIN  CandidatesList2 ON Interviews.CandidateStatusRecord = CandidatesList2.ShortListId "
    ''' <summary>
    ''' Placeholder {0} takes the user with quotes doubled, and {1} and {2} take yyyy-MM-dd dates.
    ''' The fixed times make both ends inclusive of whole days, so a range from day A to day B
    ''' covers A at 00:00:00 through B at 23:59:59.
    ''' </summary>
    Private getInterviews As String = " WHERE (Interviews.UserName = '{0}' AND Interviews.RegDate >= '{1}T00:00:00' AND Interviews.RegDate <= '{2}T23:59:59' )"
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DataSource = RSObjectModel.Application.ActiveDocument.DataObject
        ' The document's shared data set; the interview menu imports missing rows into its
        ' Interviews table, and EndEdit disposes it.
        dsData = DataSource.GetDataSet
        Controller = CType(RSObjectModel.Application.ActiveDocument.Inspector, CallList).Controller

        ' The two handlers added here, and RefreshList added in Load, are all removed in EndEdit.
        DataSource.EditStart(Me)
        AddHandler Controller.DisplayInterviews, AddressOf ShowInterviews
        AddHandler Controller.FollowUpUser, AddressOf OnUserChanged
    End Sub

    ''' <summary>
    ''' Must be called by the owner before the form goes away so the controller stops calling
    ''' ShowInterviews on it. Any exception is swallowed, so later steps can be skipped silently.
    ''' Afterwards DataSource is Nothing, which is why RowsRemoved checks Disposing.
    ''' </summary>
    Public Sub EndEdit()
        Try
            RemoveHandler Controller.DisplayInterviews, AddressOf ShowInterviews
            RemoveHandler Controller.FollowUpUser, AddressOf OnUserChanged
            RemoveHandler Controller.RefreshList, AddressOf ShowInterviews
            dsData.Dispose()
            DataSource = Nothing
            Controller = Nothing

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' No query runs here; the grid stays empty until the controller raises DisplayInterviews,
    ''' RefreshList or FollowUpUser.
    ''' </summary>
    Private Sub InterviewsPending_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With Me.DataGridView1
            .DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
            .DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
            .BorderStyle = BorderStyle.None
            .ReadOnly = True
            .AllowUserToDeleteRows = False
            .AllowUserToAddRows = False
            .AllowDrop = True
            .AutoResizeColumns()
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .MultiSelect = False
            .BackgroundColor = System.Drawing.Color.White
            .RowsDefaultCellStyle.BackColor = System.Drawing.Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = System.Drawing.Color.WhiteSmoke
            .GridColor = System.Drawing.Color.Gainsboro
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .ContextMenuStrip = ContextMenuStrip1

        End With
        ' Subscribed at load rather than in the constructor, so RefreshList events raised before
        ' the form loads are not received.
        AddHandler Controller.RefreshList, AddressOf ShowInterviews
    End Sub

    Private Sub OnUserChanged(ByVal user As String)
        currentUser = user
        ShowInterviews()

    End Sub
    Private Sub ShowInterviews()

        ' Forces a Gregorian en-US culture so the yyyy-MM-dd dates in the query are formatted
        ' consistently. The Finally block restores the application culture even when the query
        ' fails.
        Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("en-US")
        Try
            Cursor.Current = Cursors.WaitCursor
            If dtInterviews IsNot Nothing Then
                ' Binding is suspended before the old table is disposed so the grid does not read
                ' from it; it is resumed once the new table arrives.
                BindingSource1.SuspendBinding()
                dtInterviews.Dispose()
            End If
            ' Doubling single quotes keeps a user name such as O'Neil inside its SQL literal.
            dtInterviews = RRdata.DataServer.SQLQuery(selectCVsPending & String.Format(getInterviews, Replace(CStr(currentUser), "'", "''"), Controller.CVStartDate.ToString("yyyy-MM-dd"), Controller.CVEndDate.ToString("yyyy-MM-dd")))

            If dtInterviews Is Nothing Then Exit Sub
            BindingSource1.ResumeBinding()
            BindingSource1.DataSource = dtInterviews
            DataGridView1.DataSource = BindingSource1
            ' Assigning a new data source regenerates the grid's columns, so visibility and
            ' headers are reapplied after every reload.
            InterviewList()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
            Thread.CurrentThread.CurrentCulture = RRdata.currentCulture

        End Try
    End Sub

    ''' <summary>
    ''' Hides every column, then reveals five by the query's field names and orders Client, Company
    ''' and Candidate first. A missing name throws and is shown in a message box.
    ''' </summary>
    Private Sub InterviewList()
        Try
            For Each col As DataGridViewColumn In DataGridView1.Columns
                col.Visible = False
            Next

            With Me.DataGridView1
                .Columns.Item("ClientName").Visible = True
                .Columns("ClientName").HeaderText = "Client"
                .Columns("ClientName").DisplayIndex = 0
                .Columns.Item("Company").Visible = True
                .Columns("Company").DisplayIndex = 1
                .Columns.Item("CandidateName").Visible = True
                .Columns("CandidateName").HeaderText = "Candidate"
                .Columns("CandidateName").DisplayIndex = 2
                .Columns.Item("RegDate").Visible = True
                .Columns("RegDate").HeaderText = "Interview Created"
                .Columns.Item("Position").Visible = True

            End With
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If e.RowIndex >= 0 Then
            ' A click on the row header selects the ClientName cell, so the client branch below is
            ' taken.
            If e.ColumnIndex < 0 Then
                DataGridView1.Rows(e.RowIndex).Cells("ClientName").Selected = True
            End If
            ' The branch depends on the header text set in InterviewList: only "Candidate" opens
            ' the candidate, and every other column opens the client. Renaming that header changes
            ' this behaviour.
            Dim sColumnName = DataGridView1.Columns(DataGridView1.SelectedCells(0).ColumnIndex).HeaderText
            If sColumnName = "Candidate" Then
                'user has selected the candidate so open the candidate's contact
                DataSource.GetContactLogs(BindingSource1(e.RowIndex)("CandidateId"))
                DataSource.FindContact(BindingSource1(e.RowIndex)("CandidateId"))
                DataSource.OpenContact(BindingSource1(e.RowIndex)("CandidateId"))
            Else
                'user has selected on something other than candidate
                DataSource.GetContactLogs(BindingSource1(e.RowIndex)("ClientId"))
                DataSource.FindContact(BindingSource1(e.RowIndex)("ClientId"))
                DataSource.OpenContact(BindingSource1(e.RowIndex)("ClientId"))
            End If
            DataGridView1.Focus()
        End If

    End Sub

    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Try
            ' Leaves silently when there is no current row or the list is empty; any error while
            ' opening the form is ignored.
            If DataGridView1.CurrentRow Is Nothing Then Exit Sub
            If BindingSource1.Count = 0 Then Exit Sub
            If DataGridView1.CurrentRow.Index < 0 Then Exit Sub
            ' Opens the client form for the binding source's current row, which follows the grid's
            ' current row.
            RRdata.DisplayForms.ShowForm(GetType(Contact2), BindingSource1.Current("ClientName"), BindingSource1.Current("ClientId"), RRModule.Clients)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub DataGridView1_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        ' Reports the binding source's total count, not the number of rows just added.
        RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " Interview Items")
    End Sub

    Private Sub DataGridView1_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        ' Mono's grid removes its rows while the closed tab disposes it, after EndEdit let go of DataSource.
        If Disposing Then Return
        RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " Interview Items")
        ' Once the last row is gone, the contact shown elsewhere for this list is cleared.
        If BindingSource1.Count = 0 Then
            DataSource.ClearContact()
        End If
    End Sub

    Private Sub ShowClientFormToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowClientFormToolStripMenuItem.Click
        ' Passing Nothing is harmless because the double-click handler does not read its
        ' arguments.
        DataGridView1_DoubleClick(Me, Nothing)
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click

    End Sub

    Private Sub ShowCandidateFormToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowCandidateFormToolStripMenuItem.Click
        Try
            If DataGridView1.CurrentRow Is Nothing Then Exit Sub
            ' Uses the first selected cell's row, then opens the candidate form for the binding
            ' source's current row.
            If DataGridView1.SelectedCells(0).OwningRow.Index = -1 Then Exit Sub

            RRdata.DisplayForms.ShowForm(GetType(Contact2), BindingSource1.Current("CandidateName"), BindingSource1.Current("CandidateId"), RRModule.Candidates)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub ShowCandidateStatusToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowCandidateStatusToolStripMenuItem.Click
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        Dim index As Integer = DataGridView1.SelectedCells(0).OwningRow.Index
        ' DataColumnCollection lookups fall back to case-insensitive matching, so "ShortListId"
        ' finds the query's shortlistId column. The modal dialog is disposed once it closes.
        Dim setStatus As New SetStatus(BindingSource1(index)("ShortListId"), False)
        setStatus.ShowDialog()
        setStatus.Dispose()

    End Sub

    Private Sub ShowInterviewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowInterviewToolStripMenuItem.Click
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        Dim index As Integer = DataGridView1.SelectedCells(0).OwningRow.Index
        If index = -1 Then Exit Sub
        Dim interviewId = BindingSource1(index)("InterviewId").ToString
        ' Rows.Find searches the primary key of the document's Interviews table. NewInterview is
        ' only opened once the row exists there.
        Dim rowItem As DataRow = dsData.Tables("Interviews").Rows.Find(interviewId)
        If rowItem Is Nothing Then
            ' When the row is not cached, it is fetched from the server with quotes in the id
            ' doubled.
            Dim itemData As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery($"Select * from Interviews Where InterviewId = '{Replace(interviewId, "'", "''")}'")
            If itemData Is Nothing OrElse itemData.Rows.Count = 0 Then Exit Sub
            ' Accepting changes marks the fetched row Unchanged before ImportRow copies it, so the
            ' import is not seen as a new insert.
            itemData.Rows(0).AcceptChanges()
            dsData.Tables("Interviews").ImportRow(itemData.Rows(0))
            itemData.Dispose()
            ' Looks the row up again to confirm the import landed under that key before opening
            ' the interview.
            rowItem = dsData.Tables("Interviews").Rows.Find(interviewId)
            If rowItem Is Nothing Then Exit Sub
        End If
        Dim interview As New NewInterview(DataSource, interviewId)
        ' Marks the dialog as editing the existing interview rather than creating one.
        interview.IsNewInterview = False
        interview.ShowDialog()
        interview.Dispose()

    End Sub
End Class
