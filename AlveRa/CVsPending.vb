''' <summary>
''' A list view of candidates whose CVs a given user sent within a date range, with the client each
''' CV went to. The constructor attaches to the active document's data object and to its call list
''' controller, whose events trigger a reload: ShowCVs builds the query from the current user and
''' the controller's start and end dates, binds the result, and CVList trims the grid to five
''' columns. Clicks open the candidate or client as a contact, and EndEdit detaches every handler
''' added here.
''' </summary>
Public Class CVsPending

    Private DataSource As New BusinessComponent
    Private dsData As DataSet
    Private Controller As SalesController
    Private dtShortlist As DataTable
    ''' <summary>
    ''' Starts as the login name; OnUserChanged replaces it when the controller reports a different
    ''' user to follow up.
    ''' </summary>
    Private currentUser As String = RSObjectModel.Application.LoginName
    Dim selectCVsPending As String = "SELECT CandidatesList2.ContactId, CandidatesList2.DisplayName, " & _
                "Journal.EventDate as DateCVSent, CandidatesList2.ClientId," & _
                "Contacts.DisplayName AS ClientName, Contacts.Company, " & _
                "Contacts.CompanyId, " & _
                "CandidatesList2.ShortListId, CandidatesList2.JobNumber," & _
                "CandidatesList2.ClientName, CandidatesList2.Position " & _
                "FROM CandidatesList2 INNER JOIN " & _
                " Contacts ON CandidatesList2.ClientId = Contacts.ContactId INNER JOIN " & _
                " Journal ON CandidatesList2.ContactId = Journal.EntityId "
    ''' <summary>
    ''' Placeholders are filled in ShowCVs: {0} user name, {1} range start, {2} range end, with both
    ''' bounds inclusive. Rows sort by company, then by send date.
    ''' </summary>
    Dim getCVsPending As String = "WHERE Journal.Event=27 AND " &
                "(CandidatesList2.UserName = '{0}' AND CVSent = 1  " & _
                "AND Journal.EventDate >= '{1}' AND Journal.EventDate <= '{2}') Order by Company, DateCVSent"

    Sub New()

        InitializeComponent()
        DataSource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        dsData = DataSource.GetDataSet
        ' Registers this control with the data object; EndEdit is the matching teardown that
        ' releases it.
        DataSource.EditStart(Me)
        Me.Controller = CType(RSObjectModel.Application.ActiveDocument.Inspector, CallList).Controller
        AddHandler Me.Controller.ShowPendingCVs, AddressOf ShowCVs
        AddHandler Me.Controller.FollowUpUser, AddressOf OnUserChanged
    End Sub

    Private Sub CVsPending_Load(sender As Object, e As EventArgs) Handles MyBase.Load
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
            .AllowDrop = True
            .AutoResizeColumns()
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

            .MultiSelect = False
            .BackgroundColor = Color.White
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .GridColor = Color.Gainsboro
            .SelectionMode = DataGridViewSelectionMode.CellSelect
        End With

        ' RefreshList is subscribed here rather than in the constructor, yet EndEdit removes it
        ' along with the other two handlers.
        AddHandler Me.Controller.RefreshList, AddressOf ShowCVs
    End Sub

    Private Sub OnUserChanged(ByVal user As String)

        Me.currentUser = user
        ShowCVs()
    End Sub
    Private Sub ShowCVs()

        ' The ":" in the date formats below is the culture's time separator, so the culture is
        ' pinned to en-US while the query is built and is restored in Finally.
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Releases the table from the previous load before it is replaced.
            If Not (dtShortlist Is Nothing) Then dtShortlist.Dispose()

            ' Doubling single quotes keeps a name such as O'Neil inside its SQL literal. The start
            ' date is fixed at 00:00:00 and the end at 23:59:59, so the end day is included in
            ' full.
            dtShortlist = RRdata.DataServer.SQLQuery(selectCVsPending &
                String.Format(getCVsPending, Replace(currentUser, "'", "''"),
                               Me.Controller.CVStartDate.ToString("yyyy-MM-ddT00:00:00"),
                               Me.Controller.CVEndDate.ToString("yyyy-MM-ddT23:59:59")))

            ' A null result leaves the grid bound to the last table; Finally still resets the
            ' cursor and the culture.
            If (dtShortlist Is Nothing) Then
                Exit Try
            End If
            BindingSource1.DataSource = dtShortlist
            DataGridView1.DataSource = BindingSource1

            ' Runs after binding, because the grid's columns only exist once the table is its data
            ' source.
            Call CVList()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Exit Try
        Finally
            Cursor.Current = Cursors.Default
            System.Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
        End Try

    End Sub
    Private Sub CVList()

        Dim column As DataGridViewColumn

        ' Hides every column from the query, then shows five of them. DateCVSent and Position keep
        ' their default order after the three columns placed first.
        For Each column In DataGridView1.Columns
            column.Visible = False
        Next
        With Me.DataGridView1
            .Columns("ClientName").Visible = True
            .Columns("ClientName").HeaderText = "Client"
            .Columns("ClientName").DisplayIndex = 0

            .Columns("Company").Visible = True
            .Columns("Company").DisplayIndex = 1

            .Columns("DisplayName").Visible = True
            .Columns("DisplayName").HeaderText = "Candidate"
            .Columns("DisplayName").DisplayIndex = 2

            .Columns("DateCVSent").Visible = True

            .Columns("Position").Visible = True
        End With
    End Sub
    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        Dim header As String
        If e.RowIndex >= 0 Then

            ' A click on the row header selects the row's ClientName cell, so that
            ' SelectedCells(0) holds a real column.
            If (e.ColumnIndex < 0) Then
                DataGridView1.Rows(e.RowIndex).Cells("ClientName").Selected = True
            End If
            ' Chooses by header text: "Candidate" opens the candidate's ContactId, and any other
            ' column opens the ClientId.
            header = DataGridView1.Columns(DataGridView1.SelectedCells(0).ColumnIndex).HeaderText
            If header = "Candidate" Then
                DataSource.GetContactLogs(CStr(BindingSource1(e.RowIndex)("ContactId")))
                DataSource.FindContact(CStr(BindingSource1(e.RowIndex)("ContactId")))
                DataSource.OpenContact(CStr(BindingSource1(e.RowIndex)("ContactId")))
            Else
                DataSource.GetContactLogs(CStr(BindingSource1(e.RowIndex)("ClientId")))
                DataSource.FindContact(CStr(BindingSource1(e.RowIndex)("ClientId")))
                DataSource.OpenContact(CStr(BindingSource1(e.RowIndex)("ClientId")))
            End If

            ' Gives focus back to the grid after the contact calls.
            DataGridView1.Focus()
        End If

    End Sub
    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Try
            If DataGridView1.CurrentRow Is Nothing Then Exit Try
            ' Empty list or no current row: nothing to open.
            If Me.BindingSource1.Count = 0 Then Exit Sub
            If DataGridView1.CurrentRow.Index < 0 Then Exit Sub

            ' Opens the client of the current row in a Contact2 form, titled with the client name.
            RRdata.DisplayForms.ShowForm(GetType(Contact2), CStr(BindingSource1.Current("ClientName")), BindingSource1.Current("ClientId"), RRModule.Clients)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)

        End Try
    End Sub
    Public Sub EndEdit()
        Try
            RemoveHandler Me.Controller.ShowPendingCVs, AddressOf ShowCVs
            RemoveHandler Me.Controller.FollowUpUser, AddressOf OnUserChanged
            RemoveHandler Me.Controller.RefreshList, AddressOf ShowCVs
            Me.Controller = Nothing
            DataSource = Nothing
            ' Errors during teardown are swallowed, so the handlers removed before a failure stay
            ' removed.
            If Not (dsData Is Nothing) Then dsData.Dispose()
        Catch ex As Exception

        End Try
    End Sub

End Class
