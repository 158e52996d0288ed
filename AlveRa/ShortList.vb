' Shows the shortlist of candidates for one vacancy, held in the shared dataset's CandidatesList2
' table and viewed through a binding source that is filtered by job number. The constructor takes
' the active document's data object and subscribes to its vacancy clicks. Each click loads that
' vacancy's rows from the data server, merges them into the dataset and narrows the filter.
' Candidates join by drag and drop or through AddToShortList, and each way saves the table
' afterwards; removal deletes the database row and then the local row. CloseDown detaches the
' event handlers and clears the data object reference.
Imports AlveRa.RRdata

Public Class ShortList
    ''' <summary>
    ''' Shared data object of the active document; all lookups, saves and logging go through it, and
    ''' CloseDown sets it to Nothing.
    ''' </summary>
    Private Datasource As BusinessComponent
    Private dsData As DataSet
    ''' <summary>
    ''' Job number of the vacancy last picked in OnClicked; new shortlist rows and interview lookups
    ''' use it, so it stays empty until a vacancy has been clicked.
    ''' </summary>
    Private jobNumber As String
    ''' <summary>
    ''' Vacancy row for jobNumber, or Nothing when the key is absent from VacanciesTable; drops are
    ''' refused while it is Nothing, and AddToShortList then skips the vacancy details.
    ''' </summary>
    Private drVacancy As DataRow

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = Datasource.GetDataSet
        Datasource.RegisterForClose(Me)

        ' The delegate keeps a reference to this form in the data object until CloseDown removes
        ' it.
        AddHandler Datasource.OnVacancyClicked, AddressOf Me.OnClicked
    End Sub

 
    Private Sub ShortList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With DataGridView1
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .GridColor = Color.Gainsboro
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowDrop = True
        End With

        ' The binding source shows the whole CandidatesList2 table until OnClicked sets a filter.
        BindingSource1.DataSource = dsData
        BindingSource1.DataMember = "CandidatesList2"
        ' Mono's grid makes all its columns again when its window is made, so the window is made
        ' first.
        Dim gridWindow As IntPtr = DataGridView1.Handle
        DataGridView1.DataSource = BindingSource1

        ' Columns are configured only after binding, since binding is what creates them.
        SetColumns()

    End Sub
    Private Sub SetColumns()
        ' Every bound column is hidden first so that only DisplayName shows, whatever columns the
        ' table holds.
        For Each col As DataGridViewColumn In DataGridView1.Columns
            DataGridView1.Columns(col.Name).Visible = False
        Next

        With DataGridView1
            .Columns("DisplayName").Visible = True
            .Columns("DisplayName").HeaderText = "Candidate (Double Click)"
            ' Mono's grid fills its width again only on a layout, not when columns are hidden.
            .PerformLayout()
        End With

    End Sub
    ''' <summary>
    ''' jobNumber is set before the lookups, so it keeps the new id even when loading fails and the
    ''' error is shown in a message box.
    ''' </summary>
    Private Sub OnClicked(Id As String) 'is raised when a job number has been picked from the job numbers window

        Try
            jobNumber = Id

            ' Rows.Find searches on VacanciesTable's primary key; an unknown job number leaves
            ' drVacancy as Nothing.
            drVacancy = Datasource.VacanciesTable.Rows.Find(Id)

            ' Single quotes in the id are doubled so that the value stays inside the quoted
            ' literal, e.g. AB'1 becomes AB''1.
            Dim dtShortList As DataTable = DataServer.SelectFromTable("CandidatesList2", $"JobNumber = '{Replace(Id, "'", "''")}'")
            ' AcceptChanges marks the fetched rows as unchanged, so they arrive in the shared
            ' dataset as loaded rows and not as pending additions.
            dtShortList.AcceptChanges()
            ' Where the table has a primary key, Merge updates rows already loaded for this
            ' vacancy instead of adding them again.
            dsData.Merge(dtShortList)
            dtShortList.Dispose()

            ' Rows merged from earlier clicks stay in the table; the filter limits the grid to
            ' this vacancy's rows.
            BindingSource1.Filter = $"JobNumber = '{Replace(Id, "'", "''")}'"

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub DataGridView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragEnter
        'Candidates can be added to the list by drag and drop from the contacts

        e.Effect = DragDropEffects.All
    End Sub
    Private Sub DataGridView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragDrop

        Dim data As DataObject = e.Data
        Dim dr As DataRow = Nothing
        Dim Id As String = ""

        Dim dt As DataTable = Datasource.GetDataSet.Tables("CandidatesList2")
        If data.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then 'handle drop of a contact

            ' The payload must be at least two comma-separated fields, with the first parsing to
            ' 0; e.g. "0,C12" gives Id C12, while "1,C12" or a single field ends the drop.
            Dim vs As String() = data.GetData(DataFormats.CommaSeparatedValue, False).split(",")
            Dim kind As Integer
            If vs.Length < 2 OrElse Not Integer.TryParse(vs(0), kind) OrElse kind <> 0 Then Exit Sub

            Id = vs(1)

            'Look for the candidate 
            Dim drContact As DataRow = Datasource.FindContact(Id)
            If drContact Is Nothing Then Exit Sub
            If drVacancy Is Nothing Then Exit Sub

            ' Column 1 of the contact row holds the contact kind, and anything other than
            ' RRModule.Candidates is refused.
            If CInt(drContact(1)) <> RRModule.Candidates Then Exit Sub 'only candidates can be added to the Shortlist

            dr = dt.NewRow

            ' Column 0 is the shortlist key, taken fresh from the application factory.
            dr(0) = RSObjectModel.Application.Factory.GetStringKey
            dr("RegDate") = Date.Today.Date
            dr("JobNumber") = jobNumber
            dr("Position") = drVacancy("JobTitle").ToString
            dr("UserId") = userId
            dr("ContactId") = Id
            dr("DisplayName") = drContact("DisplayName").ToString
            dr("Interested") = False
            dr("NotInterested") = False
            dr("CVReceived") = False
            dr("CVRevised") = False
            dr("CVSent") = False
            dr("DateCVSent") = DBNull.Value
            dr("Rejected") = False
            dr("Offered") = False
            dr("Interview1") = DBNull.Value
            dr("ToBeArranged") = False
            dr("Accepted") = False
            dr("Withdrawn") = False
            dr("RejectedOffer") = False
            dr("UserId") = userId
            dr("InterviewNumber") = ""
            dr("StartDate") = DBNull.Value
            dr("Notes") = ""

            ' The client is the vacancy's contact, and the optional columns below are filled only
            ' where this table defines them.
            Dim drClient As DataRow = Datasource.FindContact(drVacancy("ContactId").ToString)
            If dt.Columns.Contains("ClientId") Then
                dr("ClientId") = drClient("ContactId").ToString
            End If

            If dt.Columns.Contains("Company") Then
                dr("Company") = drVacancy("Company").ToString
            End If

            If dt.Columns.Contains("CompanyId") Then
                dr("CompanyId") = drVacancy("CompanyId").ToString
            End If

            If dt.Columns.Contains("ClientName") Then      'Has to be displayname to use lookup
                dr("ClientName") = drClient("DisplayName").ToString
            End If

            dr("Username") = RSObjectModel.Application.LoginName

        End If

        ' dr stays Nothing when the drop carries no comma-separated value, so any other kind of
        ' drop does nothing.
        If dr Is Nothing Then Exit Sub

        ' The log entry reads Company and CompanyId from the new row before the row is added to
        ' the table.
        Datasource.CreateLog(EnumLogCategory.Contact, Id, dr("DisplayName").ToString + " added to short list for " + dr("Company").ToString, "", 1, Date.Now, dr("CompanyId").ToString)

        dt.Rows.Add(dr)

        Datasource.SaveTable("CandidatesList2")

        BindingSource1.EndEdit()
        DataGridView1.Refresh()

    End Sub
    Private Sub DataGridView1_Click(sender As Object, e As EventArgs) Handles DataGridView1.Click
        'A contact has been clicked on the grid

        Try

            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

            ' The grid row index also serves as the binding source index, because the grid is
            ' bound to that source in the same order.
            Dim iRow As Integer = DataGridView1.SelectedRows(0).Index

            Dim dr As DataRow = Datasource.FindContact(BindingSource1.Item(iRow)("ContactId"))

            Datasource.ContactClicked(BindingSource1.Item(iRow)("ContactId"))

        Catch

        End Try

    End Sub
    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        'Double clicking a row displays the status of the candidate

        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

            Dim iRow As Integer = DataGridView1.SelectedRows(0).Index

            Dim dtInterview As DataTable
            ' The interviews for this vacancy and candidate are merged first, so they are in the
            ' shared dataset when the status form opens.
            dtInterview = DataServer.SelectFromTable("Interviews", $"VacancyId = '{Replace(jobNumber, "'", "''")}' AND CandidateId = '{Replace(Convert.ToString(BindingSource1.Item(iRow)("ContactId")), "'", "''")}'")
            dtInterview.AcceptChanges()
            dsData.Merge(dtInterview)
            dtInterview.Dispose()

            ' Column 0 of the row is its shortlist key, the same key used by the delete query
            ' below.
            Dim f As New CandidateStatus(Datasource, BindingSource1.Item(iRow)(0))

            f.ShowDialog()
            f.CloseDown()
            f.Dispose()

            ' The refresh repaints the rows after the dialog, including the status dot drawn in
            ' RowPostPaint.
            BindingSource1.EndEdit()
            DataGridView1.Refresh()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub DataGridView1_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint

        Try
            ' An empty binding source has no item for RowIndex, so painting stops here.
            If BindingSource1.Count = 0 Then Exit Sub
            Dim dr As DataRowView = BindingSource1.Item(e.RowIndex)

            ' Null boolean columns of the painted row are set to False first, so the Or tests
            ' below never meet DBNull.
            For Each col As DataColumn In dsData.Tables("CandidatesList2").Columns
                If col.DataType Is GetType(Boolean) Then
                    If dr(col.ColumnName) Is DBNull.Value Then dr(col.ColumnName) = False
                    dr.EndEdit()
                End If
            Next

            ' Transparent marks "no status": a row with none of the flags set is drawn with a
            ' transparent brush, so no dot shows.
            Dim bs As SolidBrush = CType(Brushes.Transparent, SolidBrush)

            ' A negative flag gives red and overrides everything. Otherwise Accepted overrides
            ' Offered, and Interested shows light blue only when neither is set; e.g. Offered with
            ' Accepted is green, and Interested alone is light blue.
            If dr("Rejected") Or dr("RejectedOffer") Or dr("Withdrawn") Or dr("NotInterested") Then
                bs = CType(Brushes.Red, SolidBrush)
                e.Graphics.FillEllipse(bs, e.RowBounds.Location.X + 20, e.RowBounds.Y + 4, 10, 10)
                Exit Sub
            End If
            If dr("Offered") Then bs = CType(Brushes.Orange, SolidBrush)
            If dr("Accepted") Then bs = CType(Brushes.LawnGreen, SolidBrush)
            If bs.Color = Color.Transparent Then
                If dr("Interested") Then bs = CType(Brushes.LightBlue, SolidBrush)
            End If

            e.Graphics.FillEllipse(bs, e.RowBounds.Location.X + 20, e.RowBounds.Y + 4, 10, 10)
           
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing for an unknown contact and the existing row's key for a duplicate; after
    ''' adding, it returns the new row's key.
    ''' </summary>
    Public Function AddToShortList(Id As String) As String 'Adds a candidate to the ShortList - it displays its own message if the contact is already there

        Dim dr As DataRow = Datasource.FindContact(Id)

        If dr Is Nothing Then
            Return Nothing
        End If

        ' Enumerating the binding source covers only rows visible through the current filter, so
        ' the duplicate test applies to the current vacancy.
        For Each drvRow As DataRowView In BindingSource1
            If drvRow("ContactId").ToString = Id Then
                MessageBox.Show(drvRow("DisplayName").ToString + " is already in the shortlist")
                Return drvRow(0)
            End If
        Next

        'Check the candidate embargo
        If Datasource.ContactsTable.Columns.Contains("Embargoed") Then 'check the embargo
            If Not dr.IsNull("Embargoed") Then
                If CBool(dr("Embargoed")) Then
                    MessageBox.Show("This candidate is embargoed - remove the embargo if you want to continue")
                    Return False
                End If
            End If
        End If

        ' AddNew creates a pending row in the view; columns 0 to 3 are set by position with the
        ' key, job number, contact id and display name.
        Dim drv As DataRowView = BindingSource1.AddNew
        drv(0) = CType(RSObjectModel.Application.Factory, Factory).GetStringKey
        drv(1) = jobNumber
        drv(2) = Id
        drv(3) = dr("DisplayName").ToString
        drv("UserId") = userId
        drv("Username") = RSObjectModel.Application.LoginName
        drv("ContactSource") = dr("ContactSource").ToString
        drv("RegDate") = Date.Today
        drv("Lastupdate") = Date.Now

        'prepopulate the vacancy details
        Try
            If drVacancy IsNot Nothing Then
                drv("ClientId") = drVacancy("ContactId")
                drv("Position") = drVacancy("JobTitle").ToString
                drv("Company") = drVacancy("Company").ToString
                drv("CompanyId") = drVacancy("CompanyId").ToString
                drv("ClientName") = drVacancy("DisplayName").ToString  'is a lookup based on the company Id
            End If

        Catch ex As Exception
        End Try

        ' Booleans left null are set to False, the same rule RowPostPaint applies when it draws.
        For Each col As DataColumn In dsData.Tables("CandidatesList2").Columns 'initialise the boolean fields
            If col.DataType Is GetType(Boolean) Then
                If drv(col.ColumnName) Is DBNull.Value Then drv(col.ColumnName) = False
            End If
        Next

        drv("Interested") = False

        ' EndEdit commits the pending row to the table, so the save that follows includes it.
        drv.EndEdit()

        Datasource.SaveTable("CandidatesList2")

        'Log the event in the diary
        Dim drJ As DataRow = DiaryData.AddJournalEntry(RRdata.JournalEvent.ToShortlist, 1)
        drJ("Text") = "Vacancy Ref: " + jobNumber
        drJ("EntityId") = Id
        drJ("Name") = dr("DisplayName").ToString 'Added so that the name of the candidate can be sorted
        drJ.EndEdit()

        Return drv(0)

    End Function

    ''' <summary>
    ''' Click and DoubleClick are detached as well, so no grid click reaches code that uses
    ''' Datasource after it is set to Nothing.
    ''' </summary>
    Public Sub CloseDown() 'removes the data source from event raising - called from Document suite unloading opportunities
        RemoveHandler Datasource.OnVacancyClicked, AddressOf Me.OnClicked

        RemoveHandler Me.DataGridView1.DoubleClick, AddressOf Me.DataGridView1_DoubleClick
        RemoveHandler Me.DataGridView1.Click, AddressOf Me.DataGridView1_Click

        Datasource = Nothing
        Me.Close()
    End Sub

    Private Sub ShowCandidatesFormToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowCandidatesFormToolStripMenuItem.Click
        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

            Dim iRow As Integer = DataGridView1.SelectedRows(0).Index
            ' Opens the contact form for the selected row's display name and contact id as a
            ' candidate.
            DisplayForms.ShowForm(GetType(Contact2), BindingSource1.Item(iRow)("DisplayName").ToString, BindingSource1.Item(iRow)("ContactId").ToString, ContactType.Candidate)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub RemoveFromShortListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveFromShortListToolStripMenuItem.Click

        Dim strQuery As String = "Delete From CandidatesList2 where ShortlistId = '{0}'"

        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            Dim iRow As Integer = DataGridView1.SelectedRows(0).Index

            ' The database row is deleted first by its shortlist key, with quotes doubled as in
            ' the filters; the local row is removed after that.
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(strQuery, Replace(Convert.ToString(BindingSource1.Item(iRow)(0)), "'", "''")))

            ' When the key is not in the local table, the status message and the local removal are
            ' skipped.
            Dim dr As DataRow = Datasource.GetDataSet.Tables("CandidatesList2").Rows.Find(BindingSource1.Item(iRow)(0))
            If dr Is Nothing Then Exit Sub

            RSObjectModel.Application.ShowStatus(Me, dr("DisplayName").ToString + " removed from short list")

            ' Rows.Remove takes the row out without marking it deleted, so the table keeps no
            ' pending delete for a row the database has already lost.
            Datasource.GetDataSet.Tables("CandidatesList2").Rows.Remove(dr)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
