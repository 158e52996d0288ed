' Shows sales leads for a date range in a read-only grid, and lets the host form open, filter,
' sort, copy and delete them. Rows come by SQL from the leads table, for one user through GetData
' or for every user through ListAllLeads. Mapper turns them into LeadObj items kept in
' LeadsListing, and ToDataTable flattens that list into a DataTable that is bound through
' BindingSource1 to DataGridView1. Double-click, mouse-down and delete read a LeadId from the
' bound row, then look up the matching LeadObj in LeadsListing. Load must run first, since it sets
' DataSource and dsData, which the mouse handlers and ShowManager rely on.
Imports DevExpress.Spreadsheet
Imports DevExpress.Utils.About
Imports DevExpress.XtraRichEdit.Layout
Imports RestSharp
Imports System.ComponentModel
Imports TreeGenerator
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar

Public Class LeadsList
    ''' <summary>
    ''' Business component of the active document, set on Load; mouse-down uses it to find a contact
    ''' and load that contact's logs.
    ''' </summary>
    Dim DataSource As BusinessComponent
    ''' <summary>
    ''' Data set from DataSource whose LogItems table is emptied on every grid mouse-down and by
    ''' ShowManager for choices 1 and 3.
    ''' </summary>
    Dim dsData As DataSet
    ''' <summary>
    ''' Last requested range, overwritten by GetData, ListLeads and ListAllLeads.
    ''' </summary>
    Dim startDate As Date
    Dim endDate As Date
    Dim filter1 As String = String.Empty
    ''' <summary>
    ''' The LeadObj list behind the grid. Mapper appends to this same list and returns it, so every
    ''' load must clear it first.
    ''' </summary>
    Dim LeadsListing As New BindingList(Of LeadObj)
    Dim selectedUser As String = RSObjectModel.Application.LoginName
    ''' <summary>
    ''' LeadId of the lead last double-clicked or pressed on; ListLeads reselects it after a reload,
    ''' and DeleteLead clears it.
    ''' </summary>
    Dim selectedId As String = String.Empty
    ''' <summary>
    ''' Index of the last clicked column header, with -1 meaning none, replayed as a sort by
    ''' ListLeads.
    ''' </summary>
    Dim clickedColumnIndex As Integer = -1
    Dim selectedIndex As Integer = -1

    ''' <summary>
    ''' Raised on a double-click of a single row, carrying that row's LeadObj.
    ''' </summary>
    Public Event ShowDetails(ByVal lead As LeadObj)
    ''' <summary>
    ''' Only stores the range; nothing is queried until the Load event.
    ''' </summary>
    Public Sub New(st As Date, en As Date)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        startDate = st
        endDate = en
    End Sub

    ''' <summary>
    ''' Loads the logged-in user's open leads. If that fails, grid setup and the manager clipboard
    ''' setting are both skipped.
    ''' </summary>
    Private Sub LeadsList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        DataSource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = DataSource.GetDataSet()
        If Not ListLeads(startDate, endDate, RSObjectModel.Application.LoginName, False) Then Return
        SetGrid()
        ' Must follow SetGrid, which turns clipboard copying off for everyone; only managers get
        ' it back here, with header text.
        If RSObjectModel.Application.Settings.IsManager() Then DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
    End Sub
    ''' <summary>
    ''' Returns Nothing when LeadsListing is Nothing, when the query throws or gives Nothing, or
    ''' when PotentialFee is missing. Otherwise it returns the list filled by Mapper. The list is
    ''' cleared before the query, so a failed call leaves it empty.
    ''' </summary>
    Public Function GetData(startDate1 As Date, endDate1 As Date, user As String, closed As Boolean) As BindingList(Of LeadObj)
        If LeadsListing Is Nothing Then Return Nothing

        LeadsListing.Clear()
        startDate = startDate1
        endDate = endDate1
        ' The time parts are literal text, so both end days are covered whole: the start gets
        ' T00:00:00 and the end T23:59:59, whatever time the Date values held.
        Dim sdt As String = startDate1.ToString("yyyy-MM-ddT00:00:00")
        Dim edt As String = endDate1.ToString("yyyy-MM-ddT23:59:59")

        Dim dt As DataTable = Nothing
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Single quotes are doubled so the name stays one SQL literal, e.g. ab'c becomes
            ' ab''c.
            Dim safeUser As String = Replace(user, "'", "''")
            ' The user matches either consultant column. String.Format writes the Boolean as True
            ' or False text.
            dt = RRdata.DataServer.SQLQuery(String.Format("Select * from leads where (Username1='{0}' OR Username2='{1}') 
                                        AND LeadDate>='{2}' AND LeadDate<='{3}' AND Closed = '{4}' Order by LeadDate", {safeUser, safeUser, sdt, edt, closed}))
            If dt Is Nothing Then Return Nothing
            ' A table without PotentialFee is treated as a failed load.
            If dt.Columns.Contains("PotentialFee") = False Then
                MessageBox.Show("The Leads table has been updated - please contact DrameNo for an update")
                Return Nothing
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return Nothing
        Finally
            Cursor.Current = Cursors.Default
        End Try
        ' Mapper runs outside the Try, so a conversion error while mapping reaches the caller
        ' instead of a message box.
        Return Mapper(dt)

    End Function

    ''' <summary>
    ''' Styles the grid once after the first bind, then applies the default column set.
    ''' </summary>
    Private Sub SetGrid()
        With DataGridView1
            .AllowUserToAddRows = False
            .ReadOnly = True
            .BackgroundColor = SystemColors.Window
            .BorderStyle = BorderStyle.None
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .BackgroundColor = Color.White
            .RowsDefaultCellStyle.BackColor = Color.FromArgb(225, 229, 249)
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .GridColor = Color.Gainsboro
            .ScrollBars = ScrollBars.Both
        End With
        ShowDefaultCols()
    End Sub
    ''' <summary>
    ''' Columns are looked up by LeadObj property name, since ToDataTable names each column after a
    ''' property. Fill is turned off so the wider set keeps its own widths and scrolls sideways.
    ''' </summary>
    Public Sub ShowAllCols()
        For Each col As DataGridViewColumn In DataGridView1.Columns
            col.Visible = True
        Next
        With DataGridView1
            .Columns("LeadId").Visible = False
            .Columns("Username1").HeaderText = "Consultant"
            .Columns("Username2").HeaderText = "Consultant2"
            .Columns("CompanyId").Visible = False
            .Columns("ClientId").Visible = False
            .Columns("HRManagerId").Visible = False
            .Columns("Closed").Visible = False
            .Columns("Check1").Visible = False
            .Columns("Check2").Visible = False
            .Columns("Check3").Visible = False
            .Columns("Check4").Visible = False
            .Columns("Check5").Visible = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        End With
    End Sub
    ''' <summary>
    ''' Hides every column, then shows a fixed working set and gives the three date columns a
    ''' day-month-year format such as 05 Mar 2021 style text.
    ''' </summary>
    Public Sub ShowDefaultCols()
        For Each col As DataGridViewColumn In DataGridView1.Columns
            col.Visible = False
        Next

        With DataGridView1
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .Columns("Username1").HeaderText = "Consultant"
            .Columns("Username2").HeaderText = "Consultant2"
            .Columns("Username1").Visible = True
            .Columns("Username2").Visible = True
            .Columns("Company").Visible = True
            .Columns("Position").Visible = True
            .Columns("HiringClient").Visible = True
            .Columns("HRManager").Visible = True
            .Columns("Status").Visible = True
            .Columns("LeadDate").Visible = True
            .Columns("Outcome").Visible = True
            .Columns("Source").Visible = True

            .Columns("LastUpdated").Visible = True
            .Columns("LastUpdated").DefaultCellStyle.Format = "dd MMM yyyy"
            .Columns("NextContactDate").DefaultCellStyle.Format = "dd MMM yyyy"
            .Columns("LeadDate").DefaultCellStyle.Format = "dd MMM yyyy"
            .Columns("NextContactDate").Visible = True
            .Columns("PotentialFee").Visible = True
        End With
    End Sub
    ''' <summary>
    ''' First throws when no lead has this id.
    ''' </summary>
    Public Function GetLeadObject(leadId As String) As LeadObj
        Return LeadsListing.First(Function(p) p.LeadId = leadId)
    End Function

    ''' <summary>
    ''' Builds an equality filter on the column named by filterMetric, e.g. Status and Won give
    ''' Status = 'Won'. The text "No Filter" or an empty string removes the filter.
    ''' </summary>
    Public Sub ApplyFilter(filterString As String, filterMetric As String)
        If String.Equals(filterString, "No Filter") Or String.IsNullOrEmpty(filterString) Then
            BindingSource1.RemoveFilter()
        Else
            BindingSource1.Filter = String.Format("{0} = '{1}'", filterMetric, Replace(filterString, "'", "''"))
        End If
    End Sub

    ''' <summary>
    ''' Returns False only when GetData gives Nothing. "All Consultants" goes to ListAllLeads and
    ''' returns True without the sort replay or reselection below.
    ''' </summary>
    Public Function ListLeads(start1 As Date, enddate1 As Date, user As String, closed As Boolean) As Boolean
        startDate = start1
        endDate = enddate1
        If String.Equals(user, "All Consultants") Then
            ListAllLeads(startDate, endDate, closed)
            Return True
        End If
        If closed Then
            ToolStripLabel1.Text = String.Format("Closed Leads - {0}", user)
        Else
            ToolStripLabel1.Text = String.Format("Leads - {0}", user)
        End If
        ' A Nothing result leaves LeadsListing in place, so later GetData and ListAllLeads
        ' calls can still load.
        Dim loaded As BindingList(Of LeadObj) = GetData(start1, enddate1, user, closed)
        If loaded Is Nothing Then Return False
        LeadsListing = loaded

        ' A new table is built from the list on every load, and the grid is bound through
        ' BindingSource1 so Sort, Filter and Find all act on it.
        BindingSource1.DataSource = ToDataTable(LeadsListing)
        DataGridView1.DataSource = BindingSource1

        ' Default order, replaced below when a header click is replayed.
        BindingSource1.Sort = "NextContactDate ASC"
        ' Mono's grid fills its width again only on a layout, not when the list is bound again.
        DataGridView1.PerformLayout()
        ' Lets the form see key presses before the grid.
        KeyPreview = True
        ' Replays the last header click with a made-up event, so the user's chosen sort survives
        ' the reload. Only an index above zero is replayed.
        If clickedColumnIndex > 0 Then
            Dim ea = New MouseEventArgs(MouseButtons.Left, 1, -1, -1, -1)
            Dim e As New DataGridViewCellMouseEventArgs(clickedColumnIndex, -1, -1, -1, ea)
            DataGridView1_ColumnHeaderMouseClick2(DataGridView1, e)
            DataGridView1.Show()
        End If
        ' The grid is bound to BindingSource1, so the position Find returns is also the grid row
        ' index; Find gives -1 when the lead is gone.
        If String.IsNullOrEmpty(selectedId) = False And BindingSource1.Count > 0 Then
            Dim row As Integer = BindingSource1.Find("LeadId", selectedId)
            If row < 0 Then Return True
            If row <= BindingSource1.Count - 1 Then DataGridView1.Rows(row).Selected = True
        End If
        Return True
    End Function

    ''' <summary>
    ''' Loads open or closed leads for every consultant, ordered by Username1 then LeadDate. The
    ''' label changes first. A query error is shown, and the cleared list is still bound. A Nothing
    ''' table returns before binding, so the grid keeps its previous table while LeadsListing is
    ''' empty.
    ''' </summary>
    Public Sub ListAllLeads(startDate1 As Date, endDate1 As Date, closed As Boolean)
        If closed Then
            ToolStripLabel1.Text = "All Closed Leads"
        Else
            ToolStripLabel1.Text = "All Leads"
        End If
        If LeadsListing Is Nothing Then Return
        LeadsListing.Clear()
        startDate = startDate1
        endDate = endDate1
        Dim sdt As String = startDate1.ToString("yyyy-MM-ddT00:00:00")
        Dim edt As String = endDate1.ToString("yyyy-MM-ddT23:59:59")
        Dim dt As DataTable
        Try
            Cursor.Current = Cursors.WaitCursor
            dt = RRdata.DataServer.SQLQuery(String.Format("Select * from leads Where Closed = '{0}' AND LeadDate>='{1}' AND LeadDate<='{2}' Order by Username1, LeadDate", closed, sdt, edt))
            If dt Is Nothing Then Return
            LeadsListing = Mapper(dt)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        BindingSource1.DataSource = ToDataTable(LeadsListing)
        DataGridView1.DataSource = BindingSource1
        DataGridView1.Refresh()
        DataGridView1.PerformLayout()
    End Sub

    ''' <summary>
    ''' Appends one LeadObj per row to LeadsListing and returns that list. The id is taken from the
    ''' first column by position. Date and fee-share values are assigned without null checks, while
    ''' the closed and check flags default to False on null. The table is disposed here, so callers
    ''' must not use it afterwards.
    ''' </summary>
    Private Function Mapper(ByRef dt As DataTable) As BindingList(Of LeadObj)

        For Each Row As DataRow In dt.Rows
            Dim lead As New LeadObj
            With lead
                .LeadId = Row.Item(0).ToString()
                .LeadDate = Row("LeadDate")
                .Username1 = Row("Username1").ToString()
                .Username2 = Row("Username2").ToString()
                .Company = Row("Company").ToString()
                .CompanyId = Row("CompanyId").ToString()
                .Position = Row("Position").ToString()
                .HiringClient = Row("HiringClient").ToString()
                .ClientId = Row("ClientId").ToString()
                .HRManager = Row("HRManager").ToString()
                .HRManagerId = Row("HRManagerId").ToString()
                .ReferredBy = Row("ReferredBy").ToString()
                .Location = Row("Location").ToString()
                .LastUpdated = Row("LastUpdated")
                .NextContactDate = Row("NextContactDate")
                .Status = Row("Status").ToString()
                .Outcome = Row("Outcome").ToString()
                .Notes = Row("Notes").ToString()
                .FeeShare1 = Row("FeeShare1")
                .FeeShare2 = Row("FeeShare2")
                .Source = Row("Source").ToString()
                .Sector = Row("Sector").ToString()
                .AdLink = Row("AdLink").ToString()
                .Closed = If(Row.IsNull("Closed"), False, Row("Closed"))
                .Check1 = If(Row.IsNull("Check1"), False, Row("Check1"))
                .Check2 = If(Row.IsNull("Check2"), False, Row("Check2"))
                .Check3 = If(Row.IsNull("Check3"), False, Row("Check3"))
                .Check4 = If(Row.IsNull("Check4"), False, Row("Check4"))
                .Check5 = If(Row.IsNull("Check5"), False, Row("Check5"))
                ' Salary, FeePercent and PotentialFee are read only when a Salary column exists;
                ' otherwise they keep LeadObj's defaults. Nulls become zero.
                If dt.Columns.Contains("Salary") Then
                    .Salary = If(Row.IsNull("Salary"), 0, CInt(Row("Salary")))
                    .FeePercent = If(Row.IsNull("FeePercent"), 0.0, CDec(Row("FeePercent")))
                    .PotentialFee = If(Row.IsNull("PotentialFee"), 0.0, CDec(Row("PotentialFee")))
                End If

            End With
            LeadsListing.Add(lead)
        Next
        dt.Dispose()

        Return LeadsListing
    End Function

    ''' <summary>
    ''' Any answer but No deletes every selected row in the database by LeadId and drops it from
    ''' LeadsListing. The matching DataRowViews are gathered first and removed only after the loop,
    ''' because removing during the loop would shift the row indexes still to be read.
    ''' </summary>
    Public Sub DeleteLead()
        If DataGridView1.SelectedRows.Count() = 0 Then Return
        Dim index As Integer = DataGridView1.SelectedRows(0).Index
        Dim id As String = BindingSource1(index)("LeadId")
        Dim rv As New List(Of DataRowView)
        If Not MessageBox.Show("Are you sure you want to delete the selected leads?", "Delete Leads", MessageBoxButtons.YesNo) = DialogResult.No Then
            Try
                Cursor.Current = Cursors.WaitCursor
                For Each row As DataGridViewRow In DataGridView1.SelectedRows
                    id = BindingSource1(row.Index)("LeadId")
                    RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Delete From Leads where LeadId='{0}'", Replace(id, "'", "''")))
                    Dim deleted As LeadObj = LeadsListing.FirstOrDefault(Function(p) p.LeadId = id)
                    If deleted IsNot Nothing Then LeadsListing.Remove(deleted)
                    rv.Add(CType(BindingSource1(row.Index), DataRowView))
                Next
                For Each rec As DataRowView In rv

                    BindingSource1.Remove(rec)
                Next
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            Finally
                Cursor.Current = Cursors.Default
            End Try
            ' Stops the next reload from trying to reselect a deleted lead.
            selectedId = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the bound table from LeadsListing so changes made to LeadObj items appear in the
    ''' grid.
    ''' </summary>
    Public Sub RefreshBinds()
        BindingSource1.DataSource = ToDataTable(LeadsListing)
    End Sub
    Public Sub SelectAll()
        DataGridView1.SelectAll()
    End Sub
    ''' <summary>
    ''' Permission is the copy mode set on Load. GetClipboardContent gives Nothing when nothing is
    ''' selected, and then nothing is copied.
    ''' </summary>
    Public Sub CopyToClip()
        If DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable Then
            MessageBox.Show("You do not have permission to export to the Clipboard")
            Return
        End If
        Dim content As DataObject = DataGridView1.GetClipboardContent
        If content Is Nothing Then Return
        Clipboard.SetDataObject(content)
        DataGridView1.ClearSelection()
    End Sub
    ''' <summary>
    ''' Acts only when exactly one row is selected. Remembers its index and LeadId, so a later
    ''' ListLeads can reselect it.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        If DataGridView1.SelectedRows.Count <> 1 Then Return
        selectedIndex = DataGridView1.SelectedRows(0).Index
        Dim id As String = BindingSource1(selectedIndex)("LeadId")
        selectedId = id
        Dim Lead As LeadObj = LeadsListing.First(Function(p) p.LeadId = id)
        RaiseEvent ShowDetails(Lead)
    End Sub

    ''' <summary>
    ''' Opens the HR manager's contact for the first selected row when that row has an HR manager
    ''' id.
    ''' </summary>
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs)
        Dim index As Integer = DataGridView1.SelectedRows(0).Index
        If Not String.IsNullOrEmpty(BindingSource1(index)("HRManagerId").ToString) Then RRdata.DisplayForms.ShowForm(GetType(Contact2), BindingSource1(index)("HRManager").ToString, BindingSource1(index)("HRManagerId").ToString, RRModule.Clients)
    End Sub

    ''' <summary>
    ''' 0 opens the hiring client's contact and 2 the HR manager's, each only when the matching id
    ''' is not empty. 1 and 3 only empty LogItems, and other values do nothing. No selection means
    ''' no action.
    ''' </summary>
    Public Sub ShowManager(manager As Integer)
        If DataGridView1.SelectedRows.Count() = 0 Then Return
        Dim index As Integer = DataGridView1.SelectedRows(0).Index
        If manager = 1 Or manager = 3 Then
            dsData.Tables("LogItems").Rows.Clear()
            Dim id As String = BindingSource1(index)("LeadId")
        End If
        Select Case manager
            Case 0
                If Not String.IsNullOrEmpty(BindingSource1(index)("ClientId").ToString) Then RRdata.DisplayForms.ShowForm(GetType(Contact2), BindingSource1(index)("HiringClient").ToString, BindingSource1(index)("ClientId").ToString, RRModule.Clients)
            Case 1
            Case 2
                If Not String.IsNullOrEmpty(BindingSource1(index)("HRManagerId").ToString) Then RRdata.DisplayForms.ShowForm(GetType(Contact2), BindingSource1(index)("HRManager").ToString, BindingSource1(index)("HRManagerId").ToString, RRModule.Clients)
            Case 3

        End Select
    End Sub
    ''' <summary>
    ''' Makes one column per property of T, in TypeDescriptor order and with the property's type,
    ''' then one row per item. Nothing gives Nothing. The values array is reused because Rows.Add
    ''' copies the values into the new row.
    ''' </summary>
    Public Shared Function ToDataTable(Of T)(data As Global.System.Collections.Generic.IList(Of T)) As DataTable
        If data Is Nothing Then Return Nothing
        Dim props As PropertyDescriptorCollection = TypeDescriptor.GetProperties(GetType(T))
        Dim dataTab = New DataTable()
        For i As Integer = 0 To props.Count - 1
            Dim prop = props(i)
            dataTab.Columns.Add(prop.Name, prop.PropertyType)
        Next
        Dim values As Object() = New Object(props.Count - 1) {}
        For Each item As T In data
            For i As Integer = 0 To values.Length - 1
                values(i) = props(i).GetValue(item)
            Next
            dataTab.Rows.Add(values)
        Next
        Return dataTab
    End Function

    ''' <summary>
    ''' Picks a contact id for the pressed row and loads that contact and its logs. The HR manager
    ''' column prefers HRManagerId, and any other cell or the row header prefers ClientId; each
    ''' falls back to the other id when empty. Presses elsewhere, such as on a column header, pick
    ''' no contact, though LogItems is still emptied.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseDown
        Dim id As String = Nothing
        Dim contid As String = Nothing
        Dim ht As DataGridView.HitTestInfo = Me.DataGridView1.HitTest(e.X, e.Y)
        ' Find out if the mouse is over any cell
        dsData.Tables("LogItems").Rows.Clear()
        ' The hit type is compared by its enum name text.
        If String.Equals(ht.Type.ToString, "RowHeader") = True Then
            id = BindingSource1(ht.RowIndex)("LeadId")
            contid = LeadsListing.First(Function(p) p.LeadId = id).ClientId
            If String.IsNullOrEmpty(contid) Then contid = LeadsListing.First(Function(p) p.LeadId = id).HRManagerId
        ElseIf ht.Type = DataGridViewHitTestType.Cell Then
            id = BindingSource1(ht.RowIndex)("LeadId")
            Select Case DataGridView1.Columns(ht.ColumnIndex).Name.ToLower
                Case "hiringclient"
                    contid = LeadsListing.First(Function(p) p.LeadId = id).ClientId
                    If String.IsNullOrEmpty(contid) Then contid = LeadsListing.First(Function(p) p.LeadId = id).HRManagerId
                Case "hrmanager"
                    contid = LeadsListing.First(Function(p) p.LeadId = id).HRManagerId
                    If String.IsNullOrEmpty(contid) Then contid = LeadsListing.First(Function(p) p.LeadId = id).ClientId
                Case Else
                    contid = LeadsListing.First(Function(p) p.LeadId = id).ClientId
                    If String.IsNullOrEmpty(contid) Then contid = LeadsListing.First(Function(p) p.LeadId = id).HRManagerId
            End Select
        End If

        ' With no contact id, selectedId keeps its old value.
        If Not String.IsNullOrEmpty(contid) Then
            DataSource.FindContact(contid)
            selectedId = id
            With DataSource
                .ContactClicked(contid)
                .GetContactLogs(contid)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Only records the column, so ListLeads can reapply its sort after a reload.
    ''' </summary>
    Private Sub DataGridView1_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.ColumnHeaderMouseClick
        clickedColumnIndex = e.ColumnIndex
    End Sub
    ''' <summary>
    ''' Sorts ascending by the column's bound property name, e.g. the Company column gives Sort =
    ''' "Company".
    ''' </summary>
    Private Sub DataGridView1_ColumnHeaderMouseClick2(sender As Object, e As DataGridViewCellMouseEventArgs)
        ' The bound data column name is used as the sort column name.
        BindingSource1.Sort = DataGridView1.Columns(e.ColumnIndex).DataPropertyName
        clickedColumnIndex = e.ColumnIndex
    End Sub


End Class
