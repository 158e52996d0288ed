''' <summary>
''' Shows a capped, read-only grid of contacts to call, filtered by contact type, schedule and
''' current user, and reacts to commands raised by the active document's sales controller. The
''' constructor subscribes to the controller's events and EndEdit detaches them again. Each listing
''' handler runs its own query into dtList, binds it through ShowCalls, and stores itself in dlg.
''' OnIgnoreSelection can then stamp the selected contacts as called today and rerun that same
''' listing. Clicks and double clicks on a row pass its ContactId to the data object or open the
''' contact form.
''' </summary>
Public Class ClientCallList2
    Private DataSource As BusinessComponent
    Private dsData As DataSet
    Private Controller As SalesController
    Private hasChanges As Boolean = False
    ''' <summary>
    ''' Substituted as the first placeholder of every listing query; it starts at 1 and only
    ''' OnContactType changes it.
    ''' </summary>
    Private descriptor As Integer = 1
    Private dtList As DataTable
    ''' <summary>
    ''' Holds the listing method that ran last. It stays Nothing until one runs, so
    ''' OnIgnoreSelection then saves without refreshing.
    ''' </summary>
    Private dlg As WhichButton

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        DataSource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = DataSource.GetDataSet
        ' The CType cast throws InvalidCastException if the active inspector is not a CallList.
        Controller = CType(RSObjectModel.Application.ActiveDocument.Inspector, CallList).Controller
        DataSource.EditStart(Me)
        ' The controller keeps a reference to this form for every handler added here until EndEdit
        ' removes them, so EndEdit must be called when the form is done.
        AddHandler Controller.UserChanged, AddressOf Me.OnUserChanged
        AddHandler Controller.EMailSelectedClients, AddressOf OnEMailSelected
        AddHandler Controller.ContactType, AddressOf OnContactType
        AddHandler Controller.ShowCallsToday, AddressOf OnCallsToday
        AddHandler Controller.ShowWeeklyCalls, AddressOf OnWeeklyCalls
        AddHandler Controller.ShowMonthlyCalls, AddressOf OnMonthlyCalls
        AddHandler Controller.ShowQuarterlyCalls, AddressOf OnQuarterlyCalls
        AddHandler Controller.ShowHalfYearlyCalls, AddressOf OnHalfYearlyCalls
        AddHandler Controller.ShowYearlyCalls, AddressOf OnYearlyCalls
        AddHandler Controller.NotScheduledCalls, AddressOf OnNotScheduledCalls
        AddHandler Controller.OnIgnoreSelected, AddressOf OnIgnoreSelection
    End Sub

    Private Sub ClientCallList2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With Me.DataGridView1
            ' Copying is off by default; the user check at the end of Load is the only place that
            ' turns it back on.
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
            .AllowDrop = True
            .AllowUserToAddRows = False
            .ReadOnly = True
            .AutoResizeColumns()
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
            .DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
            .BackgroundColor = Color.White
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .GridColor = Color.Gainsboro
        End With
        ' Looks up the current user's row by primary key; only a true AllowExport value enables
        ' copying, and the copy then includes header text.
        If CBool(RSObjectModel.Application.CustomTables.Tables("Users").Rows.Find(RRdata.userId)("AllowExport")) Then
            DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        End If
    End Sub
    Public Overloads Sub EndEdit()
        Try
            RemoveHandler Controller.UserChanged, AddressOf Me.OnUserChanged
            RemoveHandler Controller.EMailSelectedClients, AddressOf OnEMailSelected
            RemoveHandler Controller.ContactType, AddressOf OnContactType
            RemoveHandler Controller.ShowCallsToday, AddressOf OnCallsToday
            RemoveHandler Controller.ShowWeeklyCalls, AddressOf OnWeeklyCalls
            RemoveHandler Controller.ShowMonthlyCalls, AddressOf OnMonthlyCalls
            RemoveHandler Controller.ShowQuarterlyCalls, AddressOf OnQuarterlyCalls
            RemoveHandler Controller.ShowHalfYearlyCalls, AddressOf OnHalfYearlyCalls
            RemoveHandler Controller.ShowYearlyCalls, AddressOf OnYearlyCalls
            RemoveHandler Controller.NotScheduledCalls, AddressOf OnNotScheduledCalls
            RemoveHandler Controller.OnIgnoreSelected, AddressOf OnIgnoreSelection
            ' Clearing these references after detaching means any later controller event cannot
            ' reach stale data through this form.
            DataSource = Nothing
            Controller = Nothing
            dsData = Nothing
            dlg = Nothing
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnIgnoreSelection()
        ' We finished reviewing this candidate, show somthing else
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim fcId As String
            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                ' The grid row index is used directly as the BindingSource position to fetch the
                ' hidden ContactId.
                fcId = BindingSource1.Item(row.Index)("ContactId").ToString
                Dim strSQL As String
                ' Uses the same yyyy-MM-dd form that the periodic listings compare against. A
                ' contact stamped today therefore drops out of the weekly list until more than 10
                ' days have passed. Quotes in the id are doubled.
                strSQL = String.Format("Update Contacts Set DateLastCalled='{0}' Where ContactId='{1}'", Date.Now.ToString("yyyy-MM-dd"), fcId.Replace("'", "''"))
                RRdata.DataSave.SQLNonQuery(strSQL)
            Next
            ' Reruns whichever listing produced the grid, so the stamped contacts disappear from
            ' it.
            If dlg IsNot Nothing Then dlg.Invoke()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' The user name argument is not used. The old rows are cleared so the previous user's calls
    ''' stop showing, but no new query runs until a listing command arrives.
    ''' </summary>
    Private Sub OnUserChanged(ByVal use As String)
        If Not dtList Is Nothing Then
            dtList.Rows.Clear()
        End If
        RSObjectModel.Application.ShowStatus(Me, "Ready")
    End Sub
    Private Sub OnCallsToday()
        Dim strSQL As String = "Select ContactId, Descriptor, Email, DisplayName As Name, Company, ContactStatus, WorkTel, MobileTel, DateLastCalled from Contacts where Descriptor = {0} AND CallStatus ='{1}' AND Username Like '{2}'"
        ' CallStatus is matched against today's date written as eight digits, day then month then
        ' year. No DateLastCalled filter applies to this list.
        Dim today As String = Date.Today.ToString("ddMMyyyy")
        ' ShowCalls rebinds only when rows come back, so clearing the old table first keeps its
        ' rows from staying on screen after an empty result.
        If Not dtList Is Nothing Then dtList.Rows.Clear()
        ' The user name has its quotes doubled and gets % appended, so Like matches every username
        ' that starts with it, e.g. "ab" gives "ab%", which matches "ab" and "abc".
        dtList = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(strSQL, descriptor, today, Replace(CStr(Controller.CurrentUser), "'", "''") & "%"))
        RSObjectModel.Application.ShowStatus(Me, "Calls for today - " & dtList.Rows.Count.ToString & " Records")
        ShowCalls()
        dlg = New WhichButton(AddressOf OnCallsToday)
    End Sub
    Private Sub OnWeeklyCalls()
        ' A contact is due when it was last called before the cutoff or never called at all, since
        ' a null DateLastCalled also passes.
        Dim strSQL As String = "Select ContactId, Descriptor, Email, DisplayName As Name, Company, ContactStatus, WorkTel, MobileTel, DateLastCalled from Contacts where Descriptor = {0} AND CallStatus ='weekly' AND (DateLastCalled< '{1}' OR DateLastCalled is null) AND Username Like '{2}'"
        ' With a cutoff of 10 days ago, a contact last called 11 days ago is listed, while one
        ' called 9 days ago is not.
        Dim dated As Date = Date.Today.AddDays(-10)
        If Not dtList Is Nothing Then dtList.Rows.Clear()
        dtList = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(strSQL, descriptor, dated.ToString("yyyy-MM-dd"), Replace(CStr(Controller.CurrentUser), "'", "''") & "%"))
        RSObjectModel.Application.ShowStatus(Me, "Weekly calls - " & dtList.Rows.Count.ToString & " Records")
        ShowCalls()
        dlg = New WhichButton(AddressOf OnWeeklyCalls)
    End Sub
    Private Sub OnMonthlyCalls()
        Dim strSQL As String = "Select ContactId, Descriptor, Email, DisplayName As Name, Company, ContactStatus, WorkTel, MobileTel, DateLastCalled from Contacts where Descriptor = {0} AND CallStatus ='monthly' AND (DateLastCalled< '{1}' OR DateLastCalled is null) AND Username Like '{2}'"
        ' Same pattern as the weekly list with a 35-day cutoff and CallStatus 'monthly'.
        Dim dated As Date = Date.Today.AddDays(-35)
        If Not dtList Is Nothing Then dtList.Rows.Clear()
        dtList = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(strSQL, descriptor, dated.ToString("yyyy-MM-dd"), Replace(CStr(Controller.CurrentUser), "'", "''") & "%"))
        RSObjectModel.Application.ShowStatus(Me, "Monthly calls - " & dtList.Rows.Count.ToString & " Records")
        ShowCalls()
        dlg = New WhichButton(AddressOf OnMonthlyCalls)
    End Sub
    Private Sub OnQuarterlyCalls()
        Dim strSQL As String = "Select ContactId, Descriptor, Email, DisplayName As Name, Company, ContactStatus, WorkTel, MobileTel, DateLastCalled from Contacts where Descriptor = {0} AND CallStatus ='quarterly' AND (DateLastCalled< '{1}' OR DateLastCalled is null) AND Username Like '{2}'"
        ' Same pattern with a 95-day cutoff and CallStatus 'quarterly'.
        Dim dated As Date = Date.Today.AddDays(-95)
        If Not dtList Is Nothing Then dtList.Rows.Clear()
        dtList = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(strSQL, descriptor, dated.ToString("yyyy-MM-dd"), Replace(CStr(Controller.CurrentUser), "'", "''") & "%"))
        RSObjectModel.Application.ShowStatus(Me, "Quarterly calls - " & dtList.Rows.Count.ToString & " Records")
        ShowCalls()
        dlg = New WhichButton(AddressOf OnQuarterlyCalls)
    End Sub
    Private Sub OnHalfYearlyCalls()
        Dim strSQL As String = "Select ContactId, Descriptor, Email, DisplayName As Name, Company, ContactStatus, WorkTel, MobileTel, DateLastCalled from Contacts where Descriptor = {0} AND CallStatus ='halfyearly' AND (DateLastCalled< '{1}' OR DateLastCalled is null) AND Username Like '{2}'"
        ' Same pattern with a 190-day cutoff and CallStatus 'halfyearly'.
        Dim dated As Date = Date.Today.AddDays(-190)
        If Not dtList Is Nothing Then dtList.Rows.Clear()
        dtList = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(strSQL, descriptor, dated.ToString("yyyy-MM-dd"), Replace(CStr(Controller.CurrentUser), "'", "''") & "%"))
        RSObjectModel.Application.ShowStatus(Me, "Half Yearly calls - " & dtList.Rows.Count.ToString & " Records")
        ShowCalls()
        dlg = New WhichButton(AddressOf OnHalfYearlyCalls)
    End Sub
    Private Sub OnYearlyCalls()
        Dim strSQL As String = "Select ContactId, Descriptor, Email, DisplayName As Name, Company, ContactStatus, WorkTel, MobileTel, DateLastCalled from Contacts where Descriptor = {0} AND CallStatus ='yearly' AND (DateLastCalled< '{1}' OR DateLastCalled is null) AND Username Like '{2}'"
        ' Same pattern with a 370-day cutoff and CallStatus 'yearly'.
        Dim dated As Date = Date.Today.AddDays(-370)
        If Not dtList Is Nothing Then dtList.Rows.Clear()
        dtList = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(strSQL, descriptor, dated.ToString("yyyy-MM-dd"), Replace(CStr(Controller.CurrentUser), "'", "''") & "%"))
        RSObjectModel.Application.ShowStatus(Me, "Yearly calls - " & dtList.Rows.Count.ToString & " Records")
        ShowCalls()
        dlg = New WhichButton(AddressOf OnYearlyCalls)
    End Sub
    Private Sub OnNotScheduledCalls()
        ' Matches contacts with an empty or null CallStatus, with no date condition. This format
        ' string has only two placeholders, descriptor and the user pattern.
        Dim strSQL As String = "Select ContactId, Descriptor, Email, DisplayName As Name, Company, ContactStatus, WorkTel, MobileTel, DateLastCalled from Contacts where Descriptor = {0} AND (CallStatus ='' OR CallStatus is null)  AND Username Like '{1}'"
        If Not dtList Is Nothing Then dtList.Rows.Clear()
        dtList = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(strSQL, descriptor, Replace(CStr(Controller.CurrentUser), "'", "''") & "%"))
        RSObjectModel.Application.ShowStatus(Me, "Not Scheduled  - " & dtList.Rows.Count.ToString & " Records")
        ShowCalls()
        dlg = New WhichButton(AddressOf OnNotScheduledCalls)
    End Sub
    Private Sub ShowCalls()
        ' An empty result leaves the grid bound to whatever table it had before, and that table
        ' was already cleared by the caller.
        If dtList.Rows.Count > 0 Then
            ' Removing from the front keeps the last 100 rows of the result, e.g. 130 rows lose
            ' their first 30.
            Do While dtList.Rows.Count > 100
                dtList.Rows.RemoveAt(0)
            Loop
            BindingSource1.DataSource = dtList
            DataGridView1.DataSource = BindingSource1
            ' These columns stay in the bound data while hidden. The click handlers read ContactId
            ' at index 0 and the mailer reads Email.
            DataGridView1.Columns("ContactId").Visible = False
            DataGridView1.Columns("Descriptor").Visible = False
            DataGridView1.Columns("Email").Visible = False
            DataGridView1.Refresh()
        Else
            If Not dtList Is Nothing Then dtList.Rows.Clear()
        End If
    End Sub
    Private Sub OnContactType(descrip As Integer)
        ' Choosing the same contact type again does nothing. A different type clears the grid and
        ' stores the new descriptor, which takes effect at the next listing command.
        If descrip = descriptor Then
        Else
            If Not dtList Is Nothing Then dtList.Rows.Clear()
            descriptor = descrip
        End If
    End Sub
    Private Sub DataGridView1_UserDeletedRow(sender As Object, e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridView1.UserDeletedRow
        ' Only records that something changed; nothing shown here reads the flag.
        hasChanges = True
    End Sub
    Private Sub DataGridView1_Click(sender As Object, e As EventArgs) Handles DataGridView1.Click
        Try
            If DataGridView1.SelectedRows.Count = 0 Then Return
            Dim ContactId As String
            Dim LastIndex As Integer
            LastIndex = DataGridView1.SelectedRows(0).Index
            If LastIndex < 0 Then Return
            ' Column 0 is ContactId because every listing query selects it first.
            ContactId = BindingSource1.Item(LastIndex)(0).ToString
            ' Logs are loaded and the click is reported only when the data object can find the
            ' contact.
            If Not DataSource.FindContact(ContactId) Is Nothing Then
                Cursor.Current = Cursors.WaitCursor
                DataSource.GetContactLogs(ContactId)
                DataSource.ContactClicked(ContactId)
            End If
            DataGridView1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If e.RowIndex < 0 Or e.ColumnIndex < 0 Then Exit Sub
        ' The column is matched by its header text, so a click in any other column does nothing
        ' here.
        If Me.DataGridView1.Columns(e.ColumnIndex).HeaderText = "Called" Then
            BindingSource1.Item(e.RowIndex)("Check1") = Not BindingSource1.Item(e.RowIndex)("Check1")
            hasChanges = True
        End If
    End Sub

    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        Try
            Cursor.Current = Cursors.WaitCursor
            If DataGridView1.SelectedRows.Count = 0 Then Return
            Dim LastIndex As Integer
            LastIndex = DataGridView1.SelectedRows(0).Index
            If LastIndex < 0 Then Return
            ' Opens the contact form with the row's Name, its ContactId from column 0, and its
            ' Descriptor as text.
            RRdata.DisplayForms.ShowForm(GetType(Contact2), BindingSource1.Item(LastIndex)("Name"), BindingSource1.Item(LastIndex)(0), Me.BindingSource1.Item(LastIndex)("Descriptor").ToString)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub OnEMailSelected()
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Try
            ' This local dlg is the mailer form and hides the listing field of the same name
            ' inside this method.
            Dim dlg As Emailer2 = RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer", DataSource)
            Dim keyColumn As String = "ObjectId"
            ' Falls back to ObjectId as the recipient key when the bound table has no ContactId
            ' column.
            If dtList.Columns.Contains("ContactId") Then keyColumn = "ContactId"
            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                ' Selected rows with an empty Email are skipped, so they add no recipient.
                If Not String.IsNullOrEmpty(BindingSource1.Item(row.Index)("Email").ToString) Then
                    dlg.Recipient(BindingSource1.Item(row.Index)(keyColumn).ToString, 1, BindingSource1.Item(row.Index)("Name").ToString, BindingSource1.Item(row.Index)("Email"))
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Parameterless callback used to remember and later rerun the last listing method.
    ''' </summary>
    Public Delegate Sub WhichButton()
End Class
