''' <summary>
''' Shows one vacancy record as a tabbed editing form and carries out the user's commands on it.
''' Either constructor binds the form to the active document's BusinessComponent. Load then builds
''' the side panels (SetForm) and the tab pages (SetTabForm) before PopulateForm reads the vacancy
''' row, wires the client and attachment events and names the application tab. Commands arrive as
''' integer indexes in ActionsMenu, from the ContactsMenu2 panel or from candidate-list events; it
''' builds candidate searches, toggles the open/closed status with logs and a journal entry, saves,
''' deletes, or opens related forms and tabs. Closing goes through CloseQuery, which may check
''' mandatory fields and save before CloseDown unhooks handlers, disposes the tab pages and
''' DataSource and closes the form.
''' </summary>
Public Class Vacancy3
    ''' <summary>
    ''' The vacancy row, found by job number in DataSource.VacanciesTable during PopulateForm.
    ''' Almost every later method reads or writes it, so nothing that uses it may run before
    ''' PopulateForm.
    ''' </summary>
    Dim drVacancy As DataRow

    Dim vacClient As V2Client
    Dim vacDetails As V2Details
    Dim vacLog As LogPanel
    Dim vacAttachments As V2Attachment
    Dim Candidates As ListCandidates3
    Dim checklist As ProfilesTab
    Dim About As ContactNotes
    Public LongList1 As LongList
    Dim webNotes1 As WebNotes
    Dim targetList As LongList
    Dim Web As Browser
    Dim InterviewList As InterviewsTab
    Dim searchTab As Crownwood.DotNetMagic.Controls.TabPage
    Dim sContactId, sDisplayName, sJobNumber As String
    Dim drData() As DataRow
    ''' <summary>
    ''' IsNew is set by PopulateForm when the stored Status is below zero, and it makes the
    ''' application tab read "New Vacancy".
    ''' </summary>
    Dim IsNew As Boolean = False, bErr As Boolean = False, bFull, bPerm As Boolean
    Dim bSkillsChanged As Boolean = False
    Dim sTextSaved As String

    ''' <summary>
    ''' Set by the candidate list's PlacedByUs event. When True, closing the vacancy skips the
    ''' closure-reason dialog and keeps the "Placed by us" texts.
    ''' </summary>
    Dim IsPlacedByUs As Boolean = False
    ''' <summary>
    ''' Read by GalleraPolandMandatory to require a fee amount once a candidate has been placed.
    ''' </summary>
    Dim candidatePlaced As Boolean = False

    Dim sCurrentDirec As String
    Dim bSaveChanges As Boolean = True
    Dim sNoDataService As String = "Data Service not available"

    ''' <summary>
    ''' Copied from the vacancy's ContactId column when the vacancy has a client.
    ''' </summary>
    Dim clientId As String
    Dim drDataRow As DataView
    Dim WebTab As Crownwood.DotNetMagic.Controls.TabPage
    Dim emailTab As Crownwood.DotNetMagic.Controls.TabPage
    Dim DetailsTab As Crownwood.DotNetMagic.Controls.TabPage
    Dim logTab As Crownwood.DotNetMagic.Controls.TabPage
    Dim candidatesTab As Crownwood.DotNetMagic.Controls.TabPage
    Dim InterviewsTab As Crownwood.DotNetMagic.Controls.TabPage
    Dim jobSpecTab As Crownwood.DotNetMagic.Controls.TabPage
    Dim dataTab As Crownwood.DotNetMagic.Controls.TabPage
    Dim checklistTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Dim notesTab As Crownwood.DotNetMagic.Controls.TabPage
    Dim longListTab As Crownwood.DotNetMagic.Controls.TabPage
    Dim webNotesTab As Crownwood.DotNetMagic.Controls.TabPage
    Dim targetListTab As Crownwood.DotNetMagic.Controls.TabPage
    Dim JobSpecForm As JobSpec
    Dim sVacancyFolder As String
    Dim actions As ContactsMenu2

    ''' <summary>
    ''' The client's contact row. PopulateForm sets it through FindContact and OnChangedClient
    ''' replaces it. It stays Nothing when the vacancy has no client, and the email and terms
    ''' actions read it.
    ''' </summary>
    Dim drClientRef As DataRow
    ''' <summary>
    ''' Taken from DataSource.GetDataSet. Its HasChanges flag decides whether saving or asking
    ''' happens, and its CandidatesList2, SkillInstances and SgmtInstances tables feed the client,
    ''' search and mandatory-field logic.
    ''' </summary>
    Public dsData As DataSet
    ''' <summary>
    ''' Shared business component that owns the data, logging, journal and save calls. CloseDown
    ''' disposes it and sets it to Nothing.
    ''' </summary>
    Public DataSource As BusinessComponent
    ''' <summary>
    ''' Holds the same job number as sJobNumber.
    ''' </summary>
    Public Id As String
    Dim loadTime As DateTime = Now
    Private ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip

    ''' <summary>
    ''' Opens the vacancy given by job number. The designer layout must exist before anything else,
    ''' so InitializeComponent comes first.
    ''' </summary>
    Public Sub New(ByVal sJbNo As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        sJobNumber = sJbNo
        Id = sJbNo
        ' The active document's data object is taken as the business component, and ParentObject
        ' points it back at this form.
        DataSource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        DataSource.ParentObject = Me
        ' SetUserControls is skipped for items the component marks as new.
        If Not DataSource.NewItem Then DataSource.SetUserControls()

    End Sub
    ''' <summary>
    ''' Opens whichever vacancy the business component reports as active; its key becomes both Id
    ''' and sJobNumber.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        DataSource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        DataSource.ParentObject = Me
        Id = DataSource.ActiveVacancy
        sJobNumber = Id
        If Not DataSource.NewItem Then DataSource.SetUserControls()

    End Sub

    ''' <summary>
    ''' Of these events, only OpenVacancy is raised here: PopulateForm raises it with the job number
    ''' just before DataSource.OpenVacancy.
    ''' </summary>
    Public Event OpenVacancy(ByVal Id As String)
    Public Event OpenContact(ByVal Id As String)
    Public Event SaveData()
    Public Event CloseForms()
    ''' <summary>
    ''' SetForm and SetTabForm must run before PopulateForm, because PopulateForm attaches handlers
    ''' to vacClient and vacAttachments, and the handlers added below go to vacDetails and
    ''' Candidates; all of these objects are created in those two methods.
    ''' </summary>
    Private Sub Vacancy3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SetForm()
            SetTabForm()

            PopulateForm()
            Style(RSObjectModel.Application.UIStyle)
            ' CloseDown removes each handler added here, so the application does not keep
            ' references to a closed form.
            AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
            AddHandler vacDetails.StatusChanged, AddressOf OnStatusChanged
            AddHandler vacDetails.ShowInBrowser, AddressOf OnShowInBrowser
            ' Selects the tab whose title equals the stored setting. MenuItem1_Click writes that
            ' setting from the tab the user is on.
            TabControl1.TabPages.Item(RSObjectModel.Application.Settings.VacancyTabOnLoad).Selected = True
            KryptonSplitContainer2.SplitterDistance = 205
            RSObjectModel.Application.ShowStatus(Me, "Ready")
            ' CandidatePlaced is only listened to for the GalleraPoland group, so candidatePlaced
            ' stays False for everyone else.
            If CType(RSObjectModel.Application.Settings, AlveRa.Settings).IsGalleraPolandGroup Then
                AddHandler Candidates.CandidatePlaced, AddressOf OnCandidatePlaced
            End If
            ' Records user activity code 7 with the job number when recording is on; CloseDown
            ' records code 8.
            If RRdata.UserActivityRecording Then
                RRdata.ActivityObject.CreateUserActivity(7, 0, sJobNumber)
            End If
        Catch ex As Exception
            ' Any failure during setup is shown with the full exception text, and the form stays
            ' open in whatever state it reached.
            MessageBox.Show("Vacancy data error/" & ex.ToString)
        End Try
    End Sub
    Private Sub OnCandidatePlaced(ByVal Id As String)
        candidatePlaced = True
    End Sub
    ''' <summary>
    ''' A status change in the details panel makes the client panel recompute its back colour.
    ''' </summary>
    Private Sub OnStatusChanged(ByVal status As String)
        vacClient.SetBackColor()
    End Sub
    ''' <summary>
    ''' Creates the "Internet" browser tab only when no page of that title is present, then selects
    ''' it and navigates to the given address. An existing tab and Browser are reused.
    ''' </summary>
    Private Sub OnShowInBrowser(ByVal url As String)
        If Not TabControl1.TabPages.Contains(TabControl1.TabPages.Item("Internet")) Then
            Web = New Browser(DataSource)
            Web.ShowPullDown(sJobNumber)

            WebTab = New Crownwood.DotNetMagic.Controls.TabPage("Internet", Web)
            TabControl1.TabPages.Add(WebTab)
        End If
        TabControl1.TabPages.Item("Internet").Selected = True
        Web.Page(url)
    End Sub
    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)
        Style(e.Data)
    End Sub
    ''' <summary>
    ''' The passed style name is not consulted; the tab control is set to the IDE visual style.
    ''' </summary>
    Private Sub Style(ByVal Style As String)
        TabControl1.Style = Crownwood.DotNetMagic.Common.VisualStyle.IDE

    End Sub

    ''' <summary>
    ''' Loads the dataset, finds the vacancy row and tells the listeners and the component that the
    ''' vacancy is open. It then links the client, checks Status, names the application tab and
    ''' records the vacancy in the viewed-items list. Every error is caught and shown in a message
    ''' box.
    ''' </summary>
    Private Sub PopulateForm()
        Try
            dsData = DataSource.GetDataSet()
            ' Rows.Find searches by the table's primary key. If no row matches, drVacancy is
            ' Nothing and the first read below throws into the Catch.
            drVacancy = DataSource.VacanciesTable.Rows.Find(sJobNumber)
            RaiseEvent OpenVacancy(sJobNumber)
            DataSource.OpenVacancy(sJobNumber)
            ' Attached with or without a client, as a vacancy without one gets it by a drop.
            AddHandler vacClient.ChangedClient, AddressOf OnChangedClient
            ' A non-empty ContactId means the vacancy has a client. The contact is looked up and
            ' opened, and candidate rows without a client inherit it.
            If drVacancy.Item("ContactId").ToString <> "" Then
                clientId = drVacancy.Item("ContactId").ToString
                drClientRef = DataSource.FindContact(clientId)
                DataSource.OpenContact(clientId)
                ' Only rows whose ClientId is empty are filled. For example, a row already holding
                ' a client keeps all four fields, while a blank row gets this client's id, the
                ' vacancy's JobTitle as Position, its Company and, where present, its CompanyId.
                For Each dr As DataRow In dsData.Tables("CandidatesList2").Rows
                    If dr("ClientId").ToString = "" Then
                        dr("ClientId") = clientId
                        dr("Position") = drVacancy("JobTitle").ToString()
                        dr("Company") = drVacancy("Company").ToString()
                        ' CompanyId is copied only when the Vacancies table has that column.
                        If dsData.Tables("Vacancies").Columns.Contains("CompanyId") Then
                            dr("CompanyId") = drVacancy("CompanyId").ToString()
                        End If
                        dr.EndEdit()
                    End If
                Next
            Else
                ' Without a client, nulls in the row's string, boolean and integer columns are
                ' replaced, so later ToString and numeric tests on them see "", False or 0.
                ClearNulls(drVacancy)
                MessageBox.Show("New Vacancy (or Client not found) - drag a Client into the Client panel above")
            End If
            AddHandler vacAttachments.ShowFile, AddressOf OnShowFile
            ' A null Status stops loading here, after the message, so the tab name, the
            ' viewed-items entry and the SignedOff default below are not set.
            If drVacancy.IsNull("Status") Then
                MessageBox.Show("The Vacancy record is corrupted - please close the Vacancy")
                Exit Sub
            End If
            Dim Status As String
            ' Status convention used throughout: below zero means new, 0 means open, any other
            ' value means closed. For example, -1 sets IsNew, is stored as 0 and gives the header
            ' "Open".
            If drVacancy.Item("Status") < 0 Then
                IsNew = True
                drVacancy.Item("Status") = 0
            End If
            If drVacancy.Item("Status") = 0 Then
                Status = "Open"
            Else
                Status = "Closed"
            End If

            OutlookPanelEx1.HeaderText = Status
            Dim mytab As RSObjectModel.Tab = RSObjectModel.Application.ActiveTab
            If IsNew Then
                mytab.Name = "New Vacancy"
            Else
                ' Caption example: Company "Delta", JobTitle "Analyst" and key "JB20417A" give
                ' "Delta - Analyst-JB2041.". The key is the row's first column and needs at least
                ' six characters; a shorter key throws into the Catch.
                mytab.Name = drVacancy.Item("Company") & " - " & drVacancy.Item("JobTitle").ToString & "-" & drVacancy.Item(0).ToString.Substring(0, 6) & "."
            End If
            mytab.TabPage.Title = mytab.Name
            ' FindInList prevents a second entry for the same job number in the shared
            ' viewed-items list. Type 4 is passed as it stands.
            If FindInList(sJobNumber) = False Then
                Dim aItem As New ViewedItem(4, drVacancy.Item("Company") & "/" & drVacancy.Item("JobTitle"), sJobNumber)
                RRdata.alContacts.Add(aItem)
            End If
            ' A null SignedOff is stored as False, but only when the column exists.
            If drVacancy.Table.Columns.Contains("SignedOff") Then
                If drVacancy.IsNull("SignedOff") Then drVacancy("SignedOff") = False
            End If
        Catch err As Exception
            MessageBox.Show(err.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces nulls by column type: String becomes "", Boolean becomes False and Int32 becomes 0.
    ''' Every other type, for example a null DateTime, is left null. Non-null values are never
    ''' touched.
    ''' </summary>
    Private Sub ClearNulls(ByRef dr As DataRow)
        For Each col As DataColumn In dr.Table.Columns
            Select Case col.DataType.ToString
                Case "System.String"
                    If dr.IsNull(col.ColumnName) Then dr(col.ColumnName) = "" Else Continue For
                Case "System.Boolean"
                    If dr.IsNull(col.ColumnName) Then dr(col.ColumnName) = False Else Continue For
                Case "System.Int32"
                    If dr.IsNull(col.ColumnName) Then dr(col.ColumnName) = 0
                Case Else
                    Continue For
            End Select
        Next
        ' Ends the edit on the row, so the written defaults count as a change.
        dr.EndEdit()
    End Sub
    ''' <summary>
    ''' Returns the Company column, not the job title.
    ''' </summary>
    Function NameOfVacancy() As String
        Return drVacancy("Company")
    End Function

    ''' <summary>
    ''' Hosts three forms inside the panels as borderless child controls: the client view, the
    ''' actions menu and the attachments list.
    ''' </summary>
    Private Sub SetForm()
        vacClient = New V2Client()
        With vacClient
            ' TopLevel must be False before a Form can be added to another control's Controls
            ' collection; a top-level form cannot be a child control.
            .TopLevel = False
            .Dock = DockStyle.Fill
            .Show()
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None
        End With
        OutlookPanelEx1.Controls.Add(vacClient)

        ' The menu reports the chosen item as an integer through ContactMenuSelect, and
        ' ActionsMenu handles that integer.
        actions = New ContactsMenu2(3)
        With actions
            .TopLevel = False
            .Dock = DockStyle.Fill
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None
            .Show()
            .ShowDeleteButton(True)
        End With
        OutlookPanelEx3.Controls.Add(actions)
        AddHandler actions.ContactMenuSelect, AddressOf ActionsMenu

        ' Attachment events: ShowFile, attached in PopulateForm, opens a file in the Browser tab;
        ' AttachmentSelected is handled by OnAttachmentSelected.
        vacAttachments = New V2Attachment()
        With vacAttachments
            .TopLevel = False
            .Dock = DockStyle.Fill
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None
            .Show()
        End With
        OutlookPanelEx2.Controls.Add(vacAttachments)
        AddHandler vacAttachments.AttachmentSelected, AddressOf OnAttachmentSelected
    End Sub
    Private Sub ContentHidden(ByVal c As Crownwood.DotNetMagic.Docking.Content, ByVal cea As EventArgs)
    End Sub
    ''' <summary>
    ''' Creates the tab pages in their display order: Details, Log, Candidates or Shortlist,
    ''' Interviews, JobSpec and LongList, then TargetList and Web Notes when their settings are on.
    ''' Titles matter because other methods look up pages by title.
    ''' </summary>
    Private Sub SetTabForm()
        Try
            TabControl1.Appearance = Crownwood.DotNetMagic.Controls.VisualAppearance.MultiDocument
            vacDetails = New V2Details(sJobNumber)
            JobSpecForm = New JobSpec()
            InterviewList = New InterviewsTab(3)
            vacLog = New LogPanel(1)
            LongList1 = New LongList("LongList")
            DetailsTab = New Crownwood.DotNetMagic.Controls.TabPage("Details", vacDetails)
            DetailsTab.BackColor = SystemColors.ControlLightLight
            ' The details control keeps the tab control in its Tag; CloseDown clears it.
            vacDetails.Tag = TabControl1
            TabControl1.TabPages.Add(DetailsTab)
            Candidates = New ListCandidates3(sJobNumber)
            ' A close request from the candidate list runs the same path as the Close menu item,
            ' including the confirmation; PlacedByUs sets the flag that skips the reason dialog.
            AddHandler Candidates.ListControl.CloseVacancy, AddressOf OnCloseVacancy
            AddHandler Candidates.ListControl.PlacedByUs, AddressOf OnPlacedByUs
            Dim cndTabTitle As String = "Candidates"
            ' The candidates tab is titled "Shortlist" when the IsTaldalio setting is on.
            If CType(RSObjectModel.Application.Settings, Settings).IsTaldalio Then
                cndTabTitle = "Shortlist"
            End If
            logTab = TabControl1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Log", vacLog))
            candidatesTab = TabControl1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage(cndTabTitle, Candidates))
            Me.InterviewsTab = TabControl1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Interviews", InterviewList))
            jobSpecTab = TabControl1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("JobSpec", JobSpecForm))
            longListTab = TabControl1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("LongList", LongList1))
            ' The TargetList tab exists only when ShowTargetList is on, so targetList stays
            ' Nothing otherwise.
            If CType(RSObjectModel.Application.Settings, AlveRa.Settings).ShowTargetList Then
                targetList = New LongList("Target")
                targetListTab = TabControl1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("TargetList", targetList))
            End If
            ' Selecting the LongList or TargetList tab reloads its data; see
            ' TabControl1_SelectionChanged.
            AddHandler TabControl1.SelectionChanged, AddressOf TabControl1_SelectionChanged
            If CType(RSObjectModel.Application.Settings, AlveRa.Settings).ShowWebNotesInTab Then
                webNotes1 = New WebNotes(sJobNumber)
                webNotesTab = TabControl1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Web Notes", webNotes1))
            End If
            AddHandler TabControl1.ClosePressed, AddressOf TabClose
        Catch err As Exception
            MessageBox.Show(err.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Sends the candidate list's close request to ActionsMenu as index 4, the Open/Close toggle.
    ''' </summary>
    Private Sub OnCloseVacancy()
        ActionsMenu(4)
    End Sub
    Private Sub OnPlacedByUs()
        IsPlacedByUs = True
    End Sub
    ''' <summary>
    ''' When the selected tab is "Internet" or "Browser", closing it removes WebTab and closes and
    ''' drops the Browser. Sender is used late-bound, and any exception is ignored.
    ''' </summary>
    Private Sub TabClose(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim ss As String = sender.SelectedTab.title
            If ss = "Internet" OrElse ss = "Browser" Then
                TabControl1.TabPages.Remove(WebTab)
                Web.Close()
                Web = Nothing
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Runs one menu command chosen by index: 0 search, 1 Internet tab, 3 email the client, 4
    ''' toggle open/closed, 5 delete, 7 open the client form, 8 save, 9 Data tab, 10 open the
    ''' company form, 12 Checklist tab. Index 2 and index 11 do nothing.
    ''' </summary>
    Private Sub ActionsMenu(ByVal index As Integer)

        Try
            ' The Finally block restores the cursor on every exit, including the Exit Sub
            ' statements inside the Try.
            Cursor.Current = Cursors.WaitCursor
            Select Case index
                Case 0 ' Search
                    ' Shows the search form, adds this vacancy to it and builds a candidate search
                    ' from the vacancy's fields. Each criterion is a SearchItem2 carrying the new
                    ' search's SearchId and added with IncludeInSearch False.
                    Dim sGui As SearchGUI = CType(RRdata.DisplayForms.ShowForm(GetType(SearchGUI), "Search"), SearchGUI)
                    sGui.AddVacancy(JobNumber)
                    Dim mySearch As New Search
                    With mySearch
                        ' SearchId ties each SearchItem2 below to this search, so it must be set
                        ' before any item is built.
                        .SearchId = RSObjectModel.Application.Factory.GetStringKey()
                        .Name = drVacancy("Company") & "/" & drVacancy("JobTitle").ToString
                        .SearchTable = "Contacts"
                        .SearchFor = "Candidates"
                        .Access = "Desktop"
                        .TeamCode = ""
                        If RRdata.TeamAccessRules IsNot Nothing Then
                            .TeamCode = RRdata.TeamAccessRules.GetTeamCode()
                        End If
                    End With
                    sGui.Controller.Searches.Add(mySearch)
                    Dim mySearchItem As SearchItem2
                    ' When IsCoreCompany is off and Location is filled, two criteria are made from
                    ' the one value. For example, Location "Leeds" gives "Location StartsWith
                    ' Leeds" on the properties fields and "LocationWanted StartsWith Leeds" on the
                    ' job-related fields.
                    If CType(RSObjectModel.Application.Settings, AlveRa.Settings).IsCoreCompany = False AndAlso drVacancy("Location").ToString <> "" Then
                        mySearchItem = New SearchItem2()
                        With mySearchItem
                            .Name = "Location1"
                            .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                            .SearchId = mySearch.SearchId ' following in if block mustbe set
                            .SearchType = "Properties"
                            .SearchField = "Location"
                            .Oper = "StartsWith"
                            .StringValue = drVacancy("Location").ToString
                            .Index = 1
                            .IncludeInSearch = False
                            .SearchString = "Location" & " StartsWith " & .StringValue
                        End With
                        sGui.Controller.SearchItems.Add(mySearchItem)
                    End If
                    If CType(RSObjectModel.Application.Settings, AlveRa.Settings).IsCoreCompany = False AndAlso drVacancy("Location").ToString <> "" Then
                        mySearchItem = New SearchItem2()
                        With mySearchItem
                            .Name = "LocationWanted1"
                            .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                            .SearchId = mySearch.SearchId ' following in if block mustbe set
                            .SearchType = "JobRelated"
                            .SearchField = "LocationWanted"
                            .Oper = "StartsWith"
                            .StringValue = drVacancy("Location").ToString
                            .Index = 1
                            .IncludeInSearch = False
                            .SearchString = "LocationWanted" & " StartsWith " & .StringValue
                        End With
                        sGui.Controller.SearchItems.Add(mySearchItem)
                    End If
                    ' A filled Postcode adds a Proximity criterion whose operator field carries
                    ' "30", for example "Proximity 30 " followed by the postcode.
                    If String.IsNullOrEmpty(drVacancy("Postcode").ToString) = False Then
                        mySearchItem = New SearchItem2()
                        With mySearchItem
                            .Name = "Proximity1"
                            .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                            .SearchId = mySearch.SearchId
                            .SearchType = "Proximity"
                            .SearchField = "Proximity"
                            .Oper = "30"
                            .StringValue = drVacancy("Postcode").ToString
                            .Index = 1
                            .IncludeInSearch = False
                            .SearchString = "Proximity" & " 30 " & .StringValue
                        End With
                        sGui.Controller.SearchItems.Add(mySearchItem)
                    End If
                    ' Sector and JobTitle each add a StartsWith criterion on the field of the same
                    ' name when they are filled.
                    If drVacancy("Sector").ToString <> "" Then
                        mySearchItem = New SearchItem2()
                        With mySearchItem
                            .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                            .SearchId = mySearch.SearchId ' following in if block mustbe set
                            .Name = "Sector1"
                            .SearchType = "Properties"
                            .SearchField = "Sector"
                            .Oper = "StartsWith"
                            .StringValue = drVacancy("Sector").ToString
                            .Index = 1
                            .IncludeInSearch = False
                            .SearchString = "Sector" & " StartsWith " & .StringValue
                        End With
                        sGui.Controller.SearchItems.Add(mySearchItem)
                    End If
                    If drVacancy("JobTitle").ToString <> "" Then
                        mySearchItem = New SearchItem2()
                        With mySearchItem
                            .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                            .SearchId = mySearch.SearchId ' following in if block mustbe set
                            .Name = "JobTitle1"
                            .SearchType = "Properties"
                            .SearchField = "JobTitle"
                            .Oper = "StartsWith"
                            .StringValue = drVacancy("JobTitle").ToString
                            .Index = 1
                            .IncludeInSearch = False
                            .SearchString = "JobTitle" & " StartsWith " & .StringValue
                        End With
                        sGui.Controller.SearchItems.Add(mySearchItem)
                    End If
                    ' A null Salary1 is written back into the vacancy row as 0, which edits the
                    ' row; a salary of 0 adds no criterion.
                    If drVacancy.IsNull("Salary1") Then drVacancy.Item("Salary1") = 0
                    ' Salary becomes a numeric criterion on SalaryWanted. For example, Salary1
                    ' 45000 gives "SalaryWanted <= 45000".
                    If drVacancy.Item("Salary1") <> 0 Then
                        mySearchItem = New SearchItem2()
                        With mySearchItem
                            .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                            .SearchId = mySearch.SearchId ' following in if block mustbe set
                            .Name = "Salary1"
                            .SearchType = "JobRelated"
                            .SearchField = "SalaryWanted"
                            .Oper = "<="
                            .StringValue = drVacancy("Salary1").ToString
                            .Index = 1
                            .IsNumeric = True
                            .IncludeInSearch = False
                            .SearchString = "SalaryWanted <= " & .StringValue
                        End With
                        sGui.Controller.SearchItems.Add(mySearchItem)
                    End If
                    ' Numbers only the skills that resolve in dtSkills. For example, three skill
                    ' rows whose middle SkillId has no match produce items with Index 1 and 2.
                    Dim i As Integer = 1
                    For Each drSkill As DataRow In dsData.Tables("SkillInstances").Rows
                        Dim drsk As DataRow
                        ' Fields of a Deleted row cannot be read, so such rows must be skipped
                        ' before SkillId is used.
                        If drSkill.RowState = DataRowState.Deleted Then Continue For
                        drsk = RRdata.dtSkills.Rows.Find(drSkill.Item("SkillId"))
                        If drsk IsNot Nothing Then
                            mySearchItem = New SearchItem2()
                            With mySearchItem
                                .StringValue = drsk.Item("Skill").ToString
                                .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                                .SearchId = mySearch.SearchId ' following in if block mustbe set
                                .SearchField = "Skills"
                                .Oper = "Equals"
                                ' SkillType 0 gives a KeySkills criterion and SkillType 1 a
                                ' PrimarySkills criterion, named by the running count. For
                                ' example, a type-0 skill followed by a type-1 skill gives
                                ' "KeySkill1" and "PrimarySkill2", each requiring at least one
                                ' hit.
                                Select Case drsk.Item("SkillType")
                                    Case 0
                                        .Name = "KeySkill" & i.ToString
                                        .SearchType = "KeySkills"
                                        .SearchString = "KeySkill Equals " & .StringValue & " Hits >=1"
                                    Case 1
                                        .Name = "PrimarySkill" & i.ToString
                                        .SearchType = "PrimarySkills"
                                        .SearchString = "PrimarySkill Equals " & .StringValue & " Hits >=1"
                                End Select
                                .Index = i
                                .IncludeInSearch = False
                                .HitsCount = "1"
                            End With
                            sGui.Controller.SearchItems.Add(mySearchItem)
                            i += 1
                        End If
                    Next

                    ' Segment numbering restarts at 1. Each live segment row is turned into its
                    ' name through dtSegments and becomes an Equals criterion.
                    i = 1
                    For Each dr As DataRow In dsData.Tables("SgmtInstances").Rows
                        If dr.RowState = DataRowState.Deleted Then Continue For
                        mySearchItem = New SearchItem2()
                        With mySearchItem
                            .SearchItemId = RSObjectModel.Application.Factory.GetStringKey
                            .SearchId = mySearch.SearchId ' following in if block mustbe set
                            .Name = "Segment" & i.ToString
                            .SearchType = "Segments"
                            .SearchField = "Segment"
                            .Oper = "Equals"
                            .StringValue = RRdata.dtSegments.Rows.Find(dr.Item("SegmentId"))("Segment")
                            .Index = i
                            .IncludeInSearch = False
                            .SearchString = "Segment Equals " & .StringValue
                        End With
                        sGui.Controller.SearchItems.Add(mySearchItem)
                        i += 1
                    Next
                    ' The search is made active before SearchUpdated, so the form refreshes with
                    ' these criteria.
                    sGui.Controller.ActiveSearch = mySearch
                    sGui.Controller.SearchUpdated()

                Case 1
                    ' Creates the Internet tab and Browser only when no page of that title is
                    ' present; otherwise the existing one is selected.
                    If TabControl1.TabPages.Contains(TabControl1.TabPages.Item("Internet")) = False Then
                        Web = New Browser(DataSource)
                        Web.ShowPullDown(sJobNumber)

                        WebTab = New Crownwood.DotNetMagic.Controls.TabPage("Internet", Web)
                        TabControl1.TabPages.Add(WebTab)
                    End If
                    TabControl1.TabPages.Item("Internet").Selected = True
                Case 2
                ' Needs a client row with a non-empty Email. The mailer is addressed to the
                ' client's ContactId, and the message is logged against this vacancy.
                Case 3 'email
                    If drClientRef("Email").ToString = "" Then
                        MessageBox.Show("Client has no email address")
                        Exit Sub
                    End If
                    Dim emailer As Emailer2 = CType(RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer", DataSource), Emailer2)
                    emailer.Recipient(CStr(drClientRef.Item("ContactId")))
                    emailer.LogRecipient(sJobNumber, "Vacancy")
                ' Toggles between open (Status 0) and closed (Status 1). The change happens only
                ' after the Yes/No confirmation, and both directions end in a journal entry.
                Case 4 ' close

                    Dim logId As Integer = RRdata.JournalEvent.CloseVacancy
                    Dim sLogText As String = ""
                    If MessageBox.Show("Do you want to change the Open/Close status of this Vacancy ?", "Open/Close Vacancy", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
                    Dim sProgStage = "Placed by us"
                    ' Closing path: sets the status and header, records the closure reason, stamps
                    ' ProgressStage and DateClosed where those columns exist, and writes the logs.
                    If drVacancy.Item("Status") = 0 Then
                        drVacancy.Item("Status") = 1
                        OutlookPanelEx1.HeaderText = "Closed"
                        sLogText = " Placed by us"
                        ' Unless the vacancy was marked placed by us, the ClosedReasons dialog
                        ' supplies the reason. OK puts its Reason into the log text; any other
                        ' result logs "Placed by us" as the reason.
                        If IsPlacedByUs = False Then
                            Dim closers As New ClosedReasons()
                            If closers.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                sProgStage = closers.Notes.trim
                                sLogText = " Reason for vacancy closure: " & closers.Reason
                            Else
                                sLogText = " Reason for vacancy closure: Placed by us"
                            End If
                            sProgStage = closers.Reason
                            closers.Dispose()
                            IsPlacedByUs = False
                        End If
                        If DataSource.VacanciesTable.Columns.Contains("ProgressStage") Then
                            drVacancy.Item("ProgressStage") = sProgStage

                        End If
                        If DataSource.VacanciesTable.Columns.Contains("DateClosed") Then
                            drVacancy.Item("DateClosed") = Now
                        End If
                        ' When any row in dtSettings has Id 231, a reminder about the newsletter
                        ' status of shortlisted candidates is shown.
                        Dim rwSettings() As DataRow = RRdata.dtSettings.Select
                        If rwSettings.Where(Function(p) p("Id") = 231).Count > 0 Then
                            MessageBox.Show("Please check the Newsletter status of shortlisted candidates when closing", "Newsletter Settings",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                        ' The contact log is written only with a client row and the
                        ' LogVacancyChange setting on. The vacancy and company logs below are
                        ' written on every close.
                        If drClientRef IsNot Nothing And CType(RSObjectModel.Application.Settings, AlveRa.Settings).LogVacancyChange Then
                            DataSource.CreateLog(EnumLogCategory.Contact, drClientRef(0),
                                 "Vacancy Closed for " & drVacancy.Item("JobTitle").ToString & " at " & drVacancy.Item("Company").ToString & "." & sLogText, sProgStage, 12, Now, "")
                        End If
                        DataSource.CreateLog(EnumLogCategory.Vacancy, sJobNumber, "Vacancy Closed for " & drVacancy.Item("JobTitle").ToString & " at " & drVacancy.Item("Company").ToString & "." & sLogText, sProgStage, 12, Now, "")
                        DataSource.CreateLog(EnumLogCategory.Company, drVacancy.Item("CompanyId").ToString(), "Vacancy Closed for " & drVacancy.Item("JobTitle").ToString & "." & sLogText, sProgStage, 12, Now, "")
                        logId = RRdata.JournalEvent.CloseVacancy
                    Else
                        ' Reopening path: status 0, JobStatus "Active" and header "Open".
                        ' DateClosed is cleared where the column exists, and logs are written only
                        ' when LogVacancyChange is on.
                        drVacancy.Item("Status") = 0
                        drVacancy.Item("JobStatus") = "Active"
                        OutlookPanelEx1.HeaderText = "Open"
                        If CType(RSObjectModel.Application.Settings, AlveRa.Settings).LogVacancyChange Then
                            DataSource.CreateLog(EnumLogCategory.Vacancy, JobNumber, "Vacancy Opened", "", 1, Now, "")
                            If drClientRef IsNot Nothing And CType(RSObjectModel.Application.Settings, AlveRa.Settings).LogVacancyChange Then
                                DataSource.CreateLog(EnumLogCategory.Contact, drClientRef(0),
                                 "Vacancy Opened for " & drVacancy.Item("JobTitle").ToString & " at " & drVacancy.Item("Company").ToString, "", 12, Now, "")
                            End If
                        End If
                        logId = RRdata.JournalEvent.OpenVacancy
                        If DataSource.VacanciesTable.Columns.Contains("DateClosed") Then
                            drVacancy.Item("DateClosed") = DBNull.Value
                        End If

                    End If
                    ' The journal entry uses the row's first column as key, the job title, and the
                    ' company joined to the progress stage by a comma; its Value is set to 2.
                    Dim drJournal As DataRow = DataSource.AddJournalEntry(logId, drVacancy.Item(0).ToString, drVacancy.Item("JobTitle").ToString, drVacancy.Item("Company").ToString & "," & sProgStage)
                    drJournal.Item("Value") = 2
                    drJournal.EndEdit()
                ' Runs DeleteVacancy, which checks permission and asks for confirmation itself.
                Case 5 'delete
                    DeleteVacancy(True)
                Case 6
                    Dim pV As New PrintVacancy()

                ' Opens the client's contact form. A Descriptor above 2 is refused as marked for
                ' deletion.
                Case 7 ' terms

                    If drClientRef.Item("Descriptor") > 2 Then
                        MessageBox.Show("Client is marked for deletion")
                        Exit Sub
                    End If
                    ' With AllowRestrictedAccess on, the restricted check is skipped by jumping to
                    ' the label; otherwise a null Restricted counts as False.
                    If CType(RSObjectModel.Application.Settings, AlveRa.Settings).AllowRestrictedAccess Then GoTo jpian
                    If drClientRef.IsNull("Restricted") Then drClientRef.Item("Restricted") = False
                    If drClientRef.Item("Restricted") = True Then
                        MessageBox.Show("Access to this client is restricted")
                        Exit Sub
                    End If
jpian:              RRdata.DisplayForms.ShowForm(GetType(Contact2), drClientRef.Item("DisplayName"), drClientRef.Item(0), drClientRef.Item("Descriptor"))
                ' Saves only when the dataset has changes. HasSkills follows the SkillInstances
                ' row count, and Lastupdate is stamped.
                Case 8 'Save
                    Cursor.Current = Cursors.WaitCursor
                    DataSource.EndEdits()
                    If dsData.HasChanges Then
                        If dsData.Tables("SkillInstances").Rows.Count > 0 Then
                            drVacancy.Item("HasSkills") = True
                        Else
                            drVacancy.Item("HasSkills") = False
                        End If
                        drVacancy.Item("Lastupdate") = Now
                        drVacancy.EndEdit()
                        DataSource.Save()
                        DataSource.LoadTime = Now
                        ' AcceptChanges clears HasChanges, so a later CloseQuery closes without
                        ' asking or saving again.
                        dsData.AcceptChanges()
                    End If
                ' The Data tab is created once, found by its title, and selected on every call.
                Case 9 ' data
                    If Not TabControl1.TabPages.Contains(TabControl1.TabPages.Item("Data")) Then
                        dataTab = TabControl1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Data", New DataEditor(DataSource)))
                    End If
                    TabControl1.TabPages.Item("Data").Selected = True
                Case 10 ' company

                    ' Single quotes are doubled for the filter expression. For example, "O'Neill"
                    ' becomes "O''Neill", giving CompanyName = 'O''Neill'.
                    Dim s As String = drVacancy("Company").ToString.Replace("'", "''")
                    Dim dtComp As DataTable = RRdata.DataServer.GetCompaniesIndex(String.Format("CompanyName = '{0}'", s))
                    If dtComp.Rows.Count = 0 Then
                        MessageBox.Show("Company entry not found")
                        Exit Sub
                    End If
                    ' The restricted check follows the same pattern as the client case: it is
                    ' bypassed with AllowRestrictedAccess on, and a null value counts as False.
                    ' The first matching company's first column identifies the company form to
                    ' open.
                    If CType(RSObjectModel.Application.Settings, AlveRa.Settings).AllowRestrictedAccess Then GoTo ruian
                    If dtComp.Rows(0).IsNull("Restricted") Then dtComp.Rows(0)("Restricted") = False
                    If CBool(dtComp.Rows(0)("Restricted")) Then
                        MessageBox.Show("Access to this company is restricted")
                        Exit Sub
                    End If
ruian:              RRdata.DisplayForms.ShowForm(GetType(Company2), drVacancy.Item("Company"), dtComp.Rows(0)(0))
                Case 11
                Case 12
                    ' The checklist needs a ProfileInstances table in the dataset. Its tab is
                    ' created once, with checklistTabPage as the guard, and selected after that.
                    If Not dsData.Tables.Contains("ProfileInstances") Then
                        MessageBox.Show("You must update your database to see the Checklist")
                        Exit Sub
                    End If
                    If checklistTabPage Is Nothing Then
                        checklist = New ProfilesTab(4)
                        checklistTabPage = TabControl1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Checklist", checklist))
                    End If
                    TabControl1.TabPages.Item("Checklist").Selected = True
            End Select
        Catch err As Net.Sockets.SocketException
            MessageBox.Show("Data Service unavailable")
        Catch ex As Exception
            MessageBox.Show("Vacancy/ActionMenu error" & ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Protected Sub OnAttachmentSelected(ByVal Type As Integer)

    End Sub
    ''' <summary>
    ''' Replaces the client. Unlike PopulateForm, which fills only blank rows, this rewrites
    ''' ClientId and ClientName on every CandidatesList2 row, then logs the change against the
    ''' vacancy.
    ''' </summary>
    Protected Sub OnChangedClient(ByVal Id As String)
        drClientRef = DataSource.ContactsTable.Rows.Find(Id)
        For Each dr As DataRow In dsData.Tables("CandidatesList2").Rows
            dr.Item("ClientId") = Id
            dr.Item("ClientName") = drClientRef.Item("DisplayName").ToString
            dr.EndEdit()
        Next
        DataSource.CreateLog(EnumLogCategory.Vacancy, sJobNumber, "Client changed to " & drClientRef.Item("DisplayName").ToString, "", 1, Now, "")
    End Sub
    ''' <summary>
    ''' Wraps CreateLog, passing Type as the category, the fixed value 1 and the current time.
    ''' </summary>
    Private Sub MakeLog(ByVal Id As String, ByVal Type As Integer, ByVal Subject As String, ByVal Text As String)

        DataSource.CreateLog(Type, Id, Subject, Text, 1, Now, "")

    End Sub

    ''' <summary>
    ''' Deletes only for users whose record allows deletion and after a Yes answer; the No button is
    ''' the default.
    ''' </summary>
    Private Sub DeleteVacancy(ByVal Ques As Boolean)

        If Not CType(RSObjectModel.Application.Factory.GetUserRecord(), DataRow).Item("AllowDelete") Then
            MessageBox.Show("You do not have permission to delete this Vacancy")
            Exit Sub
        End If
        If MessageBox.Show("Are you sure you want to delete this vacancy ?", "Delete Vacancy", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub

        Try
            ' The menu handler is removed first, so no further menu command reaches this form
            ' while it is being torn down.
            RemoveHandler actions.ContactMenuSelect, AddressOf ActionsMenu
            DataSource.CreateLog(EnumLogCategory.Vacancy, sJobNumber, "Deleted", "", 1, Now, "")
            ' Backslashes are stripped from the title and the company, and single quotes in the
            ' company are doubled, before the journal entry with code 39 is added.
            DataSource.InsertJournalEntry(39, sJobNumber, drVacancy.Item("JobTitle").ToString.Replace("\", ""), drVacancy.Item("Company").ToString.Replace("\", "").Replace("'", "''"))
            ' The vacancy is not removed from the database: its Status is set to 99 by a direct
            ' SQL update, with quotes in the job number doubled.
            RRdata.DataSave.SQLNonQuery(String.Format("Update Vacancies Set Status=99 where JobNumber='{0}'", sJobNumber.Replace("'", "''")))
            DataSource.CloseForms()
            ' The item arguments are built before CloseDown, because CloseDown disposes DataSource
            ' and drops the panels.
            Dim e As New RSObjectModel.RSItemArgs(drVacancy.Item("JobTitle").ToString, "Vacancies", drVacancy(0), 0)
            CloseDown()
            RSObjectModel.Application.Delete(Me, e)
            MyBase.Dispose()
        Catch err As Exception
            MessageBox.Show("Error in deleting vacancy " & err.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the attachment in a "Browser" tab, separate from the "Internet" tab. An existing
    ''' Browser object is reused, and any exception is ignored.
    ''' </summary>
    Private Sub OnShowFile(ByVal FileRef As String)
        Try
            If TabControl1.TabPages.Contains(TabControl1.TabPages.Item("Browser")) = False Then
                If Web Is Nothing Then Web = New Browser(DataSource)
                WebTab = New Crownwood.DotNetMagic.Controls.TabPage("Browser", Web)
                TabControl1.TabPages.Add(WebTab)
            End If
            TabControl1.TabPages.Item("Browser").Selected = True
            Web.Page(FileRef)
        Catch
        End Try
    End Sub
    Public ReadOnly Property JobNumber() As String
        Get
            Return sJobNumber
        End Get
    End Property
    ''' <summary>
    ''' Stores the current tab's title as the tab Load selects next time.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        RSObjectModel.Application.Settings.VacancyTabOnLoad = TabControl1.SelectedTab.Title
    End Sub

    ''' <summary>
    ''' Returns True when the form may close and False to keep it open. With no pending changes, or
    ''' for a guest user (UserStatus 4) when guests may not save, it closes without saving.
    ''' </summary>
    Public Function CloseQuery() As Boolean

        Try

            DataSource.EndEdits()
            If dsData.HasChanges = False Then
                CloseDown()
                Return True
            End If
            ' A null UserStatus on the logged-in user's row is stored as 0 before the guest test.
            Dim drUser As DataRow = RRdata.dtUsers.Rows.Find(RRdata.userId)
            If drUser.IsNull("UserStatus") Then
                drUser("UserStatus") = 0
                drUser.EndEdit()
            ElseIf CInt(drUser("UserStatus")) = 4 And CType(RSObjectModel.Application.Settings, AlveRa.Settings).CanGuestSaveChanges = False Then
                RSObjectModel.Application.ShowStatus(Me, "Changes cannot be saved for Guest user !")
                CloseDown()
                Return True

            End If

            ' LastUser is stamped with the current user id when the column exists.
            If DataSource.VacanciesTable.Columns.Contains("LastUser") Then drVacancy.Item("LastUser") = RRdata.userId
            ' A newly added row has no Original version to read, so it always gets zero grid
            ' values. An existing row is zeroed only when its Postcode differs from the original,
            ' so the grid values never carry over from the old postcode.
            If drVacancy.RowState = DataRowState.Added Then
                drVacancy("GridEast") = 0
                drVacancy("GridNorth") = 0
            ElseIf drVacancy("Postcode", DataRowVersion.Original).ToString <> drVacancy("Postcode", DataRowVersion.Current).ToString Then
                drVacancy.Item("GridEast") = 0
                drVacancy.Item("GridNorth") = 0
            End If
            ' With QueryOnClose off, the answer counts as Yes and changes are saved without
            ' asking.
            Dim dlgResult As DialogResult = DialogResult.Yes
            If RSObjectModel.Application.Settings.QueryOnClose Then
                dlgResult = MessageBox.Show("Do you want to save changes to " & drVacancy.Item("Company").ToString & "/" & drVacancy.Item("JobTitle").ToString & " ?", "Close Vacancy", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            End If
            Select Case dlgResult
                Case Windows.Forms.DialogResult.Yes
                    ' MandatoryFieldCheck returns True when something required is missing, which
                    ' keeps the form open.
                    If MandatoryFieldCheck() Then
                        MessageBox.Show("Please enter the mandatory information in green data fields before closing", "Close Vacancy")
                        Return False
                    End If
                    If dsData.Tables("SkillInstances").Rows.Count > 0 Then
                        drVacancy.Item("HasSkills") = True
                    Else
                        drVacancy.Item("HasSkills") = False
                    End If
                    drVacancy.Item("Lastupdate") = Now
                    drVacancy.EndEdit()
                    DataSource.Save()
                    CloseDown()
                    Return True
                Case Windows.Forms.DialogResult.No
                    CloseDown()
                    Return True
                ' Cancel keeps the form open and leaves the changes pending.
                Case Windows.Forms.DialogResult.Cancel
                    Return False
            End Select

        Catch ex As Exception
            ' After an exception the function returns Boolean's default, False, so the form stays
            ' open.
            MessageBox.Show(ex.ToString)
        End Try

    End Function
    ''' <summary>
    ''' Returns False, after a message, when a fee amount is required but PaymentTerms is 0. It is
    ''' required when PermanentJob starts, ignoring case, with "qualified con" or "retained ass"
    ''' (for example "Qualified Consultant"), and when a candidate has been placed. A null
    ''' PaymentTerms is written back as 0.
    ''' </summary>
    Private Function GalleraPolandMandatory() As Boolean
        Dim permjob As String = drVacancy("PermanentJob").ToString.ToLower
        If permjob.StartsWith("qualified con") Or permjob.StartsWith("retained ass") Then
            If drVacancy.IsNull("PaymentTerms") Then drVacancy("PaymentTerms") = 0
            If CInt(drVacancy("PaymentTerms")) = 0 Then
                MessageBox.Show("You must enter a Fee Amount before closing the form")
                Return False
            End If
        End If
        If candidatePlaced Then
            If drVacancy.IsNull("PaymentTerms") Then drVacancy("PaymentTerms") = 0
            If CInt(drVacancy("PaymentTerms")) = 0 Then
                MessageBox.Show("You have placed a candidate, so you must enter a Fee Amount before closing the form")
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Tears the form down in order: it records activity, clears the edit list, removes the
    ''' handlers, disposes the tab pages, closes the component's objects, drops the references,
    ''' disposes DataSource and the tab control, and closes the form. After this the form's data
    ''' fields can no longer be used.
    ''' </summary>
    Private Sub CloseDown()

        Try

            If RRdata.UserActivityRecording Then RRdata.ActivityObject.CreateUserActivity(8, 0, sJobNumber)
            DataSource.ClearEditList()
            RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
            RemoveHandler vacDetails.StatusChanged, AddressOf OnStatusChanged
            RemoveHandler vacClient.ChangedClient, AddressOf OnChangedClient
            RemoveHandler vacAttachments.ShowFile, AddressOf OnShowFile
            RemoveHandler actions.ContactMenuSelect, AddressOf ActionsMenu
            RemoveHandler vacAttachments.AttachmentSelected, AddressOf OnAttachmentSelected
            RemoveHandler Candidates.ListControl.CloseVacancy, AddressOf OnCloseVacancy
            RemoveHandler TabControl1.ClosePressed, AddressOf TabClose
            RemoveHandler vacDetails.ShowInBrowser, AddressOf OnShowInBrowser
            RemoveHandler TabControl1.SelectionChanged, AddressOf TabControl1_SelectionChanged
            ' RemoveHandler on a handler that was never added does nothing, so this is harmless
            ' when the group setting left CandidatePlaced unhooked.
            RemoveHandler Candidates.CandidatePlaced, AddressOf OnCandidatePlaced

            TabControl1.TabPages(TabControl1.TabPages.Item(0).Title).Selected = True

            ' Always takes the last page, so the loop ends when the collection is empty, and each
            ' page is disposed after it is removed.
            While TabControl1.TabPages.Count > 0
                Dim tp As Crownwood.DotNetMagic.Controls.TabPage = TabControl1.TabPages.Item(TabControl1.TabPages.Count - 1)
                TabControl1.TabPages.Remove(tp)
                tp.Dispose()
            End While
            DataSource.CloseObjects()
            vacClient = Nothing
            actions = Nothing
            vacAttachments = Nothing
            vacDetails.Tag = Nothing
            vacDetails = Nothing
            vacLog.Tag = Nothing
            vacLog = Nothing
            LongList1 = Nothing
            webNotes1 = Nothing
            targetList = Nothing
            checklist = Nothing
            checklistTabPage = Nothing
            Candidates.Tag = Nothing
            Candidates = Nothing
            InterviewList.Tag = Nothing
            InterviewList = Nothing
            JobSpecForm.Tag = Nothing
            JobSpecForm = Nothing
            Web = Nothing
            About = Nothing
            DataSource.DeleteTempFiles()
            DataSource.ActiveObject = Nothing
            ' DataSource is disposed only after the temp files are deleted and ActiveObject is
            ' cleared, since both need the live component.
            DataSource.Dispose()
            DataSource = Nothing
            If TabControl1 IsNot Nothing Then TabControl1.Dispose()
            TabControl1 = Nothing
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Function MandatoryFieldCheck() As Boolean
        ' The check is skipped, returning False, in three cases: the vacancy's Username is not the
        ' logged-in user (compared case-insensitively), the user is an administrator, or the
        ' vacancy is new and the DradeLio group setting is on.
        If drVacancy("Username").ToString.ToLower <> RSObjectModel.Application.LoginName.ToLower Then
            Return False
        End If
        If CType(RSObjectModel.Application.Settings, AlveRa.Settings).IsAdministrator Then
            Return False
        End If
        If DataSource.NewVacancy And CType(RSObjectModel.Application.Settings, AlveRa.Settings).IsDradeLioGroup Then
            Return False
        End If
        ' ok becomes True when any configured field is missing. Every rule is checked, not just
        ' the first, so DataSource.MandatoryField is told about every gap.
        Dim ok As Boolean = False
        Dim drv As DataRowView
        ' Each configuration row names a table in StrValue1 and, for Vacancies, a column in
        ' StrValue2.
        Dim dv As DataView = RRdata.menuSource.GetMandatoryFields
        Try
            For Each drv In dv
                Select Case drv("StrValue1").ToString.Trim.ToLower
                    Case "vacancies"
                        ' A null IntValue1 on a Vacancies rule is written back as -1 in the view.
                        If drv.Row.IsNull("IntValue1") Then drv("IntValue1") = -1
                        ' An Integer column counts as missing when it is null or 0. A String
                        ' column counts as missing when it is empty, and columns of any other type
                        ' are never flagged.
                        If dsData.Tables("Vacancies").Columns(drv("StrValue2").ToString).DataType Is GetType(Integer) Then
                            If drVacancy.IsNull(drv.Item("StrValue2").ToString) Then
                                DataSource.MandatoryField(drv.Item("StrValue1").ToString, drv.Item("StrValue2").ToString, drVacancy(0))
                                ok = True
                            Else
                                If drVacancy(drv("StrValue2").ToString) = 0 Then
                                    DataSource.MandatoryField(drv.Item("StrValue1").ToString, drv.Item("StrValue2").ToString, drVacancy(0))
                                    ok = True
                                End If
                            End If
                        Else
                            If dsData.Tables("Vacancies").Columns(drv("StrValue2").ToString).DataType Is GetType(String) Then
                                If drVacancy(drv("StrValue2").ToString).ToString = "" Then
                                    DataSource.MandatoryField(drv.Item("StrValue1").ToString, drv.Item("StrValue2").ToString, drVacancy(0))
                                    ok = True
                                End If
                            End If
                        End If
                    ' A segment rule with null IntValue1 defaults to 4. Only the value 4 makes
                    ' zero SgmtInstances rows count as missing.
                    Case "sgmtinstances"
                        If drv.Row.IsNull("IntValue1") Then drv("IntValue1") = 4
                        If CInt(drv("IntValue1")) = 4 Then
                            If dsData.Tables("SgmtInstances").Rows.Count = 0 Then
                                DataSource.MandatoryField("SgmtInstances", "", drVacancy(0))
                                ok = True
                            End If
                        End If
                End Select

            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        ' The view is disposed on both paths, because the Catch above does not leave the function.
        dv.Dispose()

        Return ok
    End Function


    ''' <summary>
    ''' Linear search of the shared viewed-items list by ItemRef; True means the job number is
    ''' already listed.
    ''' </summary>
    Private Function FindInList(ByVal Id As String) As Boolean
        For Each item As ViewedItem In RRdata.alContacts
            If item.ItemRef = Id Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Every time the LongList or TargetList tab is selected, its LongList reloads its data; the
    ''' lowercased titles match those set in SetTabForm.
    ''' </summary>
    Private Sub TabControl1_SelectionChanged(sender As Crownwood.DotNetMagic.Controls.TabControl, oldPage As Crownwood.DotNetMagic.Controls.TabPage, newPage As Crownwood.DotNetMagic.Controls.TabPage)
        If newPage IsNot Nothing Then
            Select Case newPage.Title.ToLower
                Case "longlist", "targetlist"
                    CType(newPage.Control, LongList).GetData()
            End Select
        End If
    End Sub
End Class
