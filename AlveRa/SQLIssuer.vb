' Hosts a query-results form. A DataTable held in dt is bound to DataGridView1, and that table can
' come from a SQL template, the SQL editor, a built-in clearance query, a saved XML file or a
' recipient list. Template text may contain bracketed placeholders, which are filled from the
' login, today's or yesterday's date, or a prompt before the query runs. The selected grid rows
' drive every other action through key columns such as ContactId, CompanyId, JobNumber, MobileTel
' or Email: opening records, loading logs, building hotlists and lists, texting, emailing,
' copying, saving and setting import keys. Hotlist rows and edits go into dsData, the dataset of
' the BusinessComponent made in the constructor, and are saved through DataSource.Save from a menu
' item, before emailing, and in CloseQuery. CloseQuery ends with CloseDown, which detaches
' handlers and disposes the data source, tabs and toolbar, so the form is not usable after it.
Imports Crownwood.DotNetMagic.Forms
Imports Crownwood.DotNetMagic.Common
Imports Crownwood.DotNetMagic.Controls
Imports System.Data.Odbc
Imports System.Text.RegularExpressions
Imports System.Threading
Imports SendGrid
Imports System.ComponentModel
Imports System.Text
Imports RSObjectModel
Public Class SQLIssuer

#Region "Fields"
    ''' <summary>
    ''' The instance made by this initializer is replaced in the constructor, so the constructor's
    ''' instance is the one published to the active document and the one that owns dsData.
    ''' </summary>
    Private DataSource As New BusinessComponent
    ''' <summary>
    ''' Dataset of DataSource; the grid handlers use its LogItems and HotLists tables, and
    ''' HasChanges decides whether a save is attempted before emailing and on close.
    ''' </summary>
    Private dsData As DataSet
    ''' <summary>
    ''' Last SQL run from a template or accepted in the editor, with template placeholders already
    ''' replaced; it preloads the editor the next time it opens.
    ''' </summary>
    Private sqlString As String
    ''' <summary>
    ''' Table currently bound to the grid; replaced by each query, file load or recipient list, and
    ''' written out when results are saved to XML.
    ''' </summary>
    Private dt As DataTable
    ''' <summary>
    ''' Created on first use by the list menu items, reused for later list operations and cleared in
    ''' CloseDown.
    ''' </summary>
    Private Model As ListsModel = Nothing
    ''' <summary>
    ''' Built in code rather than on the form; SetDataGrid styles it, Load places it in the listing
    ''' tab, and WithEvents lets the Handles clauses below receive its events.
    ''' </summary>
    Private WithEvents DataGridView1 As New DataGridView
    ''' <summary>
    ''' Shown read-only in the Personal tab; EndEdit is called on it before the menu save and the
    ''' close-time save.
    ''' </summary>
    Private Personal As DalroNor
    Private leaf1 As TabGroupLeaf
    Private leaf2 As TabGroupLeaf
    Private leaf3 As TabGroupLeaf
    Private seq2 As TabGroupSequence
    Private listingTab As Crownwood.DotNetMagic.Controls.TabPage
    Private logsTab As Crownwood.DotNetMagic.Controls.TabPage
    Private personalTab As Crownwood.DotNetMagic.Controls.TabPage
    ''' <summary>
    ''' Placeholder values for one template run, keyed by name, so a name that GetNextParam returns
    ''' twice is asked for only once; cleared once the query has run.
    ''' </summary>
    Private parameters As New Dictionary(Of String, String)
    Private seq1 As TabGroupLeaf
    ''' <summary>
    ''' Set in Load from seq1, whose tabs are hidden so the grid fills that group; disposed in
    ''' CloseDown.
    ''' </summary>
    Private WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Private Logs As LogPanel
#End Region

#Region "Constructor"

    ''' <summary>
    ''' Publishes the new BusinessComponent as the active document's data object, takes its dataset
    ''' for the grid handlers and sets this form as its parent; the DalroNor panel is created here
    ''' but laid out and made read-only in Load.
    ''' </summary>
    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        DataSource = New BusinessComponent
        Application.ActiveDocument.DataObject = DataSource
        dsData = DataSource.GetDataSet
        DataSource.ParentObject = Me
        Personal = New DalroNor

    End Sub

#End Region

#Region " Form override to perform dynamic layout "

    ''' <summary>
    ''' Builds the layout, fills the template menu and applies permission settings. The root
    ''' sequence is cleared and rebuilt vertically: seq1 hosts the grid, and seq2 holds two leaves,
    ''' one for the DalroNor panel and one for the logs.
    ''' </summary>
    Private Sub SQLIssuer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must have a UIStyle or it will crash
        If Not String.IsNullOrEmpty(Application.UIStyle) Then Style(Application.UIStyle)

        ' Handle the change style events
        AddHandler Application.OnSetStyle, AddressOf OnUIStyleSelected


        ' MAIN LAYOUT //////////////////////////////////////////////////////////////////
        ' for the top level sequence and remove all children sequences and leaves

        TabbedGroups1.RootSequence.Clear()

        'set the direction for the root sequence to be Vertical
        TabbedGroups1.RootDirection = LayoutDirection.Vertical


        ' Create a new tabbed group to go in the left space on the root sequence
        seq2 = TabbedGroups1.RootSequence.AddNewSequence()
        ' The root's first child is used as the leaf whose tab control shows the listing grid.
        seq1 = TabbedGroups1.RootSequence(0)

        TabControl1 = seq1.TabControl
        TabControl1.HideTabsMode = HideTabsModes.HideAlways


        ' Create a first leaf which is placed in the space of the sequence
        leaf1 = seq2.AddNewLeaf
        leaf2 = seq2.AddNewLeaf

        ' Allocate ids, only really here to support the next project
        leaf1.Tag = 1
        leaf2.Tag = 2

        ' Set initial relative sizes of tab groups
        leaf1.Space = 39
        ' These are relative shares of seq2's space: 39 and 61 add up to 100, so the DalroNor
        ' panel gets about 39% and the logs about 61%.
        leaf2.Space = 61

        SetDataGrid()

        listingTab = New Crownwood.DotNetMagic.Controls.TabPage("Listing", DataGridView1)
        listingTab.Tag = 1
        seq1.TabPages.Add(listingTab)

        Logs = New LogPanel(9)
        logsTab = leaf2.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Logs", Logs))

        Personal.PartForm()
        Personal.OnReadOnly()

        ' Create single page
        personalTab = leaf1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Personal", Personal))


        ' Make each group a different relative size, 
        ' eg seq1 takes 71% and seq2 takes 29% of the available space
        seq2.Space = 29
        seq1.Space = 71
        ' Reposition applies the Space values just set to the on-screen layout.
        TabbedGroups1.RootSequence.Reposition()

        ' Only names containing .txt, in any case, are offered. Each item's text is the file name,
        ' which OnTemplateSelected reads from Templates\SQLScripts; a Nothing list leaves the menu
        ' empty.
        Dim filelist As New ArrayList
        filelist = DataFiles.GetTemplatesList("SQLScripts")
        If filelist IsNot Nothing Then
            For Each name As String In filelist
                If name.ToLower.Contains(".txt") Then
                    ToolStripDropDownButton1.DropDownItems.Add(name, My.Resources.database_searc_16x16, AddressOf OnTemplateSelected)
                End If
            Next
        End If

        ' The SQL editor button is shown only to administrators.
        ToolStripButton1.Visible = False

        ToolStripButton1.Visible = CType(Application.Settings, Settings).IsAdministrator
        ' Administrators can always copy with header text. Other users can copy only when
        ' AllowExportToClipboard is set; otherwise the Disable mode from SetDataGrid stays, and
        ' ToolStripButton7 then refuses to copy.
        If CType(Application.Settings, Settings).IsAdministrator Then
            DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Else
            If CType(Application.Settings, Settings).AllowExportToClipboard Then DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        End If

        parameters = New Dictionary(Of String, String)
        ' Administrators also get the import-key button handled by ToolStripButton8_Click.
        If CType(Application.Settings, Settings).IsAdministrator Then ToolStripButton8.Visible = True
    End Sub

    ''' <summary>
    ''' Runs the template chosen in the drop-down. The sender's text is the file name; the file is
    ''' read, bracketed placeholders are replaced, and the query result becomes the grid's table.
    ''' ToolStripButton2 is enabled according to whether the result has a ContactId column.
    ''' </summary>
    Private Sub OnTemplateSelected(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ToolStripTextBox1.Text = sender.text
            sqlString = DataFiles.GetFileAsString("Templates\SQLScripts\" + sender.Text)
            ' An empty or unreadable file stops here, before the current grid or table is touched.
            If String.IsNullOrEmpty(sqlString) Then
                MessageBox.Show("File not found or cannot be input")
                Exit Sub
            End If
            ' Only text containing '[' is parsed. The count from ParseString bounds the loop, and
            ' an empty name from GetNextParam ends it early.
            If sqlString.Contains("[") Then
                Dim Parse As New SQLParser
                Dim retVal As Integer = Parse.ParseString(sqlString)
                Dim param As String
                Dim value As String
                If retVal > 0 Then
                    For i = 1 To retVal
                        param = Parse.GetNextParam
                        If String.IsNullOrEmpty(param) Then Exit For
                        If parameters.ContainsKey(param) Then
                            value = parameters(param)
                        Else
                            ' CurrentUser, ShortUser, DateToday and Yesterday are filled without a
                            ' prompt; dates use yyyy-MM-dd. Any other name prompts the user, and
                            ' an empty or cancelled answer abandons the whole run, leaving the
                            ' previous grid in place.
                            Select Case param
                                Case "CurrentUser"
                                    value = Application.LoginName
                                Case "ShortUser"
                                    value = Application.ShortUser
                                Case "DateToday"
                                    value = Date.Today.ToString("yyyy-MM-dd")
                                Case "Yesterday"
                                    value = Date.Today.AddDays(-1).ToString("yyyy-MM-dd")
                                Case Else
                                    value = InputBox(param, "Parameter Input")
                                    If String.IsNullOrEmpty(value) Then Exit Sub
                            End Select
                            parameters.Add(param, value)
                        End If
                        ' Every occurrence of [name] is replaced, with single quotes doubled so
                        ' the value fits inside a SQL string literal; for example, an answer of
                        ' ab'c is inserted as ab''c.
                        If Not String.IsNullOrEmpty(value) Then sqlString = sqlString.Replace("[" & param & "]", value.Replace("'", "''"))
                    Next
                End If
            End If
            ' The old table is released and the grid unbound before the query, so a query that
            ' throws leaves the grid empty rather than showing old rows.
            If dt IsNot Nothing Then dt.Dispose()
            DataGridView1.DataSource = Nothing
            Application.ShowStatus(Me, "Ready")
            Cursor.Current = Cursors.WaitCursor
            dt = RRdata.DataServer.SQLQuery(sqlString)
            DataGridView1.DataSource = dt
            Application.ShowStatus(Me, DataGridView1.Rows.Count.ToString & " rows " & DataGridView1.SelectedRows.Count.ToString & " selected")

            ' Check listing selection criteria.
            If Not DataGridView1.Columns.Contains("ContactId") Then
                ToolStripButton2.Enabled = False
            Else
                ToolStripButton2.Enabled = True
            End If
            ' Cleared so the next template run prompts afresh instead of reusing these answers.
            parameters.Clear()
        Catch ex As Exception
            MessageBox.Show("Error in Search command" & ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Makes the grid read-only with full-row selection and alternating row colours. Clipboard
    ''' copying starts disabled here and is switched on in Load only for users allowed to copy.
    ''' </summary>
    Private Sub SetDataGrid()
        With DataGridView1
            .AllowUserToAddRows = False
            .ReadOnly = True
            .BorderStyle = System.Windows.Forms.BorderStyle.None
            .SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            .ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = System.Drawing.Color.DimGray
            .RowHeadersDefaultCellStyle.BackColor = System.Drawing.Color.WhiteSmoke
            .SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.SelectionForeColor = System.Drawing.SystemColors.HighlightText
            .DefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight
            .BackgroundColor = System.Drawing.Color.White
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
            .RowsDefaultCellStyle.BackColor = Color.FromArgb(225, 229, 249)
            ' For alternating colour starting with WhiteSmoke
            .AlternatingRowsDefaultCellStyle.BackColor = System.Drawing.Color.WhiteSmoke
            .GridColor = System.Drawing.Color.Gainsboro
            .ReadOnly = True
        End With
    End Sub

#End Region

#Region " Dynamic UIStyle change event handling "

    ''' <summary>
    ''' Reapplies the visual style when the application raises OnSetStyle; Load subscribes this
    ''' handler and CloseDown removes it.
    ''' </summary>
    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As StringArgs)
        Style(e.Data)
    End Sub

    ''' <summary>
    ''' Picks the look from the start of the name, tested in order: O gives Office 2003, ID gives
    ''' IDE 2005, Si gives Office 2007 Silver, Bl gives Office 2007 Blue, and any other name gives
    ''' IDE 2005. For example, 'Silver' matches Si. Load calls this only with a non-empty name.
    ''' </summary>
    Private Sub Style(ByVal Style As String)
        If Style.StartsWith("O") Then
            TabbedGroups1.Style = VisualStyle.Office2003
            TabbedGroups1.OfficeStyleNormal = OfficeStyle.LightEnhanced
        ElseIf Style.StartsWith("ID") Then
            TabbedGroups1.Style = VisualStyle.IDE2005
            TabbedGroups1.IDE2005StyleSelected = IDE2005Style.Enhanced
        ElseIf Style.StartsWith("Si") Then
            TabbedGroups1.Style = VisualStyle.Office2007Silver
            TabbedGroups1.OfficeStyleNormal = OfficeStyle.LightEnhanced
        ElseIf Style.StartsWith("Bl") Then
            TabbedGroups1.Style = VisualStyle.Office2007Blue
            TabbedGroups1.OfficeStyleNormal = OfficeStyle.LightEnhanced
        Else
            TabbedGroups1.Style = VisualStyle.IDE2005
            TabbedGroups1.IDE2005StyleSelected = IDE2005Style.Enhanced
        End If
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Administrator SQL editor. The grid is cleared first, and the editor opens preloaded with the
    ''' last SQL. On OK with non-empty text the SQL runs and the editor's file name is shown; on
    ''' Cancel the name box is cleared and the grid stays empty.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If dt IsNot Nothing Then dt.Dispose()

        DataGridView1.DataSource = Nothing
        Application.ShowStatus(Me, "Ready")
        Dim sqlEditor As SQLEditor = Nothing
        Try
            sqlEditor = New SQLEditor
            If Not String.IsNullOrEmpty(sqlString) Then sqlEditor.SQLString = sqlString
            If sqlEditor.ShowDialog = DialogResult.OK Then
                If String.IsNullOrEmpty(sqlEditor.SQLString) Then
                    Exit Sub
                End If
                Cursor.Current = Cursors.WaitCursor
                sqlString = sqlEditor.SQLString
                ToolStripTextBox1.Text = sqlEditor.Filename
                dt = RRdata.DataServer.SQLQuery(sqlEditor.SQLString)
                DataGridView1.DataSource = dt
                Application.ShowStatus(Me, DataGridView1.Rows.Count.ToString & " rows " & DataGridView1.SelectedRows.Count.ToString & " selected")
            Else
                ToolStripTextBox1.Clear()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' Finally also runs on the empty-text exit above, so the editor is disposed and the
            ' cursor reset there as well.
            sqlEditor.Dispose()
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Public entry that lists certifications whose ReminderDate falls before the end of today,
    ''' with contact name, status, certificate and expiry date. Today's date fills {0}, so the test
    ''' reads ReminderDate &lt; '&lt;today&gt;T23:59:59' and includes all of today. ContactId is
    ''' returned so the click, double-click, hotlist and list actions work on these rows.
    ''' </summary>
    Public Sub ListExpiredClearances()
        Dim sql As String = "SELECT Contacts.DisplayName As Name, Contacts.ContactStatus, Certificates.Certificate, Certifications.ExpiryDate, Contacts.ContactId FROM Certifications INNER JOIN  Contacts ON Certifications.ContactId = Contacts.ContactId INNER JOIN  Certificates ON Certifications.CertificateId = Certificates.CertificateId Where Certifications.ReminderDate < '{0}T23:59:59'"
        Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.CreateSpecificCulture("en-US")
        Try
            ToolStripTextBox1.Text = "Clearances Expiring"
            DataGridView1.DataSource = Nothing
            Application.ShowStatus(Me, "Ready")
            Cursor.Current = Cursors.WaitCursor
            dt = RRdata.DataServer.SQLQuery(String.Format(sql, Date.Today.ToString("yyyy-MM-dd")))
            DataGridView1.DataSource = dt
            Application.ShowStatus(Me, DataGridView1.Rows.Count.ToString & " rows " & DataGridView1.SelectedRows.Count.ToString & " selected")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Thread.CurrentThread.CurrentCulture = currentCulture
            Cursor.Current = Cursors.Default
        End Try

    End Sub

#End Region

#Region "Event Sources"

    ''' <summary>
    ''' Keeps the status bar's row and selection counts current as the selection changes.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        Application.ShowStatus(Me, DataGridView1.Rows.Count.ToString & " rows " & DataGridView1.SelectedRows.Count.ToString & " selected")
    End Sub

    ''' <summary>
    ''' When exactly one row is selected and the grid has ContactId or CompanyId, that record's logs
    ''' are loaded and DataSource is told which record was clicked. ContactId takes priority when
    ''' both columns exist. LogItems is cleared before the id is read, so an empty id or an unknown
    ''' record leaves that table empty.
    ''' </summary>
    Private Sub DataGridView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        Dim i As Integer
        Try
            If DataGridView1.SelectedRows.Count = 1 Then
                If Not DataGridView1.Columns.Contains("ContactId") And Not DataGridView1.Columns.Contains("CompanyId") Then Exit Sub
                i = DataGridView1.SelectedRows(0).Index
                Cursor.Current = Cursors.WaitCursor
                dsData.Tables("LogItems").Rows.Clear()
                If DataGridView1.Columns.Contains("ContactId") Then
                    Dim contactId As String = DataGridView1.Rows(i).Cells("ContactId").Value.ToString
                    If String.IsNullOrEmpty(contactId) Then Exit Sub
                    ' Populate the logs tab
                    If DataSource.FindContact(contactId) IsNot Nothing Then
                        DataSource.GetContactLogs(contactId)
                        DataSource.ContactClicked(contactId)
                    End If
                Else
                    Dim contactId As String = DataGridView1.Rows(i).Cells("CompanyId").Value.ToString
                    If String.IsNullOrEmpty(contactId) Then Exit Sub
                    ' Populate the logs tab
                    If DataSource.FindCompany(contactId) IsNot Nothing Then
                        DataSource.GetCompanyLogs(contactId)
                        DataSource.CompanyClicked(contactId)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Opens a form for the selected row, chosen by the first column in grid order named contactid,
    ''' companyid or jobnumber, in any case. A contact with Descriptor 0 opens through the factory's
    ''' Contact3Obj, and any other descriptor opens Contact2 with the descriptor passed on. An
    ''' unknown company or job lets the loop go on to later columns, while the contact branch ends
    ''' the handler whether or not the contact was found.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Try
            If DataGridView1.SelectedRows.Count <> 1 Then Exit Sub
            Dim i As Integer = DataGridView1.SelectedRows(0).Index
            Cursor.Current = Cursors.WaitCursor
            For Each column As DataGridViewColumn In DataGridView1.Columns
                If column.Name.ToLower = "contactid" Then
                    If String.IsNullOrEmpty(DataGridView1.Rows(i).Cells("ContactId").Value.ToString) Then Exit Sub
                    Dim row As DataRow = DataSource.FindContact(DataGridView1.Rows(i).Cells("ContactId").Value.ToString)
                    If row IsNot Nothing Then
                        If CInt(row.Item("Descriptor")) = 0 Then
                            CType(Application.Factory, Factory).Contact3Obj(CStr(row.Item("ContactId")), row.Item("DisplayName").ToString)
                        Else
                            DisplayForms.ShowForm(GetType(Contact2), row.Item("DisplayName").ToString, row.Item("ContactId").ToString, CInt(row.Item("Descriptor")))
                        End If
                    End If
                    Exit Sub
                ElseIf column.Name.ToLower = "companyid" Then
                    If String.IsNullOrEmpty(DataGridView1.Rows(i).Cells("CompanyId").Value.ToString) Then Exit Sub
                    Dim row As DataRow = DataSource.FindCompany(DataGridView1.Rows(i).Cells("CompanyId").Value)
                    If row IsNot Nothing Then
                        DisplayForms.ShowForm(GetType(Company2), row.Item("CompanyName").ToString, row.Item("CompanyId").ToString)
                        Exit Sub
                    End If
                ElseIf column.Name.ToLower = "jobnumber" Then
                    If String.IsNullOrEmpty(DataGridView1.Rows(i).Cells("jobnumber").Value.ToString) Then Exit Sub
                    Dim row As DataRow = DataSource.FindVacancy(DataGridView1.Rows(i).Cells("JobNumber").Value)
                    If row IsNot Nothing Then
                        DisplayForms.ShowForm(GetType(Vacancy3), row.Item("Company").ToString, row.Item("JobNumber").ToString)
                        Exit Sub
                    End If
                End If
            Next
        Catch
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Implements Form Interface"

    ''' <summary>
    ''' Runs the close-time save: EndEdit on the DalroNor panel comes before the HasChanges test,
    ''' and a save happens only when something changed. It always returns True, so closing goes
    ''' ahead; when the save throws, the message is shown and CloseDown is skipped.
    ''' </summary>
    Public Function CloseQuery() As Boolean

        Try
            Personal.EndEdit()
            If dsData.HasChanges Then
                DataSource.Save()
            End If
            CloseDown()
        Catch
            MessageBox.Show("Error in save")
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Detaches handlers, then releases resources in order. DataSource is closed, unlinked from
    ''' this form and disposed. Each tab's hosted control is disposed before its tab, and the layout
    ''' and toolbar are disposed last. An exception stops the sequence at that point and is shown to
    ''' the user.
    ''' </summary>
    Public Sub CloseDown()
        Try
            ' Unsubscribe from message broker events
            RemoveHandler Application.OnSetStyle, AddressOf OnUIStyleSelected
            ' Unsubscribe from form and control events
            RemoveHandler ToolStripButton1.Click, AddressOf ToolStripButton1_Click
            RemoveHandler DataGridView1.Click, AddressOf DataGridView1_Click
            RemoveHandler DataGridView1.DoubleClick, AddressOf DataGridView1_DoubleClick
            RemoveHandler Me.Load, AddressOf SQLIssuer_Load
            Model = Nothing
            DataSource.CloseObjects()
            dsData = Nothing
            DataSource.ParentObject = Nothing
            DataSource.Dispose()
            DataSource = Nothing
            listingTab.Control.Dispose()
            listingTab.Control = Nothing
            listingTab.Dispose()
            listingTab = Nothing
            logsTab.Control.Dispose()
            logsTab.Control = Nothing
            logsTab.Dispose()
            logsTab = Nothing
            Logs = Nothing
            personalTab.Control.Dispose()
            personalTab.Control = Nothing
            personalTab.Dispose()
            personalTab = Nothing
            Personal = Nothing
            TabControl1.Dispose()
            TabbedGroups1.Dispose()
            ' Template items were given OnTemplateSelected as their click handler in Load, so each
            ' is detached here before the toolbar is disposed.
            For Each item As ToolStripMenuItem In ToolStripDropDownButton1.DropDownItems
                RemoveHandler item.Click, AddressOf OnTemplateSelected
            Next
            ToolStrip1.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


#End Region

#Region "HotList Methods"
    ''' <summary>
    ''' Adds one HotLists row per selected grid row, filled by position: a new key, the row's
    ''' ContactId, the login name, userId, 2 and an empty string. Selecting three rows adds three
    ''' rows and reports 3. Rows go only into dsData, so they persist only when changes are saved.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim row As DataRow
        Dim i As Integer = 0
        If DataGridView1.Columns.Contains("ContactId") Then
            For Each r1 As DataGridViewRow In DataGridView1.SelectedRows
                row = dsData.Tables("HotLists").NewRow
                row.Item(0) = CType(Application.Factory, Factory).GetStringKey
                row.Item(1) = DataGridView1.Rows(r1.Index).Cells("ContactId").Value.ToString
                row.Item(2) = Application.LoginName
                row.Item(3) = userId
                row.Item(4) = 2
                row.Item(5) = ""
                dsData.Tables("HotLists").Rows.Add(row)
                i = i + 1
            Next
            MessageBox.Show(i.ToString & " Contacts sent to Clients Call List - Save changes on tab close to keep the list")
        End If
    End Sub
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        DataGridView1.SelectAll()
    End Sub

    ''' <summary>
    ''' Same as ToolStripButton2_Click except that column 4 gets 0 and the message names the
    ''' Hotlist.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Dim row As DataRow
        Dim i As Integer = 0
        If DataGridView1.Columns.Contains("ContactId") Then
            For Each r1 As DataGridViewRow In DataGridView1.SelectedRows
                row = dsData.Tables("HotLists").NewRow
                row.Item(0) = CType(Application.Factory, Factory).GetStringKey
                row.Item(1) = DataGridView1.Rows(r1.Index).Cells("ContactId").Value.ToString
                row.Item(2) = Application.LoginName
                row.Item(3) = userId
                row.Item(4) = 0
                row.Item(5) = ""
                dsData.Tables("HotLists").Rows.Add(row)
                i = i + 1
            Next
            MessageBox.Show(i.ToString & " Contacts sent to Hotlist - Save changes on tab close to keep the list")
        End If
    End Sub
#End Region

#Region "List Methods"
    ''' <summary>
    ''' Checks, in order, for a selection, a collections table in information_schema and a ContactId
    ''' column. A ListSelection dialog then picks the list, and each selected ContactId is added
    ''' through the shared ListsModel. The message reports the number of selected rows.
    ''' </summary>
    Private Sub AddToExistingListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToExistingListToolStripMenuItem.Click
        Dim listSelect As ListSelection = Nothing

        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        ' See if there is a Lists table first.
        If Application.DataService.DataServer.SQLQuery("select * from information_schema.tables where table_name ='collections'").Rows.Count = 0 Then
            MessageBox.Show("You must update your database to use this facility")
            Exit Sub
        End If

        If Not DataGridView1.Columns.Contains("ContactId") Then
            MessageBox.Show("You need to have a ContactId column in the search results to output to a list")
            Exit Sub
        End If
        Try
            listSelect = New ListSelection(2)
            If listSelect.ShowDialog = DialogResult.Cancel Then Exit Sub
            If String.IsNullOrEmpty(listSelect.SelectedListId) Then Exit Sub
            If Model Is Nothing Then Model = New ListsModel
            Model.CurrentListId = listSelect.SelectedListId
            Model.CurrentListName = listSelect.SelectedListName
            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                Model.AddContactToList(DataGridView1.Rows(row.Index).Cells("ContactId").Value.ToString, Model.CurrentListName, Model.CurrentListId)
            Next
            MessageBox.Show(DataGridView1.SelectedRows.Count.ToString & " items added to " & Model.CurrentListName)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            If listSelect IsNot Nothing Then listSelect.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same checks as adding to an existing list, then a prompt for the name; an empty or cancelled
    ''' name stops. A Private list is created, and when CreateList returns a non-empty value the
    ''' selected contacts are added using Model.CurrentListId and CurrentListName as they stand
    ''' after that call.
    ''' </summary>
    Private Sub CreateNewListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateNewListToolStripMenuItem.Click
        Dim newlistname As String
        Dim listtype As String

        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        ' See if there is a Lists table first.
        If Application.DataService.DataServer.SQLQuery("select * from information_schema.tables where table_name ='collections'").Rows.Count = 0 Then
            MessageBox.Show("You must update your database to use this facility")
            Exit Sub
        End If

        If Not DataGridView1.Columns.Contains("ContactId") Then
            MessageBox.Show("You need to have a ContactId column in the search results to output to a list")
            Exit Sub
        End If
        newlistname = InputBox("Please enter the name of the new list", "New List")
        If String.IsNullOrEmpty(newlistname) Then Exit Sub
        If Model Is Nothing Then Model = New ListsModel

        listtype = "Private"

        Try
            If Not String.IsNullOrEmpty(Model.CreateList(newlistname, listtype, "", 2)) Then
                For Each row As DataGridViewRow In DataGridView1.SelectedRows
                    Model.AddContactToList(DataGridView1.Rows(row.Index).Cells("ContactId").Value.ToString, Model.CurrentListName, Model.CurrentListId)
                Next
                MessageBox.Show(DataGridView1.SelectedRows.Count.ToString & " items added to " & Model.CurrentListName)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


#End Region

#Region "Sending Text Messages"
    ''' <summary>
    ''' Builds a comma-separated recipient string from selected rows that have a non-empty MobileTel
    ''' accepted by MobileTelConditioning. Each entry is the number, followed by
    ''' |DisplayName|FirstName when SMS is set, so those columns must exist in that case. QuickText
    ''' shows the string; on OK, one SMS log per accepted ContactId is created with the returned
    ''' message text.
    ''' </summary>
    Private Sub ToolStripButton5_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton5.Click
        Try
            If Not DataGridView1.Columns.Contains("ContactId") Then
                MessageBox.Show("You need to have a ContactId column in the search results to sends texts")
                Exit Sub
            End If
            If Not DataGridView1.Columns.Contains("MobileTel") Then
                MessageBox.Show("You need to have a MobileTel column in the search results to sends texts")
                Exit Sub
            End If
            If DataGridView1.Rows.Count = 0 Then Exit Sub
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            Dim arraylist As New ArrayList
            Dim count As Integer = 0
            Dim builtString As New Text.StringBuilder
            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                If Not row.Cells("MobileTel").Value.ToString = "" Then
                    Dim isGoodNumber = MobileTelConditioning(row.Cells("MobileTel").Value.ToString)
                    If isGoodNumber IsNot Nothing Then
                        builtString.Append(isGoodNumber)
                        If SMS IsNot Nothing Then

                            builtString.Append("|" & row.Cells("DisplayName").Value.ToString)
                            builtString.Append("|" & row.Cells("FirstName").Value.ToString)

                        End If
                        builtString.Append(",")
                        ' Get the contactIds into the arraylist
                        arraylist.Add(row.Cells("ContactId").Value.ToString)
                        count += 1
                    End If
                End If
            Next

            ' If there are no valid numbers then count will be 0
            If count = 0 Then Exit Sub

            ' Drops the trailing comma; count being above 0 means at least one entry was appended.
            builtString.Length -= 1
            Dim quickText As New QuickText(builtString.ToString)
            If quickText.ShowDialog = DialogResult.Cancel Then
                quickText.Dispose()
                Exit Sub
            End If

            Dim messageText As String = quickText.GetText
            quickText.Dispose()
            If arraylist.Count = 0 Then Exit Sub
            ' Create logs here
            For Each contactId As String In arraylist
                DataSource.CreateLog(0, contactId, "Text Message Sent: " & messageText, messageText, ActionType.SMS, DateTime.Now, "")
            Next


        Catch ex As Net.Sockets.SocketException
            MessageBox.Show(My.Resources.NoDataService)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reduces a number to digits and rewrites its prefix into international form without a leading
    ''' 00. For example, '07123 456789' becomes 07123456789 and then 447123456789, '+44 7123 456789'
    ''' becomes 447123456789 through the 44 branch, and '7123456789' gets 44 prepended.
    ''' MobileTelCheck may still reject the result.
    ''' </summary>
    Private Function MobileTelConditioning(rawNumber As String) As String
        Dim number As String = rawNumber.Trim
        ' Leave only digits
        rawNumber = New String(number.Where(Function(c) Char.IsDigit(c)).ToArray())
        ' Check for null string
        If String.IsNullOrEmpty(rawNumber) Then Return Nothing
        ' See if its all numeric
        If Not IsNumeric(rawNumber) Then Return Nothing

        ' 00 must be tested before 0; otherwise an international number such as 0044... would get
        ' 44 put in front of its leading 0.
        If rawNumber.StartsWith("00") Then
            ' International format: the 00 is dropped
            Return MobileTelCheck(rawNumber.Substring(2))
        ElseIf rawNumber.StartsWith("0") Then
            ' UK Number - add 44
            Return MobileTelCheck("44" & rawNumber.Substring(1))
        ElseIf rawNumber.StartsWith("+") Then
            Return MobileTelCheck(rawNumber.Substring(1))
        ElseIf rawNumber.StartsWith("7") Then
            ' Probably a mobiletel coversion error
            Return MobileTelCheck("44" & rawNumber)
        ElseIf rawNumber.StartsWith("44") Then
            ' We assume that it's an international number
            Return MobileTelCheck(rawNumber)
        Else
            Return MobileTelCheck(rawNumber)
        End If

    End Function

    ''' <summary>
    ''' When dtServices has any row with ServiceType SMSAccess, numbers shorter than 12 digits are
    ''' rejected as Nothing: 441234567890 has 12 digits and passes, 4412345678 has 10 and fails.
    ''' Without such a service the number is returned unchanged.
    ''' </summary>
    Private Function MobileTelCheck(number As String) As String
        ' Check that there is a service to send it to
        Dim rows As DataRow() = dtServices.Select
        If rows.Count(Function(p) p("ServiceType") = ServiceType.SMSAccess) > 0 Then
            If number.Length < 12 Then Return Nothing
            Return number
        End If
        Return number
    End Function
#End Region

#Region "SendGrid Interface"
    ''' <summary>
    ''' Public entry that shows recipients instead of a query result. The template and SQL-editor
    ''' buttons are disabled, a new four-column table is built, and each recipient whose SentStatus
    ''' is not 'sent' (in any case) is added. ItemId goes into the ContactId column, so the
    ''' contact-based actions work on these rows.
    ''' </summary>
    Public Sub RecipientsList(ByVal recipients As BindingList(Of Recipient))
        ToolStripDropDownButton1.Enabled = False
        ToolStripButton1.Enabled = False
        dt = New DataTable
        RecipientsTable()
        For Each recipient As Recipient In recipients
            If Not String.Equals(recipient.SentStatus, "sent", StringComparison.OrdinalIgnoreCase) Then
                Dim row As DataRow = dt.NewRow
                row.Item(0) = recipient.ItemName
                row.Item(1) = recipient.EmailAddr
                row.Item(2) = recipient.SentStatus
                row.Item(3) = recipient.ItemId
                dt.Rows.Add(row)
            End If
        Next
        DataGridView1.DataSource = dt
        DataGridView1.Refresh()
    End Sub
    ''' <summary>
    ''' Column order must match the positional writes in RecipientsList: Name, Email, SentStatus,
    ''' then ContactId.
    ''' </summary>
    Private Sub RecipientsTable()

        Dim col1 As New DataColumn
        col1.DataType = System.Type.GetType("System.String")
        col1.ColumnName = "Name"
        dt.Columns.Add(col1)

        Dim col2 As New DataColumn
        col2.DataType = System.Type.GetType("System.String")
        col2.ColumnName = "Email"
        dt.Columns.Add(col2)

        Dim col3 As New DataColumn
        col3.DataType = System.Type.GetType("System.String")
        col3.ColumnName = "SentStatus"
        dt.Columns.Add(col3)

        Dim col6 As New DataColumn
        col6.DataType = System.Type.GetType("System.String")
        col6.ColumnName = "ContactId"
        dt.Columns.Add(col6)

    End Sub

#End Region

#Region "Emailing"
    ''' <summary>
    ''' Saves pending dsData changes, where the save result only controls the status text. It then
    ''' takes the Emailer2 form from DisplayForms.ShowForm, sets it up as a mail shot without
    ''' callbacks, and passes each non-empty ContactId in the selection as a recipient. With isGDPR
    ''' the consents-request subject is also set.
    ''' </summary>
    Private Sub EMailSelected(isGDPR As Boolean)
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim contactId As String
        If Not DataGridView1.Columns.Contains("ContactId") Then
            MessageBox.Show("There must be a ContactId column for emailing")
            Exit Sub
        End If
        ' Save or clear existing data
        If dsData.HasChanges AndAlso DataSource.Save Then Application.ShowStatus(Me, "Changes saved")
        Dim mailer As Emailer2 = DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer")
        mailer.CreateCallBacks = False
        mailer.IsMailShot = True
        mailer.SearchMailObj = Nothing
        mailer.IsGDPR = isGDPR
        If isGDPR Then mailer.MailSubject("Data Protection - Consents Request")
        Cursor.Current = Cursors.WaitCursor
        For Each item As DataGridViewRow In DataGridView1.SelectedRows
            contactId = item.Cells("ContactId").Value.ToString
            If Not String.IsNullOrEmpty(contactId) Then mailer.Recipient(contactId)
        Next
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Works like EMailSelected but with the Emailer3 form, without the mail-shot and GDPR
    ''' settings, and with errors shown in a message box.
    ''' </summary>
    Private Sub ToOutlookLiteEMailerToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ToOutlookLiteEMailerToolStripMenuItem.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim contactId As String
        If Not DataGridView1.Columns.Contains("ContactId") Then
            MessageBox.Show("There must be a ContactId column for emailing")
            Exit Sub
        End If
        ' Save or clear existing data
        If dsData.HasChanges AndAlso DataSource.Save Then Application.ShowStatus(Me, "Changes saved")
        Dim form As New Emailer3
        Try
            Dim mailer As Emailer3 = DisplayForms.ShowForm(GetType(Emailer3), "E-Mailer")
            Dim doc As RSObjectModel.Document = Application.ActiveDocument
            mailer.CreateCallBacks = False
            Cursor.Current = Cursors.WaitCursor
            For Each item As DataGridViewRow In DataGridView1.SelectedRows
                contactId = item.Cells("ContactId").Value.ToString
                If Not String.IsNullOrEmpty(contactId) Then mailer.Recipient(contactId)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            form.Dispose()
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' ToolStripMenuItem2 sends a plain mail shot, and ToolStripMenuItem1 sends the data-protection
    ''' consents request.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        EMailSelected(False)
    End Sub
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        EMailSelected(True)
    End Sub
    ''' <summary>
    ''' Sends through SendGridEmailer directly. ContactId, Email, FirstName and LastName columns are
    ''' required, and Title is optional. Each selected row becomes one recipient whose display name
    ''' is FirstName, a space and LastName; FirstName 'A' and LastName 'B' give 'A B'. Send is
    ''' called once after all rows are added.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim contactId As String
        Dim emailAddress As String
        Dim firstName As String
        Dim lastName As String
        Dim displayName As String
        Dim title As String
        Dim headed As Boolean

        If Not DataGridView1.Columns.Contains("ContactId") Then
            MessageBox.Show("There must be a ContactId column for emailing")
            Exit Sub
        End If
        If Not DataGridView1.Columns.Contains("Email") Then
            MessageBox.Show("There must be an Email column for emailing")
            Exit Sub
        End If
        If Not DataGridView1.Columns.Contains("FirstName") Then
            MessageBox.Show("There must be a FirstName column for emailing")
            Exit Sub
        End If
        If Not DataGridView1.Columns.Contains("LastName") Then
            MessageBox.Show("There must be a LastName column for emailing")
            Exit Sub
        End If
        ' Title is read per row only when the column exists, because looking up a missing column
        ' by name would throw.
        If DataGridView1.Columns.Contains("Title") Then
            headed = True
        Else
            headed = False
        End If
        ' Save or clear existing data
        If dsData.HasChanges AndAlso DataSource.Save Then Application.ShowStatus(Me, "Changes saved")
        Dim eMailer As New SendGridEmailer
        Cursor.Current = Cursors.WaitCursor
        For Each item As DataGridViewRow In DataGridView1.SelectedRows
            contactId = item.Cells("ContactId").Value.ToString
            firstName = item.Cells("FirstName").Value.ToString
            lastName = item.Cells("LastName").Value.ToString
            displayName = firstName & " " & lastName
            If headed Then
                title = item.Cells("Title").Value.ToString
            Else
                title = ""
            End If
            emailAddress = item.Cells("Email").Value.ToString
            eMailer.AddRecipients(contactId, emailAddress, title, displayName, firstName, lastName)
        Next
        eMailer.Send()
    End Sub
#End Region

#Region "Output to Clipboard"
    ''' <summary>
    ''' The Disable mode set by SetDataGrid, and kept by Load for users without clipboard rights,
    ''' serves as the permission check. GetClipboardContent returns Nothing when no cells are
    ''' selected, and the selection is cleared after a successful copy.
    ''' </summary>
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        If DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable Then
            MessageBox.Show("You do not have permission to export to the Clipboard")
            Exit Sub
        End If
        Dim content As DataObject = DataGridView1.GetClipboardContent()
        If content Is Nothing Then Exit Sub
        Clipboard.SetDataObject(content)
        DataGridView1.ClearSelection()
    End Sub
#End Region

    ''' <summary>
    ''' Menu save: EndEdit on the DalroNor panel runs before the HasChanges test, as in CloseQuery.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Personal.EndEdit()
        If dsData.HasChanges AndAlso DataSource.Save Then MessageBox.Show("Changes saved")
    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        ' Export rights come from dtUsers: some row must match the current userId and have
        ' AllowExport True.
        If dtUsers.Select.Count(Function(p) p("UserId") = userId And p("AllowExport") = True) = 0 Then
            MessageBox.Show("You do not have permission to save searches")
            Exit Sub
        End If
        If SaveFileDialog1 Is Nothing Then SaveFileDialog1 = New SaveFileDialog
        SaveFileDialog1.InitialDirectory = sMyDocs
        SaveFileDialog1.Filter = "XML file*.xml|*.xml"
        SaveFileDialog1.RestoreDirectory = True
        SaveFileDialog1.Title = "Select a file for saving the results"
        If SaveFileDialog1.ShowDialog() = DialogResult.Cancel Then
            SaveFileDialog1.Dispose()
            Exit Sub
        End If
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The schema is written with the rows so ToolStripButton6 can rebuild the same columns
            ' and types when the file is loaded.
            dt.WriteXml(SaveFileDialog1.FileName, XmlWriteMode.WriteSchema)
            MessageBox.Show("Results saved to file")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            SaveFileDialog1.Dispose()
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the grid's table with one read from an XML results file. The old table is unbound
    ''' and disposed first, so a file that fails to load leaves the grid empty.
    ''' </summary>
    Private Sub ToolStripButton6_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        If OpenFileDialog1 Is Nothing Then OpenFileDialog1 = New OpenFileDialog
        Try
            OpenFileDialog1.InitialDirectory = sMyDocs
            OpenFileDialog1.Filter = "XML File*.xml|*.xml"
            OpenFileDialog1.RestoreDirectory = True
            OpenFileDialog1.Title = "Select a saved results file"
            OpenFileDialog1.Multiselect = False
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                OpenFileDialog1.Dispose()
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor
            DataGridView1.DataSource = Nothing
            If dt IsNot Nothing Then dt.Dispose()
            dt = New DataTable
            ' The schema in the file defines the columns of the new table.
            dt.ReadXml(OpenFileDialog1.FileName)
            DataGridView1.DataSource = dt
            Application.ShowStatus(Me, DataGridView1.Rows.Count.ToString & " rows " & DataGridView1.SelectedRows.Count.ToString & " selected")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Administrator action that writes the entered ImportKey straight to the Contacts table with
    ''' one UPDATE per selected ContactId, with quotes doubled in both values. It bypasses dsData,
    ''' so no save is needed; an empty or cancelled entry does nothing.
    ''' </summary>
    Private Sub ToolStripButton8_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton8.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim contactId As String
        Dim importKey As String = InputBox("Enter ImportKey value.  Up to 30 characters.")
        If Not String.IsNullOrEmpty(importKey) Then
            Try
                Cursor.Current = Cursors.WaitCursor
                If DataGridView1.Columns.Contains("ContactId") Then
                    For Each item As DataGridViewRow In DataGridView1.SelectedRows
                        contactId = item.Cells("ContactId").Value.ToString
                        DataSave.SQLNonQuery(String.Format("Update Contacts Set ImportKey='{0}' Where ContactId = '{1}'", importKey.Replace("'", "''"), contactId.Replace("'", "''")))
                    Next
                End If
                MessageBox.Show("ImportKeys successfully set")
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            Finally
                Cursor.Current = Cursors.Default
            End Try
        End If
    End Sub
End Class
