' Hosts a leads tracker. On load it checks that the database has a Leads table whose FeePercent
' column is decimal, then builds a tabbed layout: a lead list that trades places with a details
' editor in one tab, plus a Personal panel and a Logs panel. Toolbar buttons list leads over the
' chosen start and end dates, either for one consultant or for all, and either open or closed. The
' field `action` remembers the last listing so RefreshList can replay it after the editor closes.
' CloseQuery must run at shutdown to detach handlers and dispose the layout.
Imports Crownwood.DotNetMagic.Controls

Public Class LeadsForm2
    Private DataSource As BusinessComponent
    Private dsData As DataSet
    Private Personal As DalroNor
    Private Logs As LogPanel
    Private leaf1 As TabGroupLeaf
    Private leaf2 As TabGroupLeaf
    Private leaf3 As TabGroupLeaf
    Private seq2 As TabGroupSequence
    Private detailsTab As Crownwood.DotNetMagic.Controls.TabPage
    Private listingTab As Crownwood.DotNetMagic.Controls.TabPage
    Private logsTab As Crownwood.DotNetMagic.Controls.TabPage
    Private personalTab As Crownwood.DotNetMagic.Controls.TabPage
    Private startDate As Date
    Private endDate As Date
    Private listing As LeadsList
    Private details As LeadDetails
    ''' <summary>
    ''' Set True when the schema check fails; CloseDown then exits before touching layout objects
    ''' that were never created.
    ''' </summary>
    Private noLeadsTable As Boolean = False
    ''' <summary>
    ''' Listing codes: -1 new lead, 0 the user's leads, 1 all leads, 2 the user's closed leads, 3
    ''' all closed leads; RefreshList maps each back to its button.
    ''' </summary>
    Private action As Integer = 0
    ''' <summary>
    ''' 0 means ToolStripComboBox2 is not filled yet, 1 means it holds status values and 2 means
    ''' outcome values; the Set*Filter methods use it to skip a reload.
    ''' </summary>
    Private filterSetting As Integer = 0
    ''' <summary>
    ''' Starts as the login name, is passed to ListLeads, and is replaced by the selection in
    ''' ToolStripComboBox1.
    ''' </summary>
    Private user As String = RSObjectModel.Application.LoginName
    Private seq1 As TabGroupLeaf
    Private WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        DataSource = New BusinessComponent
        ' Registered as the active document's data object; CloseDown sets it back to Nothing.
        RSObjectModel.Application.ActiveDocument.DataObject = DataSource
        dsData = DataSource.GetDataSet
        DataSource.ParentObject = Me
        Personal = New DalroNor

    End Sub

    Private Sub LeadsForm2_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim dt As DataTable = Nothing
        Try
            ' If no Leads table exists, both toolstrips are disabled and the method exits, so the
            ' layout, listing and handlers are never built.
            dt = RRdata.DataServer.SQLQuery("select * from information_schema.Tables where table_name ='Leads'")
            If dt.Rows.Count = 0 Then
                MessageBox.Show("Your RS database needs an update to support the Leads Tracker. Please contact Contoso Support")
                ToolStrip1.Enabled = False
                ToolStrip2.Enabled = False
                noLeadsTable = True
                Exit Sub
            End If

            ' The column must exist with data type decimal; a schema without it gets the same
            ' disabled form.
            dt = RRdata.DataServer.SQLQuery("select COLUMN_NAME,DATA_TYPE  from information_schema.Columns where table_name ='Leads' AND Column_Name='FeePercent' AND Data_Type= 'decimal'")
            If dt.Rows.Count = 0 Then
                MessageBox.Show("Your RS database needs an update to support the Leads Tracker. Please contact Contoso Support")
                ToolStrip1.Enabled = False
                ToolStrip2.Enabled = False
                noLeadsTable = True
                Exit Sub
            End If
            noLeadsTable = False
            ' The default range runs from 1 Jan 2021 to today, shown as for example "01 Jan 2021".
            startDate = New Date(2021, 1, 1)
            Me.ToolStripTextBox1.Text = startDate.ToString("dd MMM yyyy")
            endDate = Date.Today
            Me.ToolStripTextBox2.Text = endDate.ToString("dd MMM yyyy")
            ' Rebuilds the layout from scratch. seq1 is the root's first item, and its tab headers
            ' are always hidden so its single page shows without a tab strip.
            TabbedGroups1.RootSequence.Clear()
            TabbedGroups1.RootDirection = 0
            seq2 = TabbedGroups1.RootSequence.AddNewSequence
            seq1 = TabbedGroups1.RootSequence(0)
            TabControl1 = seq1.TabControl
            TabControl1.HideTabsMode = HideTabsModes.HideAlways

            ' seq2 is split 39/61 between leaf1, which gets the Personal tab, and leaf2, which
            ' gets the Logs tab.
            leaf1 = seq2.AddNewLeaf()
            leaf2 = seq2.AddNewLeaf()
            leaf1.Tag = 1
            leaf2.Tag = 2
            leaf1.Space = 39
            leaf2.Space = 61

            listing = New LeadsList(startDate, endDate)

            listingTab = New Crownwood.DotNetMagic.Controls.TabPage("Lead", listing)
            listingTab.Tag = 1
            seq1.TabPages.Add(listingTab)

            Logs = New LogPanel(9)
            logsTab = leaf2.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Logs", Logs))
            Personal.PartForm()
            Personal.OnReadOnly()
            personalTab = leaf1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Personal", Personal))

            'Adjust proportions
            seq2.Space = 29
            ' seq2 takes 29 and the root sequence takes 71; Reposition applies these proportions.
            TabbedGroups1.RootSequence.Space = 71
            TabbedGroups1.RootSequence.Reposition()
            ' The consultant list starts with "All Consultants", then adds usernames in ascending
            ' order, skipping users whose Suspended is true; a null Suspended counts as active.
            Dim dv As New DataView(RSObjectModel.Application.CustomTables.Tables("Users"))
            dv.Sort = "Username ASC"
            Me.ToolStripComboBox1.Items.Add("All Consultants")
            For Each r As DataRowView In dv
                If r.Row.IsNull("Suspended") OrElse CBool(r.Item("Suspended")) = False Then
                    Me.ToolStripComboBox1.Items.Add(r.Item("Username").ToString)
                End If
            Next
            dv.Dispose()
            Me.ToolStripComboBox1.Text = user

            ' Non-managers lose ToolStrip2, but any settings row with Id 245 makes it visible
            ' again for everyone.
            If Not DirectCast(RSObjectModel.Application.Settings, Settings).IsManager Then Me.ToolStrip2.Visible = False

            Dim drSet() = RRdata.dtSettings.Select
            If drSet.Count(Function(p) p("Id") = 245) > 0 Then
                Me.ToolStrip2.Visible = True
            End If
            ' The handler is attached before the first listing, so rows in the initial list can
            ' already open details.
            AddHandler listing.ShowDetails, AddressOf OnShowDetails
            ' Produces the initial listing of the current user's leads through the button's own
            ' handler.
            ToolStripButton4.PerformClick()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' Only the table from the last query run is still referenced here, so that is the one
            ' disposed.
            If Not dt Is Nothing Then dt.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Fills ToolStripComboBox2 with "No Filter" followed by StrValue1 of the settings rows with Id
    ''' 220, sorted ascending. It returns early when those values are already loaded, which keeps
    ''' the user's choice across repeated listings.
    ''' </summary>
    Private Sub SetOutcomeFilter()
        If filterSetting = 1 Then Exit Sub
        ToolStripComboBox2.Items.Clear()
        Dim dv As New DataView(RRData.DtSettings)
        dv.RowFilter = "Id=220"
        dv.Sort = "StrValue1 ASC"
        ToolStripComboBox2.Items.Add("No Filter")
        For Each dr As DataRowView In dv
            ToolStripComboBox2.Items.Add(dr("StrValue1").ToString)
        Next
        dv.Dispose()
        filterSetting = 1
        ToolStripLabel2.Text = "Status filter"
    End Sub

    ''' <summary>
    ''' Same as SetOutcomeFilter but uses settings rows with Id 224; filterSetting 2 makes the combo
    ''' filter on the Outcome column.
    ''' </summary>
    Private Sub SetClosedFilter()
        If filterSetting = 2 Then Exit Sub
        ToolStripComboBox2.Items.Clear()
        Dim dv As New DataView(RRData.DtSettings)
        dv.RowFilter = "Id=224"
        dv.Sort = "StrValue1 ASC"
        ToolStripComboBox2.Items.Add("No Filter")
        For Each dr As DataRowView In dv
            ToolStripComboBox2.Items.Add(dr("StrValue1").ToString)
        Next
        dv.Dispose()
        filterSetting = 2
        ToolStripLabel2.Text = "Outcome filter"
    End Sub

    ''' <summary>
    ''' The editor is created once and reused, and the handler is added only at creation, so
    ''' repeated opens do not stack handlers. The editor replaces the listing inside listingTab.
    ''' </summary>
    Private Sub OnShowDetails(lead As LeadObj)
        If details Is Nothing Then
            details = New LeadDetails
            AddHandler details.DetailsClosed, AddressOf OnDetailsClosed
        End If

        listingTab.Control = Me.details

        details.ShowDetails(lead)
    End Sub

    ''' <summary>
    ''' Dropping the editor means the next open builds a fresh one; RefreshList then puts the
    ''' listing back by replaying the last action.
    ''' </summary>
    Private Sub OnDetailsClosed(saved As Boolean)
        RemoveHandler details.DetailsClosed, AddressOf OnDetailsClosed
        details = Nothing
        RefreshList()
    End Sub

    ''' <summary>
    ''' Opens a blank editor. action -1 makes a later refresh return to the user's own leads, and
    ''' delete is disabled while the editor is shown.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        action = -1
        If details Is Nothing Then
            details = New LeadDetails
            AddHandler details.DetailsClosed, AddressOf OnDetailsClosed
        End If
        Me.ToolStripComboBox1.Text = ""
        listingTab.Control = details
        ToolStripButton9.Enabled = False
        details.NewLead()
    End Sub

    ''' <summary>
    ''' Logs the creation against Id, then reuses ToolStripButton1's handler, which makes sure
    ''' details exists before SetClient is called.
    ''' </summary>
    Public Sub NewLead(Id As String)
        action = -1
        Me.ToolStripComboBox1.Text = ""
        RRdata.Logger1.CreateLogNoData(0, Id, "Lead record created via log", 1, "")
        ToolStripButton1.PerformClick()
        details.SetClient(Id)

    End Sub

    ''' <summary>
    ''' Looks the lead up through the listing and opens it in the same editor as a row click.
    ''' </summary>
    Public Sub ShowLead(leadId As String)
        OnShowDetails(listing.GetLeadObject(leadId))
    End Sub

    ''' <summary>
    ''' Cancelling leaves startDate unchanged; a chosen date only takes effect at the next listing
    ''' click.
    ''' </summary>
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        Dim d As New DateSelector
        If d.ShowDialog = DialogResult.Cancel Then
            d.Dispose()
            Exit Sub
        End If

        startDate = d.DaySelected
        ToolStripTextBox1.Text = startDate.ToString("dd MMM yyyy")
        d.Dispose()
    End Sub

    ''' <summary>
    ''' The end date works the same way as the start date picker.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        Dim d As New DateSelector
        If d.ShowDialog = DialogResult.Cancel Then
            d.Dispose()
            Exit Sub
        End If
        endDate = d.DaySelected
        ToolStripTextBox2.Text = endDate.ToString("dd MMM yyyy")
        d.Dispose()
    End Sub

    ''' <summary>
    ''' Clears any text filter, loads the status values, lists the current user's leads (not closed)
    ''' and rebinds the listing.
    ''' </summary>
    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        action = 0
        Me.ToolStripComboBox2.Text = ""
        listing.ApplyFilter("", "")
        SetOutcomeFilter()
        listing.ListLeads(startDate, endDate, user, False)
        listingTab.Control = listing
        ToolStripButton9.Enabled = True
        listing.RefreshBinds()
    End Sub

    ''' <summary>
    ''' Lists the user's leads with the closed flag set and switches the second combo to outcome
    ''' values.
    ''' </summary>
    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
        action = 2
        Me.ToolStripComboBox2.Text = ""
        SetClosedFilter()
        listing.ListLeads(startDate, endDate, user, True)
        listingTab.Control = listing
        ToolStripButton9.Enabled = True
    End Sub

    Private Sub ToolStripButton6_Click(sender As Object, e As EventArgs) Handles ToolStripButton6.Click
        Form1.FormObj.ShowForm(9)
    End Sub

    ''' <summary>
    ''' Also handles ToolStripButton14. Lists leads of every consultant in the date range, so user
    ''' is not passed.
    ''' </summary>
    Private Sub ToolStripButton7_Click(sender As Object, e As EventArgs) Handles ToolStripButton7.Click, ToolStripButton14.Click
        action = 1
        Me.ToolStripComboBox2.Text = ""
        SetOutcomeFilter()
        listing.ListAllLeads(startDate, endDate, False)
        listingTab.Control = listing
        ToolStripButton9.Enabled = True
    End Sub

    ''' <summary>
    ''' Lists closed leads of every consultant, with outcome values in the filter combo.
    ''' </summary>
    Private Sub ToolStripButton8_Click(sender As Object, e As EventArgs) Handles ToolStripButton8.Click
        action = 3
        Me.ToolStripComboBox2.Text = ""
        SetClosedFilter()
        listing.ListAllLeads(startDate, endDate, True)
        listingTab.Control = listing
        ToolStripButton9.Enabled = True
    End Sub

    Private Sub ToolStripButton9_Click(sender As Object, e As EventArgs) Handles ToolStripButton9.Click
        listing.DeleteLead()
    End Sub

    Private Sub ToolStripButton10_Click(sender As Object, e As EventArgs) Handles ToolStripButton10.Click
        listing.SelectAll()
    End Sub

    Private Sub ToolStripButton11_Click(sender As Object, e As EventArgs) Handles ToolStripButton11.Click
        listing.CopyToClip()
    End Sub

    Private Sub ToolStripButton12_Click(sender As Object, e As EventArgs) Handles ToolStripButton12.Click
        listing.ShowAllCols()
    End Sub

    ''' <summary>
    ''' Both -1 and 0 replay ToolStripButton4, so saving a new lead returns to the user's own list.
    ''' </summary>
    Public Sub RefreshList()
        Select Case action
            Case -1 'new lead
                ToolStripButton4.PerformClick()
            Case 0
                ToolStripButton4.PerformClick()
            Case 1 'all leads
                ToolStripButton7.PerformClick()
            Case 2 'closed leads
                ToolStripButton5.PerformClick()
            Case 3 'all closed leads
                ToolStripButton8.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Stores the selected consultant as user and relists through ToolStripButton4, whose handler
    ''' then sets action to 0.
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        action = 1
        user = ToolStripComboBox1.Text
        ToolStripButton4.PerformClick()
    End Sub

    ''' <summary>
    ''' The column follows the loaded values: with filterSetting 2 and selection X the call is
    ''' ApplyFilter(X, "Outcome"), otherwise ApplyFilter(X, "Status").
    ''' </summary>
    Private Sub ToolStripComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBox2.SelectedIndexChanged
        Dim t As String = "Status"
        If filterSetting = 2 Then t = "Outcome"
        listing.ApplyFilter(ToolStripComboBox2.Text, t)
    End Sub

    ''' <summary>
    ''' Returns True even when teardown throws; the error only produces a message.
    ''' </summary>
    Public Function CloseQuery() As Boolean
        Try
            Personal.EndEdit()
            CloseDown()
        Catch ex As Exception
            MessageBox.Show("Error in closing")
        End Try
        Return True

    End Function

    ''' <summary>
    ''' The data object is released first, so this happens even when the schema check failed and the
    ''' method exits at the next check.
    ''' </summary>
    Private Sub CloseDown()
        Try
            DataSource = Nothing
            RSObjectModel.Application.ActiveDocument.DataObject = Nothing
            If noLeadsTable = True Then Exit Sub
            ' Handlers are detached before the panels and layout are disposed and closed, and only
            ' then does the form close.
            RemoveHandler listing.ShowDetails, AddressOf OnShowDetails
            If Not details Is Nothing Then RemoveHandler details.DetailsClosed, AddressOf OnDetailsClosed
            leaf1.Dispose()
            leaf2.Dispose()
            TabbedGroups1.Dispose()
            seq1.Dispose()
            seq2.Dispose()
            TabControl1.Dispose()
            Personal.Close()
            Personal = Nothing
            Logs.Close()
            Logs = Nothing
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the listing's manager view with index 0; the other menu items pass 1, 2 and 3.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        listing.ShowManager(0)
    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs)
        listing.ShowManager(1)
    End Sub

    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        listing.ShowManager(2)
    End Sub

    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs)
        listing.ShowManager(3)
    End Sub


    Private Sub ToolStripButton13_Click(sender As Object, e As EventArgs) Handles ToolStripButton13.Click
        listing.ShowDefaultCols()
    End Sub

    Private Sub ToolStripButton14_Click(sender As Object, e As EventArgs)
        ' Forwards to the own-leads listing handler with no event arguments.
        Me.ToolStripButton4_Click(Me, Nothing)
    End Sub
End Class
