' Hosts one company record in a docked, tabbed editor. The branch explorer raises events for new
' clients, candidates and vacancies, deletes, saves and company switching, and this form handles
' them by editing rows in the dataset it gets from DataSource.GetDataSet. Load builds the child
' forms (DockingPanel), then the tab pages (LoadTabs), then runs PopulateForm, which needs both to
' exist because it subscribes to their events and selects the startup tab by title. Two background
' workers fetch branch companies and recent log items, and their completion handlers merge and
' accept the results so they never count as unsaved changes. Saving goes through OnSaveData or
' CloseQuery, both gated by BeforeSaving and the mandatory-field checks, and CloseDown unhooks the
' handlers PopulateForm added and releases DataSource, after which the form cannot be used.
Option Strict Off
Imports System.ComponentModel
Imports RSObjectModel
Imports Crownwood.DotNetMagic.Docking
Imports Crownwood.DotNetMagic.Menus
Imports Crownwood.DotNetMagic.Common
Imports Crownwood.DotNetMagic.Controls
Imports ComponentFactory.Krypton.Toolkit

Public Class Company2

    ''' <summary>
    ''' Cached company name, refreshed from the company row in PopulateForm and by
    ''' OnCompanyNameEntered. NewClient, NewCandidate and the interview lookups in OnAddressEntered
    ''' all test or query by this value.
    ''' </summary>
    Dim sCompanyName As String
    ''' <summary>
    ''' Key of the company being shown. It is set by the constructors, replaced by CreateNewCompany
    ''' for a new record and by NextCompany when the explorer switches company, and PopulateForm
    ''' finds drCompany by it.
    ''' </summary>
    Dim sCompanyId As String
    Dim drDataRow As DataRow
    Dim dvContacts As DataView
    Dim drRow() As DataRow
    ''' <summary>
    ''' bNew marks a company that has not yet been saved. It is set from DataSource.NewItem on load
    ''' and by CreateNewCompany, and cleared only after a successful OnSaveData.
    ''' </summary>
    Dim bNew, bDelete As Boolean
    Dim bSaveChanges As Boolean = True
    Dim Thread1 As Threading.Thread
    Dim RowIndex As Integer
    ''' <summary>
    ''' Becomes True after the first PopulateForm so that later calls from NextCompany do not
    ''' subscribe the same event handlers a second time.
    ''' </summary>
    Dim bPopulated As Boolean = False
    ''' <summary>
    ''' Key of the contact most recently made by GetNewContact. AskForName, NameChange and
    ''' OnNameCancelled read it afterwards, so those calls must follow the GetNewContact that set
    ''' it.
    ''' </summary>
    Dim sNewClientId As String
    Dim index As Integer
    ''' <summary>
    ''' The CompaniesTable row for sCompanyId. Save, close, vacancy and client code all read it, so
    ''' PopulateForm must find it before any of them run.
    ''' </summary>
    Dim drCompany As DataRow
    ''' <summary>
    ''' Company chosen in NewCandidate and read later by OnShowTab, once the candidate document's
    ''' tab appears.
    ''' </summary>
    Dim selectedCompanyId As String = ""
    Dim operatives As OperativesList
    Dim blackList As CompanyBlacklist
    Dim notesTextBox As CompanyBanner
    Dim MandatoryTree As MandatoryFields
    Dim Explorer As BranchExplorer
    Dim Controller As CompanyController
    Dim OrgChart1 As OrgChart
    Dim coBody As CompanyBody2
    Dim Vacs As CompanyVacancies
    Public coPeople As DalroNor
    Dim AboutText As ContactNotes
    Dim web As Browser
    Dim addressesInfo As C2Addresses3
    Dim tab As Crownwood.DotNetMagic.Controls.TabPage
    Dim CompanyLog As LogPanel
    Dim vacancies As Crownwood.DotNetMagic.Docking.Content
    Dim VacancyForm As VacancySummary
    Dim companyForm As CompanyPanel
    Dim Interviews As InterviewsTab
    Dim NewCoName As CompanyName
    Dim attachments As V2Attachment
    Dim placements As CompanyPlacements
    Dim objSearcher As SearchResults2
    Dim bSearchMode As Boolean = False
    ''' <summary>
    ''' The "Mandatory Fields" page is created at most once, when a mandatory check first fails, and
    ''' reused on later failures.
    ''' </summary>
    Dim mandatoryTab As Crownwood.DotNetMagic.Controls.TabPage = Nothing
    Private FullName As ContactName
    Private bErr As Boolean = False
    ''' <summary>
    ''' Public copy of the company key, assigned together with sCompanyId in both constructors and
    ''' in CreateNewCompany.
    ''' </summary>
    Public Id As String
    Dim sNoDataService As String = "Data Service not available"
    Protected internalImages As System.Windows.Forms.ImageList
    Public dsData As DataSet
    Public DataSource As BusinessComponent
    Private backThread As BackgroundWorker
    Private backThreadLogs As BackgroundWorker
    ''' <summary>
    ''' Both tables are filled on background worker threads and read only in the matching
    ''' RunWorkerCompleted handlers, after the work has finished.
    ''' </summary>
    Private dtBranches As DataTable
    Private dtClientLogs As DataTable

    ''' <summary>
    ''' Opens the company whose key is passed in. The shared data object of the active document
    ''' becomes DataSource, with this form as its parent. SetUserControls is called only when the
    ''' item is not new.
    ''' </summary>
    Public Sub New(ByVal sCoId As String)

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        DataSource = Application.ActiveDocument.DataObject
        DataSource.ParentObject = Me
        sCompanyId = sCoId
        Id = sCoId
        If DataSource.NewItem = False Then
            DataSource.SetUserControls()
        End If
    End Sub
    ''' <summary>
    ''' Opens whatever company the active document's data object reports as ActiveCompany. Otherwise
    ''' it does the same set-up as the constructor that takes a key.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        DataSource = Application.ActiveDocument.DataObject
        DataSource.ParentObject = Me
        Id = DataSource.ActiveCompany
        sCompanyId = Id
        If DataSource.NewItem = False Then
            DataSource.SetUserControls()
        End If
    End Sub

#Region "Events"
    Public Event OpenCompany(ByVal Id As String)
    Public Event OpenContact(ByVal Id As String)
    Public Event SaveData()
#End Region

    Dim changesSet As DataSet
    Dim AboutPage As Crownwood.DotNetMagic.Controls.TabPage
    Dim LogPage As Crownwood.DotNetMagic.Controls.TabPage
    Dim WebTab As Crownwood.DotNetMagic.Controls.TabPage
    Dim EmailPage As Crownwood.DotNetMagic.Controls.TabPage
    Dim BodyPage As Crownwood.DotNetMagic.Controls.TabPage
    Dim InterviewPage As Crownwood.DotNetMagic.Controls.TabPage
    Dim VacsPage As Crownwood.DotNetMagic.Controls.TabPage
    Dim addressesTab As Crownwood.DotNetMagic.Controls.TabPage
    Dim attachmentsTab As Crownwood.DotNetMagic.Controls.TabPage
    Dim orgChartTab As Crownwood.DotNetMagic.Controls.TabPage
    Dim placementsTab As Crownwood.DotNetMagic.Controls.TabPage
    Dim blackListTab As Crownwood.DotNetMagic.Controls.TabPage
    Dim operativesTab As Crownwood.DotNetMagic.Controls.TabPage
    Dim customTab As Crownwood.DotNetMagic.Controls.TabPage

    ''' <summary>
    ''' EditStart must run before anything else touches DataSource. DockingPanel and LoadTabs must
    ''' come before PopulateForm, because PopulateForm hooks events on the child forms and selects a
    ''' tab by its title. A socket failure is raised again to the caller, and any other error is
    ''' only shown in a message box.
    ''' </summary>
    Private Sub Company2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            DataSource.EditStart(Me)

            If String.IsNullOrEmpty(Application.UIStyle) = False Then
                Style(Application.UIStyle)
            End If

            ' The style handler stays attached until CloseDown removes it, so later theme changes
            ' in the application restyle this tab control too.
            AddHandler Application.OnSetStyle, AddressOf Me.OnUIStyleSelected
            TabControl1.BorderStyle = BorderStyle.None

            If DataSource.NewItem = True Then
                bNew = True
            End If

            DockingPanel()
            LoadTabs()

            PopulateForm()

            ' The splitter distance is set after PopulateForm. Company2_SizeChanged sets its own
            ' value again on each resize.
            KryptonSplitContainer2.SplitterDistance = 260
            If UserActivityRecording Then
                ActivityObject.CreateUserActivity(5, 0, sCompanyId)
            End If
            Application.ShowStatus(Me, "Ready")

        Catch ex As Net.Sockets.SocketException
            Throw New Net.Sockets.SocketException
        Catch exp As Exception
            MessageBox.Show(exp.ToString)
        End Try
    End Sub

    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As StringArgs)
        Style(e.Data)
    End Sub

    ''' <summary>
    ''' Picks the tab visual style by the prefix of the style name, with case-sensitive matching.
    ''' For example "Silver" gives Office2007Silver, while "silver" or any name with an unknown
    ''' prefix gives Plain.
    ''' </summary>
    Private Sub Style(ByVal Style As String)
        If Style.StartsWith("O") Then
            TabControl1.Style = VisualStyle.Office2007Blue
        ElseIf Style.StartsWith("ID") Then
            TabControl1.Style = VisualStyle.Plain
        ElseIf Style.StartsWith("Si") Then
            TabControl1.Style = VisualStyle.Office2007Silver
        ElseIf Style.StartsWith("Bl") Then
            TabControl1.Style = VisualStyle.Office2007Black
        Else
            TabControl1.Style = VisualStyle.Plain
        End If
    End Sub

    ''' <summary>
    ''' Loads or reloads the form from DataSource. Null Location and County values on contacts
    ''' become empty strings, drCompany is found, event handlers are hooked once, the company is
    ''' opened, and the company is added to the viewed-items list. Then the dataset's changes are
    ''' accepted and the background loads start. Throws NoDataException, after disposing DataSource,
    ''' when the company key is not in CompaniesTable.
    ''' </summary>
    Private Sub PopulateForm()
        Dim dr As DataRow
        dsData = DataSource.GetDataSet
        DataSource.LoadTime = DateTime.Now
        ' A new company replaces sCompanyId with the key of the pre-created row, so this must run
        ' before the Find below.
        If bNew = True Then
            CreateNewCompany()
        End If
        For Each dr In DataSource.ContactsTable.Rows
            If dr.IsNull("Location") Then dr("Location") = ""
            If dr.IsNull("County") Then dr("County") = ""
        Next

        drCompany = DataSource.CompaniesTable.Rows.Find(sCompanyId)
        If drCompany Is Nothing Then
            DataSource.Dispose()
            bSaveChanges = False
            Throw New NoDataException("Cannot find data for this company")
        End If
        ' Guarded by bPopulated because NextCompany calls this method again, and a second
        ' AddHandler would make each event fire its handler twice.
        If bPopulated = False Then
            AddHandler companyForm.ShowMap, AddressOf OnShowMap
            AddHandler companyForm.ShowWebSite, AddressOf ShowWebSite
            AddHandler companyForm.CompanyNameEntered, AddressOf OnCompanyNameEntered
            AddHandler companyForm.CompanyAddressEntered, AddressOf OnAddressEntered
            AddHandler VacancyForm.ClientAssignedToVacancy, AddressOf ResetTree
            AddHandler VacancyForm.PositionEntered, AddressOf ResetTree
            AddHandler coPeople.ContactNameChanged, AddressOf ResetTree
            AddHandler DataSource.OnOpenContact, AddressOf OnOpenContact
            AddHandler DataSource.OnOpenCompany, AddressOf OnOpenCompany
            AddHandler DataSource.OnOpenVacancy, AddressOf OnOpenVacancy
            AddHandler DataSource.OnCompanyClicked, AddressOf OnOpenCompany
            AddHandler DataSource.OnContactClicked, AddressOf OnOpenContact
            AddHandler DataSource.OnVacancyClicked, AddressOf OnOpenVacancy
            AddHandler DataSource.OnShowItem, AddressOf ShowItem
            AddHandler Explorer.ShowDataTables, AddressOf OnShowDataTables
            AddHandler Explorer.NewCandidate, AddressOf NewCandidate
            AddHandler Explorer.NextCompany, AddressOf NextCompany
            AddHandler Explorer.DeleteCompany, AddressOf DeleteCo
            AddHandler Explorer.SaveData, AddressOf OnSaveData
            AddHandler Explorer.ShowForm, AddressOf OnShowForm
            AddHandler Explorer.NewVacancy, AddressOf OnNewVacancy
            AddHandler Explorer.NewClient, AddressOf NewClient
            AddHandler Explorer.DragItem, AddressOf OnDragItem
        End If

        sCompanyName = drCompany("CompanyName").ToString
        ' sCompanyName is read before OpenCompany, so the name dialog below and the Recent entry
        ' get the stored name.
        DataSource.OpenCompany(sCompanyId)

        bPopulated = True
        ' For a new company with the name popup enabled, the modal CompanyName dialog reports the
        ' chosen name through OnCompanyRef.
        If bNew And Application.Settings.NameFormPopup Then
            NewCoName = New CompanyName(sCompanyName)
            AddHandler NewCoName.CompanyRef, AddressOf OnCompanyRef
            NewCoName.ShowDialog()
            NewCoName.Dispose()
        End If
        ' FindInList stops a company that is already in the list from being added again when
        ' NextCompany reloads.
        If FindInList(sCompanyId) = False Then
            Dim iCompany As New ViewedItem(3, sCompanyName, sCompanyId)
            alContacts.Add(iCompany)
        End If
        OutlookPanelEx2.Controls("CompanyPanel").BringToFront()
        ' Accepting here makes the null-to-empty clean-up above, and anything else done during
        ' loading, count as unchanged, so closing at once does not prompt to save. A new company
        ' row stays Added, so it still counts as a change and is inserted on save.
        If Not drCompany.RowState = DataRowState.Added Then dsData.AcceptChanges()
        notesTextBox.SetAdded()


        ' Branch companies are loaded in the background only for an existing company and only when
        ' the dataset has a BranchCompanies table to merge into.
        If bNew = False And dsData.Tables.Contains("BranchCompanies") Then
            backThread = New BackgroundWorker()
            backThread.WorkerReportsProgress = False
            backThread.WorkerSupportsCancellation = False
            AddHandler backThread.DoWork, AddressOf OnGetBranchCompanies
            AddHandler backThread.RunWorkerCompleted, AddressOf OnGotBranchCompanies
            backThread.RunWorkerAsync()
        End If

        ' Company logs are fetched only for an existing company, when LogItems has a CompanyId
        ' column and the RetrieveContactLogs setting is on.
        If bNew = False And dsData.Tables("LogItems").Columns.Contains("CompanyId") And DirectCast(Application.Settings, Settings).RetrieveContactLogs Then
            backThreadLogs = New BackgroundWorker()
            backThreadLogs.WorkerReportsProgress = False
            backThreadLogs.WorkerSupportsCancellation = False
            AddHandler backThreadLogs.DoWork, AddressOf OnGetClientLogs
            AddHandler backThreadLogs.RunWorkerCompleted, AddressOf OnGotClientLogs
            backThreadLogs.RunWorkerAsync()
        End If

        ' Selects the startup tab by its stored title. MenuItem1_Click saves that title, and the
        ' tab must be one of those added by LoadTabs.
        TabControl1.TabPages.Item(Application.Settings.CompanyTabOnLoad()).Selected = True

    End Sub
    ''' <summary>
    ''' Runs on a worker thread under en-US culture while the query is built; the Finally restores
    ''' the culture from currentCulture. The look-back in days comes from IntValue1 of the Settings
    ''' row with Id 66, or 700 when that value is null. With IntValue1 = 30 the query asks for this
    ''' company's log items dated after the day 30 days before today, written as yyyy-MM-dd. Any
    ''' exception leaves dtClientLogs as Nothing.
    ''' </summary>
    Private Sub OnGetClientLogs(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        Threading.Thread.CurrentThread.CurrentCulture =
System.Globalization.CultureInfo.CreateSpecificCulture("en-US")

        Try
            Dim iValue As Integer
            Dim dr As DataRow = DirectCast(Application.CustomTables, DataSet).Tables("Settings").Select() _
            .First(Function(p) p("Id") = 66)
            If dr Is Nothing Then
                Exit Sub
            End If

            If dr.IsNull("IntValue1") Then
                iValue = 700
            Else
                iValue = dr("IntValue1")
            End If
            dtClientLogs = Application.DataService.DataServer.SQLQuery(String.Format("Select * From LogItems Where CompanyId = '{0}' AND LogDate > '{1}' ", SqlText(sCompanyId), DateTime.Now.AddDays(0 - iValue).ToString("yyyy-MM-dd")))
            dtClientLogs.TableName = "LogItems"

        Catch ex As Exception
            dtClientLogs = Nothing
        Finally
            System.Threading.Thread.CurrentThread.CurrentCulture = currentCulture
        End Try
    End Sub
    ''' <summary>
    ''' Runs after the worker finishes. A cancelled, failed, null or empty result changes nothing.
    ''' </summary>
    Private Sub OnGotClientLogs(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        Try
            If e.Cancelled Or Not e.Error Is Nothing Then Exit Sub

            If dtClientLogs Is Nothing Then Exit Sub
            If dtClientLogs.Rows.Count = 0 Then Exit Sub
            ' preserveChanges is True, so local edits to matching rows are kept, and
            ' MissingSchemaAction.Ignore drops any column that dsData does not already have.
            ' AcceptChanges on LogItems keeps the fetched rows from looking like unsaved edits.
            dsData.Merge(dtClientLogs, True, MissingSchemaAction.Ignore)
            dsData.Tables("LogItems").AcceptChanges()
            CompanyLog.ReShow()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Exit Sub
        End Try
    End Sub


#Region "Event Handlers"
    ''' <summary>
    ''' When no Internet tab is open, the map opens in a temporary modal browser that is shut and
    ''' disposed after it closes. Otherwise the open browser tab is reused and brought forward.
    ''' Spaces in the postcode become %20, so "AB1 2CD" is sent as "AB1%202CD", and the host is
    ''' built from the GoogleMapRef setting.
    ''' </summary>
    Private Sub OnShowMap(ByVal postcode As String)
        Try
            If TabControl1.TabPages.Contains(TabControl1.TabPages.Item("Internet")) = False Then
                Dim webIntnl As New Browser()
                webIntnl.Page("http://maps." + DirectCast(Application.Settings, Settings).GoogleMapRef + "/maps?q=" + postcode.Replace(" ", "%20"))

                webIntnl.ShowDialog()
                webIntnl.CloseDown()
                webIntnl.Dispose()

            Else

                web.Page("http://maps." + DirectCast(Application.Settings, Settings).GoogleMapRef + "/maps?q=" + postcode.Replace(" ", "%20"))

                TabControl1.TabPages.Item("Internet").Selected = True

            End If

        Catch ex As Exception
            MessageBox.Show("Error in map reference")
        End Try
    End Sub
    ''' <summary>
    ''' Chooses which detail panel to bring forward for a key by searching contacts, then companies,
    ''' then vacancies, and stops at the first match. In a contact row, column 1 equal to 1 means a
    ''' client, which is the value GetNewContact stores for "Client"; any other value gets the
    ''' candidate icon.
    ''' </summary>
    Private Sub ShowItem(ByVal Id As String)
        Dim dr As DataRow

        dr = DataSource.ContactsTable.Rows.Find(Id)
        If dr Is Nothing = False Then
            If dr(1) = 1 Then
                OutlookPanelEx2.Icon = My.Resources.Resources.Client16
            Else
                OutlookPanelEx2.Icon = My.Resources.Resources.Candidate16
            End If
            OutlookPanelEx2.Controls("DalroNor").BringToFront()
            Exit Sub
        End If
        dr = DataSource.CompaniesTable.Rows.Find(Id)
        If dr Is Nothing = False Then
            OutlookPanelEx2.Icon = My.Resources.Resources.Company16
            OutlookPanelEx2.Controls("CompanyPanel").BringToFront()
            Exit Sub
        End If
        dr = DataSource.VacanciesTable.Rows.Find(Id)
        If dr Is Nothing = False Then
            OutlookPanelEx2.Icon = My.Resources.Resources.vacancy16
            OutlookPanelEx2.Controls("VacancySummary").BringToFront()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The handler is removed first so that a later CompanyName dialog cannot reach this method
    ''' through the old subscription. The new name is then passed on as a normal name change.
    ''' </summary>
    Private Sub OnCompanyRef(ByVal name As String)
        RemoveHandler NewCoName.CompanyRef, AddressOf OnCompanyRef
        drCompany("CompanyName") = name
        OnCompanyNameEntered(name, sCompanyId)
    End Sub

    ''' <summary>
    ''' Shows the contact panel and the Employees tab. The icon depends on column 1 of the contact
    ''' row that DataSource.FindContact returns, where 1 means a client.
    ''' </summary>
    Private Sub OnOpenContact(ByVal Id As String)

        Try
            OutlookPanelEx2.Controls("DalroNor").BringToFront()
            If DataSource.FindContact(Id)(1) = 1 Then
                OutlookPanelEx2.Icon = My.Resources.Resources.Client16
            Else
                OutlookPanelEx2.Icon = My.Resources.Resources.Candidate16
            End If
            TabControl1.TabPages.Item("Employees").Selected = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub OnOpenCompany(ByVal Id As String)
        OutlookPanelEx2.Controls("CompanyPanel").BringToFront()
        OutlookPanelEx2.Icon = My.Resources.Resources.Company16
    End Sub

    Private Sub OnOpenVacancy(ByVal Id As String)
        OutlookPanelEx2.Controls("VacancySummary").BringToFront()
        OutlookPanelEx2.Icon = My.Resources.Resources.vacancy16
        TabControl1.TabPages.Item("Vacancies").Selected = True
    End Sub

    Public Function NameofCompany() As String
        Return sCompanyName
    End Function
    Private Sub ResetTree()
        DataSource.ReShow()
    End Sub
    ''' <summary>
    ''' Passes a company rename on to each vacancy and contact row whose CompanyId matches, and to
    ''' the interviews of those contacts, found by ClientId equal to the contact key. It then tells
    ''' the controller. Any exception is swallowed, so a failure midway leaves the rows already
    ''' changed as they are.
    ''' </summary>
    Private Sub OnCompanyNameEntered(ByVal name As String, ByVal Id As String)
        Dim dr As DataRow
        Dim drRows() As DataRow
        Try
            ' The tab title, cached name and Recent list entry change only for this form's own
            ' company. Vacancies, contacts and their interviews are updated for any Id.
            If sCompanyId = Id Then
                Dim objInstance As Tab = Application.ActiveTab
                objInstance.Name = name
                objInstance.TabPage.Title = name
                sCompanyName = objInstance.Name
                For Each ic As ViewedItem In alContacts
                    If ic.ItemRef = Id Then ic.Name = name
                Next
            End If
            For Each dr In dsData.Tables("Vacancies").Rows
                If dr("CompanyId").ToString = Id Then
                    dr("Company") = name
                    dr.EndEdit()
                End If
            Next
            For Each dr In dsData.Tables("Contacts").Rows
                If dr("CompanyId").ToString = Id Then
                    dr("Company") = name
                    dr.EndEdit()
                    drRows = dsData.Tables("Interviews").Select(String.Format("ClientId = '{0}'", dr(0)))
                    If drRows.Length > 0 Then
                        For Each drInterview As DataRow In drRows
                            drInterview("Company") = name
                            drInterview.EndEdit()
                        Next
                    End If
                End If

            Next
            Controller.CompanyNameChanged(name, Id)
            Application.ShowStatus(Me, "Company name change - contacts and vacancies updated")

        Catch
            'do nothing
        End Try

    End Sub

    ''' <summary>
    ''' Ends the pending edits first so HasChanges sees them. Nothing happens if there are no
    ''' changes or the user declines. BeforeSaving and then the mandatory checks can stop the save;
    ''' a result of 1 or 2 from the checks opens the Mandatory Fields page. After a save, accepting
    ''' changes and clearing the new-item flags make the next save send only later edits.
    ''' </summary>
    Private Sub OnSaveData()
        Try
            DataSource.EndEdits()

            If dsData.HasChanges Then

                If MessageBox.Show("Do you want to save changes to " + drCompany("CompanyName").ToString + " ?" _
                    , "Save Changes", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    Exit Sub
                End If

                If BeforeSaving() = False Then
                    Exit Sub
                End If
                If MandatoryTree Is Nothing Then
                    MandatoryTree = New MandatoryFields(DataSource)
                End If
                Select Case MandatoryTree.PerformMandatoryChecks()
                    Case 1, 2 'a mandatory check has failed
                        If mandatoryTab Is Nothing Then
                            mandatoryTab = New Crownwood.DotNetMagic.Controls.TabPage("Mandatory Fields", MandatoryTree)
                            TabControl1.TabPages.Add(mandatoryTab)
                        End If
                        TabControl1.TabPages.Item("Mandatory Fields").Selected = True
                        Application.ShowStatus(Me, "Enter the missing fields and click the Save button to re-try")
                        Exit Sub
                End Select
                DataSource.SaveChanges()
                dsData.AcceptChanges()
                DataSource.NewItem = False
                bNew = False
                DataSource.LoadTime = DateTime.Now()

            End If

        Catch exp As Exception
            MessageBox.Show("Companies/OnSaveData " + exp.ToString)
        End Try


    End Sub
    ''' <summary>
    ''' Runs when an address is entered on the company panel. The address's Country is copied to the
    ''' company, the user may copy the address to this company's clients, and may then copy it to
    ''' matching interviews, both in the database and in memory. Last, the postcode of all the
    ''' company's vacancies is updated on the server. All steps after the Country copy run only when
    ''' at least one client row (Descriptor = 1) exists.
    ''' </summary>
    Private Sub OnAddressEntered(ByVal Id As String, ByVal companyId As String)
        Dim dr As DataRow
        Dim drView As DataRowView
        Dim dv As DataView

        dr = dsData.Tables("Addresses").Rows.Find(Id)
        If dr Is Nothing Then Exit Sub

        'sets the company country if it is changed in the address tab
        If DataSource.CompaniesTable.Columns.Contains("Country") Then
            ' This local drCompany hides the form's field. It holds the row for companyId, which
            ' may differ from the company shown.
            Dim drCompany As DataRow = DataSource.FindCompany(companyId)
            If drCompany Is Nothing Then
                Exit Sub
            End If
            drCompany("Country") = dr("Country").ToString

            drCompany.EndEdit()
        End If

        dv = New DataView(DataSource.ContactsTable)
        If dv.Count = 0 Then
            dv.Dispose()
            Exit Sub
        End If
        dv.RowFilter = "Descriptor =1"
        If dv.Count > 0 Then
            If MessageBox.Show("Do you want to update the Client's addresses for this Company ?", "Change of Company Address", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                For Each drView In dv
                    If drView("CompanyId") = companyId Then
                        drView("Address1") = dr("Address1").ToString
                        drView("Address2") = dr("Address2").ToString
                        drView("Address3") = dr("Address3").ToString
                        drView("City") = dr("City").ToString
                        drView("Postcode") = dr("Postcode").ToString
                        ' Grid and latitude/longitude values are reset to zero, not copied,
                        ' because the address row supplies only text fields.
                        drView("GridEast") = 0
                        drView("GridNorth") = 0
                        drView("County") = dr("County").ToString
                        drView("Country") = dr("Country").ToString
                        drView("Latitude") = 0.0
                        drView("Longitude") = 0.0

                        drView.EndEdit()
                    End If
                Next

                dv.Dispose()
            End If

            Dim dt As DataTable
            ' Interviews are matched by company name, not by key. Memory is searched first; when
            ' none match, the server is queried, and an empty server result ends the method before
            ' the vacancy update below.
            If dsData.Tables("Interviews").Select(String.Format("Company='{0}'", SqlText(sCompanyName))).Length = 0 Then
                dt = RRdata.DataServer.SQLQuery(String.Format("Select * from Interviews where Company = '{0}'", SqlText(sCompanyName)))
                If dt.Rows.Count = 0 Then
                    dt.Dispose()
                    Exit Sub
                End If
            Else
                dt = dsData.Tables("Interviews")
            End If
            Dim Update = "Update Interviews Set Address1='{0}', Address2='{1}', Address3='{2}', City='{3}', Postcode='{4}' Where InterviewId='{5}'"

            If MessageBox.Show("Do you want to update the Client's addresses in the Interviews ?", "Change of Interview Address", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                ' A table fetched from the server holds only this company's interviews, so an
                ' empty filter selects every row; the shared Interviews table is filtered by
                ' company name instead. Each interview is written to the database by key and the
                ' local row is updated to match.
                For Each coInterview As DataRow In dt.Select(If(dt Is dsData.Tables("Interviews"), String.Format("Company='{0}'", SqlText(sCompanyName)), ""))
                    RRdata.DataSave.SQLNonQuery(String.Format(Update, SqlText(dr("Address1").ToString), SqlText(dr("Address2").ToString), SqlText(dr("Address3").ToString), SqlText(dr("City").ToString), SqlText(dr("Postcode").ToString), SqlText(coInterview(0).ToString)))
                    coInterview("Address1") = dr("Address1").ToString
                    coInterview("Address2") = dr("Address2").ToString
                    coInterview("Address3") = dr("Address3").ToString
                    coInterview("City") = dr("City").ToString
                    coInterview("Postcode") = dr("Postcode").ToString
                    coInterview("CompanyId") = companyId
                    coInterview.EndEdit()
                Next
            End If
            If Not dt Is Nothing Then dt.Dispose()
            Dim UpdateVacancy = "Update Vacancies Set Postcode ='{0}' Where CompanyId='{1}'"

            RRdata.DataSave.SQLNonQuery(String.Format(UpdateVacancy, SqlText(dr("Postcode").ToString), SqlText(companyId)))

        End If
    End Sub

    ''' <summary>
    ''' Opens a full editor form from the explorer. Vacancies open in Vacancy3, titled with the
    ''' vacancy's company. Contacts and candidates open in Contact2 with their display name and the
    ''' contact's descriptor from column 1. Exceptions are ignored.
    ''' </summary>
    Private Sub OnShowForm(ByVal ItemType As Integer, ByVal Id As String)
        Dim drPos As DataRow
        Try
            Select Case ItemType
                Case ItemEnum.Position
                    drPos = dsData.Tables("Vacancies").Rows.Find(Id)
                    DisplayForms.ShowForm(GetType(Vacancy3), drPos("Company").ToString, Id)
                Case ItemEnum.Contact, ItemEnum.Candidate
                    Dim dr As DataRow = dsData.Tables("Contacts").Rows.Find(Id)
                    If dr Is Nothing Then Exit Sub
                    DisplayForms.ShowForm(GetType(Contact2), dr("DisplayName"), Id, dr(1))
            End Select
        Catch
            'ignore
        End Try


    End Sub

    ''' <summary>
    ''' The Data tab is created once, with a DataEditor on DataSource, and after that only selected.
    ''' </summary>
    Private Sub OnShowDataTables()
        If TabControl1.TabPages.Contains(TabControl1.TabPages.Item("Data")) = False Then
            TabControl1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Data", New DataEditor(DataSource)))
        End If
        TabControl1.TabPages.Item("Data").Selected = True
    End Sub
    ''' <summary>
    ''' Creates a vacancy. Company holds a name when the explorer picked a branch, whose key is Id;
    ''' otherwise the vacancy belongs to this form's company. There must be a company name and at
    ''' least one client in Contacts. The new row gets company, sector, postcode and grid values,
    ''' the current user, zero status and salaries, team access, a log entry and the next VacancyId,
    ''' and is then opened on the Vacancies tab.
    ''' </summary>
    Private Sub OnNewVacancy(ByVal Company As String, ByVal Id As String)
        Dim dr As DataRow
        Dim lRef As Integer
        Dim drSelected As DataRow

        Try
            Application.ShowStatus(Me, "Ready")
            If String.IsNullOrEmpty(Company) And String.IsNullOrEmpty(sCompanyName) Then
                MessageBox.Show("Enter Company name and a Client before creating a Vacancy")
                Exit Sub
            End If
            If dsData.Tables("Contacts").Select("Descriptor = 1").Length = 0 Then
                MessageBox.Show("Enter a Client before entering a Vacancy")
                Exit Sub
            End If
            dr = DataSource.GetNewVacancy()
            If Not String.IsNullOrEmpty(Company) Then
                drSelected = DataSource.FindCompany(Id)
                If drSelected Is Nothing Then Exit Sub
                dr("Company") = drSelected("CompanyName").ToString
                dr("CompanyId") = Id
                dr("Sector") = drSelected("Sector").ToString
                dr("Postcode") = drSelected("Postcode").ToString
                dr("GridEast") = drSelected("GridEast")
                dr("GridNorth") = drSelected("GridNorth")
            Else
                dr("Company") = sCompanyName
                dr("CompanyId") = drCompany(0)
                dr("Sector") = drCompany("Sector").ToString
                dr("Postcode") = drCompany("Postcode").ToString
                dr("GridEast") = drCompany("GridEast")
                dr("GridNorth") = drCompany("GridNorth")
            End If
            dr("UserName") = RRdata.sLogInName
            dr("UserId") = RRdata.userId
            dr("Status") = 0

            dr("Salary") = 0
            dr("Salary1") = 0
            If DataSource.VacanciesTable.Columns.Contains("Username2") Then
                dr("Username2") = RRdata.sLogInName
                dr("Username3") = RRdata.sLogInName
            End If

            If DirectCast(Application.Settings, Settings).ApplyTeamRules Then
                If DirectCast(Application.Settings, Settings).IsAdministrator() Or DirectCast(Application.Settings, Settings).IsDBAdmin() Then
                    Dim accessList As New TeamsList("")
                    accessList.ShowDialog()
                    dr("AccessList") = accessList.AccessList
                    accessList.Dispose()
                Else
                    dr("AccessList") = TeamAccessRules.TeamCode
                End If
            End If
            DataSource.CreateLog(1, dr(0), "Entered", "", 1, DateTime.Now, "")

            ' The reference number comes from the Settings counter named by VacancyRefKey, through
            ' IncrementItem on its IntValue1 column.
            lRef = DataSave.IncrementItem("Settings", Application.Settings.VacancyRefKey(), "IntValue1")
            dr("VacancyId") = lRef

            dr.EndEdit()

            TabControl1.TabPages.Item("Vacancies").Selected = True
            DataSource.OpenVacancy(dr(0))

            OutlookPanelEx2.HeaderText = "New Vacancy"
            ' A company that has not been saved yet refreshes the Vacancies tab itself so the new
            ' row shows.
            If bNew Then
                Vacs.ShowItems()
            End If

            DataSource.ReShow()
            OutlookPanelEx2.Controls("VacancySummary").BringToFront()

            ' With IsEnergize set, users whose team is named "contracts" in any letter case see
            ' the CreditWarning dialog after creating a vacancy.
            If DirectCast(Application.Settings, Settings).IsEnergize Then
                Dim contractsId As String = RRdata.dtUsers.Rows.Find(RRdata.userId).Item("TeamId").ToString
                If Not String.IsNullOrEmpty(contractsId) Then
                    Dim contractsTeam As DataRow = DirectCast(Application.CustomTables, DataSet).Tables("Teams").Rows.Find(contractsId)
                    If Not contractsTeam Is Nothing Then
                        If String.Equals(contractsTeam.Item("TeamName").ToString.ToLower(), "contracts") Then
                            Dim warning As New CreditWarning
                            warning.ShowDialog()
                            warning.Dispose()
                        End If
                    End If
                End If
            End If

        Catch ex As System.Net.Sockets.SocketException
            MessageBox.Show("Data service not available")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' For a new item the data object has already placed a company row at index 0, and this method
    ''' fills its defaults. Its key becomes sCompanyId and Id, so PopulateForm must call this before
    ''' it looks up drCompany. RegDate is today at 12:00. After logging the creation and marking the
    ''' company active, DataSource is fetched again from the active document and re-parented to this
    ''' form.
    ''' </summary>
    Private Sub CreateNewCompany()
        Try
            sCompanyName = ""
            drDataRow = DataSource.CompaniesTable.Rows(0)
            sCompanyId = drDataRow(0)
            Id = sCompanyId
            drDataRow("CompanyName") = "New Company"

            drDataRow("Sector") = Application.Settings.MySector()
            drDataRow("Description") = ""
            drDataRow("WebSite") = ""
            drDataRow("TelNo") = ""
            drDataRow("Owner") = Application.LoginName
            drDataRow("RegDate") = Today.AddHours(12)
            drDataRow("VATNo") = ""
            drDataRow("CompanyRegNo") = ""

            drDataRow("Postcode") = ""
            drDataRow("HasSkills") = False
            drDataRow("Latitude") = 0.0
            drDataRow("Longitude") = 0.0
            If DataSource.CompaniesTable.Columns.Contains("CompanyStatus") Then
                drDataRow("CompanyStatus") = DirectCast(Application.Settings, Settings).NewCompanyStatus
            End If

            ' With team rules on, administrators pick an access list in the TeamsList dialog;
            ' other users get their own team code. OnNewVacancy, NewClient and OnShowTab use the
            ' same rule.
            If DirectCast(Application.Settings, Settings).ApplyTeamRules Then
                If DirectCast(Application.Settings, Settings).IsAdministrator() Or DirectCast(Application.Settings, Settings).IsDBAdmin() Then
                    Dim accessList As New TeamsList("")
                    accessList.ShowDialog()
                    drDataRow("AccessList") = accessList.AccessList
                    accessList.Dispose()
                Else
                    drDataRow("AccessList") = TeamAccessRules.TeamCode
                End If
            End If
            drDataRow.EndEdit()


            bNew = True


            DataSource.CreateLog(2, sCompanyId, "Entered", "", 1, DateTime.Now, "")
            DataSource.ActiveObject = sCompanyId
            DataSource.ActiveCompany = sCompanyId
            DataSource = Application.ActiveDocument.DataObject
            DataSource.ParentObject = Me


        Catch exp As Exception
            MessageBox.Show(exp.ToString)
        End Try

    End Sub
#End Region

#Region "Initialisation"
    ''' <summary>
    ''' Builds the controller and the child forms, each shown as a borderless, filling,
    ''' non-top-level form inside an Outlook panel. The controller must exist before BranchExplorer,
    ''' which is built with it. The panel for the middle pane is then switched by bringing one of
    ''' these forms to the front.
    ''' </summary>
    Private Sub DockingPanel()
        Try
            Controller = New CompanyController(Me)
            Explorer = New BranchExplorer(Controller)
            With Explorer
                .TopLevel = False
                .FormBorderStyle = FormBorderStyle.None
                .Dock = DockStyle.Fill
                .Show()
            End With
            OutlookPanelEx1.Controls.Add(Explorer)

            companyForm = New CompanyPanel
            With companyForm
                .TopLevel = False
                .FormBorderStyle = FormBorderStyle.None
                .Dock = DockStyle.Fill
                .Show()
            End With
            ' These child forms are later found by name through
            ' OutlookPanelEx2.Controls("CompanyPanel"), ("DalroNor") and ("VacancySummary").
            ' Their names must keep matching those strings.
            OutlookPanelEx2.Controls.Add(companyForm)

            ' The map button is removed from the contact panel. CoPeopleClosed clears coPeople
            ' when the contact details close, and CloseDown checks for Nothing before it unhooks
            ' that form.
            coPeople = New DalroNor()
            coPeople.RemoveMapButton()
            AddHandler coPeople.ContactDetailsClosed, AddressOf CoPeopleClosed
            With coPeople
                .TopLevel = False
                .FormBorderStyle = FormBorderStyle.None
                .Dock = DockStyle.Fill
                .Show()
            End With
            OutlookPanelEx2.Controls.Add(coPeople)
            DataSource.ClearContact()

            VacancyForm = New VacancySummary()
            VacancyForm.Tag = Me
            With VacancyForm
                .TopLevel = False
                .FormBorderStyle = FormBorderStyle.None
                .Dock = DockStyle.Fill
                .Show()
            End With
            OutlookPanelEx2.Controls.Add(VacancyForm)

            notesTextBox = New CompanyBanner()
            With notesTextBox
                .TopLevel = False
                .FormBorderStyle = FormBorderStyle.None
                .Dock = DockStyle.Fill
                .Show()
            End With

            OutlookPanelEx3.Controls.Add(notesTextBox)

            OutlookPanelEx2.Controls("CompanyPanel").BringToFront()
        Catch exp As Exception
            MessageBox.Show(exp.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' A drag from the explorer brings the OrgChart tab forward.
    ''' </summary>
    Private Sub OnDragItem(ByVal dragEnum As Integer, ByVal Id As String)
        TabControl1.TabPages.Item("OrgChart").Selected = True
    End Sub

#Region "Loading Tabs"

    ''' <summary>
    ''' After this runs, coPeople is Nothing. Code that uses coPeople, such as NextCompany calling
    ''' Suspend, then has nothing to call.
    ''' </summary>
    Private Sub CoPeopleClosed()
        coPeople = Nothing
    End Sub

    ''' <summary>
    ''' Creates the Internet tab once with a browser bound to DataSource, its pull-down set for this
    ''' company and the company's URL. When the companies table has CareersPageURL, that value is
    ''' passed in and OnCareersPage saves later changes. Then it navigates to the company's WebSite.
    ''' </summary>
    Private Sub ShowWebSite()
        Try
            If TabControl1.TabPages.Contains(TabControl1.TabPages.Item("Internet")) = False Then
                web = New Browser(DataSource)
                web.ShowPullDown(sCompanyId)
                web.CompanyURL(drCompany("WebSite").ToString)
                If DataSource.CompaniesTable.Columns.Contains("CareersPageURL") Then
                    web.CompanyCareers(drCompany("CareersPageURL").ToString)
                    AddHandler web.CompanyCareersURL, AddressOf OnCareersPage
                End If
                WebTab = New Crownwood.DotNetMagic.Controls.TabPage("Internet", web)
                TabControl1.TabPages.Add(WebTab)
            End If
            TabControl1.TabPages.Item("Internet").Selected = True
            web.Page(drCompany("WebSite"))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub OnCareersPage(ByVal url As String)
        drCompany("CareersPageURL") = url
        drCompany.EndEdit()
        Application.ShowStatus(Me, "Company careers page saved")

    End Sub

    ''' <summary>
    ''' Adds the fixed tab pages in display order. The titles matter because other methods find
    ''' pages by title: "Employees" in OnOpenContact, "Vacancies" in OnOpenVacancy and OnNewVacancy,
    ''' "OrgChart" in OnDragItem, and any of them through CompanyTabOnLoad. The Blacklist and
    ''' Teachers pages are added only when ShowBlacklist or IsNorveRen is set.
    ''' </summary>
    Private Sub LoadTabs()
        Try
            AboutText = New ContactNotes("Companies", sCompanyId)

            AboutPage = New Crownwood.DotNetMagic.Controls.TabPage("About", AboutText)
            TabControl1.TabPages.Add(AboutPage)

            CompanyLog = New LogPanel(3)
            LogPage = New Crownwood.DotNetMagic.Controls.TabPage("Company Log", CompanyLog)
            TabControl1.TabPages.Add(LogPage)
            LogPage.BorderStyle = BorderStyle.Fixed3D
            coBody = New CompanyBody2()

            coBody.Tag = Me

            BodyPage = New Crownwood.DotNetMagic.Controls.TabPage("Employees", coBody)
            TabControl1.TabPages.Add(BodyPage)

            Interviews = New InterviewsTab(ItemEnum.Company)
            InterviewPage = New Crownwood.DotNetMagic.Controls.TabPage("Interviews", Interviews)
            TabControl1.TabPages.Add(InterviewPage)

            Vacs = New CompanyVacancies()
            Vacs.Tag = Me
            VacsPage = New Crownwood.DotNetMagic.Controls.TabPage("Vacancies", Vacs)
            TabControl1.TabPages.Add(VacsPage)

            addressesInfo = New C2Addresses3(Me)
            addressesTab = TabControl1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Addresses", addressesInfo))
            addressesTab.BorderStyle = BorderStyle.None

            attachments = New V2Attachment
            attachmentsTab = TabControl1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Attachments", attachments))
            AddHandler attachments.ShowFile, AddressOf OnShowFile

            OrgChart1 = New OrgChart
            orgChartTab = TabControl1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("OrgChart", OrgChart1))

            placements = New CompanyPlacements()
            placementsTab = TabControl1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Placements", placements))

            If DirectCast(Application.Settings, Settings).ShowBlacklist Then
                blackList = New CompanyBlacklist
                blackListTab = TabControl1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Blacklist", blackList))
            End If

            If DirectCast(Application.Settings, Settings).IsNorveRen Then
                operatives = New OperativesList()
                operativesTab = TabControl1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage("Teachers", operatives))
            End If

        Catch exp As Exception
            MessageBox.Show(exp.ToString)
        End Try
    End Sub

#End Region

#End Region

#Region "Public Ops"

#Region "Deleting company"
    ''' <summary>
    ''' A company that has already been saved needs AllowDelete on the user record; a row added in
    ''' this session can be dropped without it. After the user confirms, a saved company is logged,
    ''' journalled, and has ",X" added to its AccessList on the server (an empty list becomes "X",
    ''' and "T1" becomes "T1,X"). Then the form closes down and the application deletes the item.
    ''' </summary>
    Private Sub DeleteCo(ByVal companyId As String)
        Dim drCompany As DataRow

        drCompany = DataSource.CompaniesTable.Rows.Find(companyId)
        If drCompany Is Nothing = False Then
            If drCompany.RowState <> DataRowState.Added Then
                If Not CType(Application.Factory.GetUserRecord(), DataRow)("AllowDelete") Then
                    MessageBox.Show("You do not have permission to delete this Company")
                    Exit Sub
                End If
            End If
            If MessageBox.Show("Are you sure you want to delete the company " + drCompany("CompanyName") + " ?", "Delete Company" _
            , MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                Try
                    Dim iID As RSObjectModel.RSItemArgs
                    bDelete = True
                    If drCompany.RowState <> DataRowState.Added Then
                        DataSource.CreateLog(2, companyId, "Company Deleted", "", 1, DateTime.Now, "")
                        DataSource.InsertJournalEntry(ItemEnum.CompanyDeleted, companyId, "", drCompany("CompanyName").ToString)

                        Dim accessList As String
                        If String.IsNullOrEmpty(drCompany("AccessList").ToString) Then
                            accessList = "X"
                        Else
                            accessList = drCompany("AccessList").ToString + ",X"
                        End If
                        RRdata.DataSave.SQLNonQuery(String.Format("Update Companies Set Accesslist='{0}' Where CompanyId='{1}'", SqlText(accessList), SqlText(companyId)))

                    End If

                    iID = New RSObjectModel.RSItemArgs(drCompany("CompanyName").ToString, "Companies", companyId, 0)
                    ' CloseDown runs before Application.Delete and Close, so the handlers are gone
                    ' and DataSource is released by the time the item is removed.
                    CloseDown()
                    RSObjectModel.Application.Delete(Me, iID)
                    Me.Close()
                Catch exp As Exception
                    MessageBox.Show("Error in deleting company " + exp.ToString)
                End Try

            End If
        End If
    End Sub
#End Region

#Region "New Companion"
    ''' <summary>
    ''' Needs a company name. The steps are: create the contact row, copy this company's skills,
    ''' fill the address from the company's Main address or else its first address, copy Location
    ''' and Sublocation, apply team access, save the Contacts table and open the contact. AskForName
    ''' runs in its own Try so its errors are reported separately.
    ''' </summary>
    Private Sub NewClient(ByVal companyId As String)
        Application.ShowStatus(Me, "Ready")
        If sCompanyName = "" Then
            MessageBox.Show("Enter Company name before creating a Client")
            Exit Sub
        End If
        Dim drNewClient As DataRow = Nothing
        Try
            drNewClient = GetNewContact("Client", companyId)
            InheritSkills(drNewClient(0)) 'performed for both created skills via companyform or manually

            ' Addresses are linked to their owner by ContactId, so here the company key selects
            ' the company's own addresses.
            Dim drAddress() As DataRow = dsData.Tables("Addresses").Select(
            String.Format("ContactId = '{0}' AND Department = 'Main'", companyId))

            If drAddress.Length = 0 Then
                drAddress = dsData.Tables("Addresses").Select(
                String.Format("ContactId = '{0}' ", companyId))
            End If
            If Not drAddress.Length = 0 Then
                drNewClient("Address1") = drAddress(0)("Address1").ToString
                drNewClient("Address2") = drAddress(0)("Address2").ToString
                drNewClient("Address3") = drAddress(0)("Address3").ToString
                drNewClient("City") = drAddress(0)("City").ToString
                drNewClient("County") = drAddress(0)("County").ToString
                drNewClient("Country") = drAddress(0)("Country").ToString
                drNewClient("PostCode") = drAddress(0)("PostCode").ToString
                ' ContactStatus is set only when an address was found.
                drNewClient("ContactStatus") = DirectCast(Application.Settings, Settings).NewClientStatus
            End If

            ' Location and Sublocation come from the form's own company row even when companyId
            ' names a branch.
            drNewClient("Location") = drCompany("Location").ToString
            If DataSource.CompaniesTable.Columns.Contains("Sublocation") Then
                drNewClient("Sublocation") = drCompany("Sublocation").ToString
            End If

            If DirectCast(Application.Settings, Settings).ApplyTeamRules Then
                If DirectCast(Application.Settings, Settings).IsAdministrator() Or DirectCast(Application.Settings, Settings).IsDBAdmin() Then
                    Dim accessList As New TeamsList("")
                    accessList.ShowDialog()
                    drNewClient("AccessList") = accessList.AccessList
                    accessList.Dispose()
                Else
                    drNewClient("AccessList") = TeamAccessRules.TeamCode
                End If
            End If

            ' Contacts is saved to the server before the name dialog, which is why OnNameCancelled
            ' has to delete the row there.
            DataSource.SaveTable("Contacts")
            DataSource.OpenContact(drNewClient(0).ToString)

        Catch exp As Exception
            MessageBox.Show("Error - Company/New Client/Address Table " + exp.ToString)
        Finally
            If drNewClient IsNot Nothing Then drNewClient.EndEdit()
        End Try

        Try
            AskForName()

        Catch exp As Exception
            MessageBox.Show("Error - Company/New Client/Getting Name " + exp.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Copies each SkillInstances row of this form's company to the new contact Id, with a fresh
    ''' string key, the same values in columns 2 and 3, and the current user in column 5. A company
    ''' with three skills gives the contact three new rows. Nothing happens when
    ''' ClientInheritsSkills is off or the company has no skills.
    ''' </summary>
    Private Sub InheritSkills(ByVal Id As String)
        If DirectCast(Application.Settings, Settings).ClientInheritsSkills = False Then Exit Sub
        Dim dtSkillInstances As DataTable = dsData.Tables("SkillInstances")

        Dim drFound() As DataRow = dtSkillInstances.Select(String.Format("ObjectId = '{0}'", sCompanyId))
        If drFound.Length = 0 Then Exit Sub

        Dim drNew As DataRow
        For Each dr As DataRow In drFound
            drNew = dtSkillInstances.NewRow
            drNew(0) = DirectCast(Application.Factory, Factory).GetStringKey

            drNew(1) = Id
            drNew(2) = dr(2)
            drNew(3) = dr(3)
            drNew(5) = RRdata.userId
            drNew.EndEdit()

            dtSkillInstances.Rows.Add(drNew)

        Next
    End Sub

    ''' <summary>
    ''' Shows the ContactName dialog for the client just created. OK completes the client in
    ''' NameChange; any other result deletes the new contact from the server.
    ''' </summary>
    Private Sub AskForName()
        FullName = New ContactName(sNewClientId)
        Dim dRes As DialogResult = FullName.ShowDialog
        FullName.Dispose()
        If dRes = DialogResult.OK Then

            NameChange()
        Else
            OnNameCancelled(sNewClientId)
        End If

    End Sub

    ''' <summary>
    ''' Resolves companyId in CompaniesTable and otherwise in the BranchCompanies table, and stops
    ''' if neither has it. The key is stored in selectedCompanyId. It then subscribes to tab display
    ''' and opens a blank Contact2 document named "New CandFromCompany", which OnShowTab fills once
    ''' its tab appears.
    ''' </summary>
    Private Sub NewCandidate(ByVal companyId As String)

        Dim dr As DataRow
        Dim drs() As DataRow

        Application.ShowStatus(Me, "Ready")
        If sCompanyName = "" Then
            MessageBox.Show("Enter Company name before creating a Candidate")
            Exit Sub
        End If
        dr = DataSource.CompaniesTable.Rows.Find(companyId)
        If dr Is Nothing Then
            drs = DataSource.GetDataSet.Tables("BranchCompanies").Select(String.Format("CompanyId = '{0}'", companyId))
            If drs.Length = 0 Then Exit Sub
            dr = drs(0)
        End If

        selectedCompanyId = companyId

        AddHandler Application.Tabs.OnItemShow, AddressOf OnShowTab
        Dim iID As RSObjectModel.RSItemArgs = DirectCast(DisplayForms.ShowForm(GetType(Contact2), "New CandFromCompany", "", ObjectType.Candidate), RSObjectModel.RSItemArgs)


    End Sub

    ''' <summary>
    ''' Reacts only to the tab whose document name starts with "New CandFromCompany" and then
    ''' unsubscribes, so it handles a single candidate. It fills the first Contacts row of that
    ''' document's own dataset with the company's name, location, sector, phone, restriction and
    ''' access. When the company is only a branch, just the branch name is used. The address is then
    ''' copied, the panel refreshed and the two data objects linked.
    ''' </summary>
    Private Sub OnShowTab(ByVal item As RSObjectModel.ItemBase, ByVal e As System.EventArgs)
        Dim Doc As RSObjectModel.Document = DirectCast(item, RSObjectModel.Tab).Document
        If Not Doc.Name.StartsWith("New CandFromCompany") Then Exit Sub
        RemoveHandler Application.Tabs.OnItemShow, AddressOf OnShowTab

        Dim drNewCandidate As DataRow
        Dim ds As DataSet

        Dim bedo As BusinessComponent = DirectCast(Doc.DataObject, BusinessComponent)

        ds = bedo.GetDataSet
        drNewCandidate = ds.Tables("Contacts").Rows(0)


        drNewCandidate("CompanyId") = selectedCompanyId

        Dim drCompany As DataRow = DataSource.CompaniesTable.Rows.Find(selectedCompanyId)
        If drCompany Is Nothing = False Then
            drNewCandidate("Company") = drCompany("CompanyName").ToString
            drNewCandidate("Location") = drCompany("Location").ToString
            drNewCandidate("Sector") = drCompany("Sector").ToString
            ' WorkTel gets the number with spaces removed, so "0123 456 789" becomes "0123456789";
            ' TelTemplate keeps the original text.
            drNewCandidate("WorkTel") = drCompany("TelNo").ToString.Trim().Replace(" ", "")
            drNewCandidate("TelTemplate") = drCompany("TelNo").ToString


            drNewCandidate("Type") = "Candidate"

            ' A null Restricted value on the company row is first set to False there, and then
            ' copied to the candidate as a Boolean.
            If drCompany.IsNull("Restricted") Then
                drCompany("Restricted") = False
            End If
            ds.Tables("Contacts").Rows(0)("Restricted") = CBool(drCompany("Restricted"))

            If DataSource.ContactsTable.Columns.Contains("SubLocation") Then
                drNewCandidate("SubLocation") = drCompany("SubLocation").ToString
            End If
            If DirectCast(Application.Settings, Settings).ApplyTeamRules Then
                If DirectCast(Application.Settings, Settings).IsAdministrator() Or DirectCast(Application.Settings, Settings).IsDBAdmin() Then
                    Dim accessList As New TeamsList("")
                    accessList.ShowDialog()
                    drNewCandidate("AccessList") = accessList.AccessList
                    accessList.Dispose()

                Else
                    drNewCandidate("AccessList") = TeamAccessRules.TeamCode
                    drNewCandidate.EndEdit()
                End If
            End If
            bedo.SectorChanged(bedo.ActiveContact, drCompany("Sector").ToString)
        Else
            ' This looks in the new candidate document's BranchCompanies table, not in this form's
            ' dataset.
            Dim drs() As DataRow = ds.Tables("BranchCompanies").Select(String.Format("CompanyId = '{0}'", selectedCompanyId))
            If drs.Length = 0 Then
                Exit Sub
            End If
            drNewCandidate("Company") = drs(0)("CompanyName").ToString
            drNewCandidate.EndEdit()
        End If

        SetAddressIntoCandidate(selectedCompanyId, drNewCandidate)
        Doc.Inspector.PersonalPanel.SetAddress()
        bedo.CompanyBedo = DataSource
    End Sub

    ''' <summary>
    ''' Copies Country, County and City from the company's Main address, using the in-memory
    ''' Addresses table first and a server query only when it has no such row. When neither source
    ''' has a Main address the candidate is left unchanged.
    ''' </summary>
    Private Sub SetAddressIntoCandidate(ByVal companyId As String, ByRef dr As DataRow)

        Dim drs() As DataRow = dsData.Tables("Addresses").Select(String.Format("ContactId='{0}' and Department='Main'", companyId))
        If drs.Length > 0 Then
            dr("Country") = drs(0)("Country").ToString
            dr("County") = drs(0)("County").ToString
            dr("City") = drs(0)("City").ToString
            dr.EndEdit()
            Exit Sub
        End If
        Dim dt As DataTable = RRdata.DataServer.SQLQuery(
        String.Format("Select Country, County, City From Addresses Where Department='Main' AND ContactId='{0}'", SqlText(companyId)))

        If dt.Rows.Count = 0 Then
            Exit Sub
        Else
            dr("Country") = dt.Rows(0)(0).ToString
            dr("County") = dt.Rows(0)(1).ToString
            dr("City") = dt.Rows(0)(2).ToString
            dr.EndEdit()
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Builds a new contact row linked to companyId and returns it, or returns Nothing when the
    ''' company is not in CompaniesTable or an error occurs. Column 1 is 1 for "Client" and 2
    ''' otherwise. Clients take the company's website, its newsletter default and, when
    ''' InheritCompanyUsername is set, the company owner as Username. sNewClientId is cleared first
    ''' and then set to the new key.
    ''' </summary>
    Private Function GetNewContact(ByVal type As String, ByVal companyId As String) As DataRow
        Dim drCompany As DataRow
        Dim dr As DataRow

        Try
            sNewClientId = Nothing
            drCompany = DataSource.CompaniesTable.Rows.Find(companyId)
            If drCompany Is Nothing Then Return Nothing
            dr = DataSource.GetNewContact
            dr.BeginEdit()
            ' ClearNulls fills empty string, Boolean and Int32 columns so the copies below and
            ' later writes do not meet DBNull.
            ClearNulls(dr)

            sNewClientId = dr(0)
            dr(1) = 2
            dr("Username") = Application.LoginName
            If type = "Client" Then
                dr(1) = 1
                dr("WebSite") = drCompany("WebSite").ToString
                If DirectCast(Application.Settings, Settings).InheritCompanyUsername = True Then
                    dr("Username") = drCompany("Owner").ToString

                End If
                dr("Newsletter") = DirectCast(Application.Settings, Settings).ClientNewsletter
            Else
                dr("Newsletter") = DirectCast(Application.Settings, Settings).CandidateNewsletter
            End If
            dr("Company") = drCompany("CompanyName").ToString
            dr("Type") = type
            dr("Sector") = drCompany("Sector").ToString
            dr("Segment") = ""
            dr("AgreedToEmail") = False
            dr("WebSite") = drCompany("WebSite").ToString
            ' Phone fields are cut to 25 characters after spaces are stripped.
            dr("WorkTel") = StringLimit(drCompany("TelNo").ToString.Trim().Replace(" ", ""), 25)
            dr("TelTemplate") = StringLimit(drCompany("TelNo").ToString, 25)
            dr("CompanyId") = companyId
            dr("HasSkills") = False
            dr("Check1") = False
            dr("Check2") = False
            ' DateEmailed gets a fixed early date instead of staying null.
            dr("DateEmailed") = Date.Parse("2000-01-01")
            dr("Location") = drCompany("Location").ToString
            If DataSource.ContactsTable.Columns.Contains("SubLocation") Then
                dr("SubLocation") = drCompany("SubLocation").ToString
            End If

            dr.EndEdit()

            DataSource.CreateLog(0, sNewClientId, "Entered", "", 1, DateTime.Now, "")
            Return dr


        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service Unavailable")

        Catch exp As Exception
            MessageBox.Show(exp.ToString)
        End Try
        Return Nothing

    End Function
    ''' <summary>
    ''' Returns the first len characters of str. A 30-character string with len 25 keeps its first
    ''' 25; an empty string, or one no longer than len, comes back unchanged.
    ''' </summary>
    Private Function StringLimit(ByVal str As String, ByVal len As Integer) As String
        If str = "" Then
            Return ""
        End If
        If str.Length <= len Then
            Return str
        Else
            Return str.Substring(0, len)
        End If
    End Function

    ''' <summary>
    ''' Doubles each single quote for use inside a quoted SQL literal, so "it's" becomes "it''s".
    ''' Nothing is passed through as Nothing.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Deletes the contact row from the server by key, with the wait cursor shown until it ends.
    ''' </summary>
    Private Sub OnNameCancelled(ByVal clientId As String)

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            RRdata.DataSave.SQLNonQuery(String.Format("Delete From Contacts Where ContactId='{0}'", SqlText(clientId)))

        Catch exp As Exception
            MessageBox.Show(exp.ToString)
        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Refreshes the views, finds the new client, switches to the Employees tab, selects the
    ''' contact and restarts the load timer. The journal entry type is 13 plus the contact's
    ''' descriptor, so a client (1) is logged as 14 and a candidate (2) as 15.
    ''' </summary>
    Private Sub NameChange()
        Dim iPos As Integer

        Try
            DataSource.ReShow()
            Dim drClient As DataRow = (dsData.Tables.Item("Contacts").Rows.Find(sNewClientId))
            If drClient Is Nothing Then Exit Sub
            TabControl1.TabPages(BodyPage.Title).Selected = True
            DataSource.ContactClicked(sNewClientId)
            DataSource.LoadTime = DateTime.Now
            iPos = 13
            iPos = iPos + drClient(1)
            DataSource.AddJournalEntry(iPos, sNewClientId, drClient("DisplayName").ToString, sCompanyName.ToString)
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show(sNoDataService + " - cannot save new contact")

        Catch exp As Exception
            MessageBox.Show(exp.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Only closing the Internet tab is handled. The page is removed and the browser shut down and
    ''' cleared, so the next map, website or file request builds a new one.
    ''' </summary>
    Private Sub TabControl1_ClosePressed(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.ClosePressed
        Try
            If sender.SelectedTab.title = "Internet" Then
                TabControl1.TabPages.Remove(WebTab)
                web.CloseDown()
                web = Nothing
            End If
        Catch
            'do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Each tab change is reported to DataSource by title. Some titles also switch the panel and
    ''' icon in the middle pane.
    ''' </summary>
    Private Sub TabControl1_SelectionChanged(ByVal sender As Crownwood.DotNetMagic.Controls.TabControl, ByVal oldPage As Crownwood.DotNetMagic.Controls.TabPage, ByVal newPage As Crownwood.DotNetMagic.Controls.TabPage) Handles TabControl1.SelectionChanged

        Try
            Dim tabName As String

            If TabControl1.SelectedTab Is Nothing Then Return

            DataSource.CompanyTabSelected(TabControl1.SelectedTab.Title)

            tabName = TabControl1.SelectedTab.Title

            Select Case tabName
                Case "Clients"
                    OutlookPanelEx2.Icon = My.Resources.Resources.Client16
                    OutlookPanelEx2.Controls("DalroNor").BringToFront()
                Case "Vacancies"
                    OutlookPanelEx2.Icon = My.Resources.Resources.vacancy16

                    OutlookPanelEx2.Controls("VacancySummary").BringToFront()
            End Select
        Catch exp As Exception
            MessageBox.Show(exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Switching to another company saves the current one and then reloads the form in place: the
    ''' dataset is cleared, the new company's set is fetched and merged, the result accepted, and
    ''' PopulateForm runs again. A key equal to the current one is ignored.
    ''' </summary>
    Private Sub NextCompany(ByVal ID As String)

        If ID <> sCompanyId Then
            Try
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                DataSource.EndEdits()
                drCompany.EndEdit()

                DataSource.Save()
                coPeople.Suspend()
                dsData.Clear()
                ' Merging into the existing dsData keeps the same DataSet object, which DataSource
                ' and the child views already hold.
                Dim dsNew As DataSet = DataServer.GetCompanySet(ID, sLogInName)

                dsData.Merge(dsNew, False)
                dsData.AcceptChanges()
                dsNew.Dispose()
                sCompanyId = ID
                PopulateForm()

            Catch ex As Net.Sockets.SocketException
                MessageBox.Show(sNoDataService + " - cannot save data")

            Catch exp As Exception
                MessageBox.Show(ID.ToString + "  " + exp.ToString)
            Finally
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Nothing ends search mode and clears the explorer's scroll list; a results object turns
    ''' search mode on and passes it to the explorer.
    ''' </summary>
    Public Sub SearchObject(ByVal Addr As SearchResults2)
        Try
            If Addr Is Nothing Then
                Explorer.ShowScroll(Nothing)
                bSearchMode = False
            Else
                objSearcher = Addr
                bSearchMode = True
                Explorer.ShowScroll(Addr)
            End If

        Catch exp As Exception
            MessageBox.Show(exp.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces DBNull in string, Boolean and Int32 columns with "", False and 0. IsMaleGender and
    ''' IsHomeAddress are skipped, so they stay null, and columns of other types are left as they
    ''' are.
    ''' </summary>
    Private Sub ClearNulls(ByRef dr As DataRow)
        Dim dc As DataColumn
        For Each dc In dr.Table.Columns
            If dc.ColumnName = "IsMaleGender" Or dc.ColumnName = "IsHomeAddress" Then
                Continue For
            End If
            Select Case dc.DataType.ToString
                Case "System.String"
                    If dr.IsNull(dc.ColumnName) Then dr(dc.ColumnName) = ""
                Case "System.Boolean"
                    If dr.IsNull(dc.ColumnName) Then dr(dc.ColumnName) = False
                Case "System.Int32"
                    If dr.IsNull(dc.ColumnName) Then dr(dc.ColumnName) = 0

            End Select
        Next

        dr.EndEdit()
    End Sub

    ''' <summary>
    ''' Saves the current tab title as the tab PopulateForm selects on the next load.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Application.Settings.CompanyTabOnLoad = TabControl1.SelectedTab.Title
    End Sub
    ''' <summary>
    ''' Attachments open in the Internet tab. A browser created here has no company pull-down or
    ''' careers handler, unlike the one from ShowWebSite.
    ''' </summary>
    Private Sub OnShowFile(ByVal fileRef As String)
        Try
            If TabControl1.TabPages.Contains(TabControl1.TabPages.Item("Internet")) = False Then
                web = New Browser(DataSource)

                WebTab = New Crownwood.DotNetMagic.Controls.TabPage("Internet", web)
                TabControl1.TabPages.Add(WebTab)
            End If
            TabControl1.TabPages.Item("Internet").Selected = True
            web.Page(fileRef)
        Catch
            'ignore
        End Try
    End Sub

    ''' <summary>
    ''' Commits pending edits on the company panel and the company row so they show in the dataset's
    ''' change state.
    ''' </summary>
    Public Sub EndEdit()
        companyForm.EndEdit()
        drCompany.EndEdit()
    End Sub

    ''' <summary>
    ''' Returns True when the form may close and False to keep it open. A user whose UserStatus is
    ''' 4, when CanGuestSaveChanges is off, closes without saving. A blank company name blocks
    ''' closing. An unsaved change set is then saved, discarded or kept according to the prompt;
    ''' without QueryOnClose the answer is taken as Yes. Each path that returns True calls CloseDown
    ''' first.
    ''' </summary>
    Public Function CloseQuery() As Boolean
        Dim iRes As DialogResult
        Dim drUser As DataRow

        Try
            DataSource.EndEdits()
            drUser = RRdata.dtUsers.Rows.Find(RRdata.userId)
            If drUser.IsNull("UserStatus") Then
                drUser("UserStatus") = 0
                drUser.EndEdit()
            ElseIf CInt(drUser("UserStatus")) = 4 And DirectCast(Application.Settings, Settings).CanGuestSaveChanges = False Then
                Application.ShowStatus(Me, "Changes cannot be saved for Guest user !")
                CloseDown()
                Return True
            End If
            If String.IsNullOrEmpty(drCompany("CompanyName").ToString) Then
                MessageBox.Show("Company name blank - please enter a name")
                Return False
            End If

            ' Nulls become zero first so the comparisons below do not fail on DBNull. Geocoding
            ' runs only when the postcode is set and both Latitude and GridNorth are still zero.
            If drCompany.IsNull("Latitude") Then drCompany("Latitude") = 0.0
            If drCompany.IsNull("GridNorth") Then drCompany("GridNorth") = 0
            If drCompany("Latitude") = 0.0 And Not String.IsNullOrEmpty(drCompany("Postcode").ToString) And drCompany("GridNorth") = 0 Then
                Dim latLong As New GetLatLong
                Dim geoValues As GeoData = latLong.GetGeoValues(drCompany("Postcode").ToString)
                If geoValues IsNot Nothing Then
                    drCompany("Latitude") = geoValues.Latitude
                    drCompany("Longitude") = geoValues.Longitude
                    drCompany("GridEast") = geoValues.GridEast
                    drCompany("GridNorth") = geoValues.GridNorth
                    drCompany.EndEdit()
                End If
            End If

            If Not dsData.HasChanges Then
                CloseDown()
                Return True
            Else
                iRes = DialogResult.Yes
                If Application.Settings.QueryOnClose() Then
                    iRes = MessageBox.Show("Do you want to save changes to " + drCompany("CompanyName").ToString + " ?",
                                           "Close Company", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                End If

                Select Case iRes
                    Case DialogResult.Yes
                        If MandatoryTree Is Nothing Then MandatoryTree = New MandatoryFields(DataSource)

                        ' Unlike OnSaveData, the mandatory checks run before BeforeSaving here. A
                        ' result of 1 keeps the form open without opening the Mandatory Fields
                        ' page, and 2 opens it.
                        Select Case MandatoryTree.PerformMandatoryChecks()
                            Case 1 'first mandatory check has failed
                                Return False
                            Case 2
                                If mandatoryTab Is Nothing Then
                                    mandatoryTab = New Crownwood.DotNetMagic.Controls.TabPage("Mandatory Fields", MandatoryTree)
                                    TabControl1.TabPages.Add(mandatoryTab)
                                End If
                                TabControl1.TabPages.Item("Mandatory Fields").Selected = True
                                Return False
                        End Select


                        If BeforeSaving() = False Then Return False

                        If DataSource.CompaniesTable.Columns.Contains("LastUser") Then drCompany("LastUser") = RRdata.userId

                        drCompany.EndEdit()
                        DataSource.SaveChanges()
                        CloseDown()
                        Return True

                    Case DialogResult.No
                        CloseDown()
                        Return True
                    Case DialogResult.Cancel
                        Return False
                End Select

            End If

        Catch exp As Exception
            MessageBox.Show(exp.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Prepares data for saving and returns False to stop the save. Non-administrators need company
    ''' skills on a new company when MandatoryCompanySkills is set, and enough skills on each added
    ''' contact. It writes journal entries for a new company and for new vacancies, plus two logs
    ''' per new vacancy. Last, it sets HasSkills on each company row that is not deleted.
    ''' </summary>
    Private Function BeforeSaving() As Boolean

        Try
            If bNew And DirectCast(Application.Settings, Settings).MandatoryCompanySkills AndAlso Not DirectCast(Application.Settings, Settings).IsAdministrator() Then
                If dsData.Tables("SkillInstances").Rows.Count = 0 Then
                    MessageBox.Show("You must enter company skills before saving", "Close Company", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            End If
            If Not DirectCast(Application.Settings, Settings).IsAdministrator() Then
                For Each dr As DataRow In DataSource.ContactsTable.Rows
                    If dr.RowState = DataRowState.Added Then
                        If SkillsCountCheck(dr(0).ToString, CInt(dr(1)), dr("DisplayName").ToString) = False Then
                            Return False
                        End If
                    End If
                Next
            End If

            If bNew Then DataSource.AddJournalEntry(ItemEnum.CompanyNew, drCompany(0).ToString, "", drCompany("CompanyName").ToString)

            For Each dr As DataRow In dsData.Tables("Vacancies").Rows
                If dr.RowState = DataRowState.Added Then

                    Dim drJournal As DataRow = DataSource.AddJournalEntry(ItemEnum.VacancyNew, dr(0).ToString, dr("JobTitle").ToString, dr("Company").ToString)
                    drJournal("Value") = dr("VacancyId").ToString
                    drJournal.EndEdit()

                    DataSource.CreateLog(0, dr("ContactId").ToString, "New Vacancy created - " + dr("JobTitle").ToString + " at " + dr("Company").ToString, "", 1, DateTime.Now, dr("CompanyId").ToString)
                    DataSource.CreateLog(2, dr("CompanyId").ToString, "New Vacancy created for " + dr("JobTitle").ToString, "", 1, DateTime.Now, dr("CompanyId").ToString)
                End If
            Next

            Dim dtSkillInstances As DataTable = dsData.Tables("SkillInstances")

            For Each drCo As DataRow In DataSource.CompaniesTable.Rows
                If drCo.RowState <> DataRowState.Deleted Then
                    If drCo.IsNull("HasSkills") Then
                        drCo("HasSkills") = False
                    End If

                    ' Only current rows count, so skill instances deleted in this session do not
                    ' keep HasSkills True. The flag is written only when it differs, so unchanged
                    ' companies stay unmodified.
                    Dim arr() As DataRow = dtSkillInstances.
                           Select(String.Format("ObjectId = '{0}'", drCo(0)), Nothing, DataViewRowState.CurrentRows)
                    If arr.Length = 0 Then
                        If drCo("HasSkills") Then
                            drCo("HasSkills") = False
                        End If
                    Else
                        If Not drCo("HasSkills") Then
                            drCo("HasSkills") = True
                        End If
                    End If

                End If
            Next

        Catch exp As Exception
            MessageBox.Show(exp.ToString)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Column 1 of the contact decides the minimum: 1 uses ClientMandatorySkillsCount and 2 uses
    ''' CandidateMandatorySkillsCount, and a minimum of 0 always passes. With a minimum of 3, a new
    ''' contact with 2 skill instances gets a warning and False. Any other descriptor shows an error
    ''' and passes.
    ''' </summary>
    Private Function SkillsCountCheck(ByVal ContactId As String, ByVal descrip As Integer, ByVal name As String) As Boolean
        Dim iMinSkill As Integer


        Select Case descrip
            Case 1
                iMinSkill = DirectCast(Application.Settings, Settings).ClientMandatorySkillsCount
                If iMinSkill = 0 Then Return True
            Case 2
                iMinSkill = DirectCast(Application.Settings, Settings).CandidateMandatorySkillsCount
                If iMinSkill = 0 Then Return True
            Case Else
                MessageBox.Show("Error in skills check")
                Return True

        End Select
        If dsData.Tables("SkillInstances").Select(String.Format("ObjectId = '{0}'", ContactId)).Length < iMinSkill Then
            MessageBox.Show("Please enter a minimum of " + iMinSkill.ToString + " key skills for new Contact " + name, "Key Skills",
            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Tears the form down once it is closing or deleted: the activity is recorded, edits are
    ''' cleared, handlers are removed, the workers are disposed, all tab pages are removed and
    ''' disposed from last to first, the panels are emptied, and DataSource is closed, cleaned of
    ''' temp files and disposed. DataSource and TabControl1 are Nothing afterwards, so no other
    ''' method may run after this.
    ''' </summary>
    Private Sub CloseDown()
        Try

            If UserActivityRecording Then
                ActivityObject.CreateUserActivity(6, 0, sCompanyId)
            End If
            DataSource.ClearEditList()

            If Not web Is Nothing Then
                RemoveHandler web.CompanyCareersURL, AddressOf OnCareersPage
            End If
            RemoveHandler Application.OnSetStyle, AddressOf Me.OnUIStyleSelected
            RemoveHandler Explorer.ShowDataTables, AddressOf OnShowDataTables
            RemoveHandler Explorer.NewCandidate, AddressOf NewCandidate
            RemoveHandler Explorer.NextCompany, AddressOf NextCompany
            RemoveHandler Explorer.DeleteCompany, AddressOf DeleteCo
            RemoveHandler Explorer.SaveData, AddressOf OnSaveData
            RemoveHandler Explorer.ShowForm, AddressOf OnShowForm
            RemoveHandler Explorer.NewVacancy, AddressOf OnNewVacancy
            RemoveHandler Explorer.NewClient, AddressOf NewClient
            RemoveHandler Explorer.DragItem, AddressOf OnDragItem

            RemoveHandler companyForm.ShowWebSite, AddressOf ShowWebSite
            RemoveHandler companyForm.CompanyNameEntered, AddressOf OnCompanyNameEntered
            RemoveHandler companyForm.CompanyAddressEntered, AddressOf OnAddressEntered
            RemoveHandler companyForm.ShowMap, AddressOf OnShowMap
            RemoveHandler VacancyForm.ClientAssignedToVacancy, AddressOf ResetTree
            RemoveHandler VacancyForm.PositionEntered, AddressOf ResetTree
            If coPeople IsNot Nothing Then RemoveHandler coPeople.ContactNameChanged, AddressOf ResetTree
            RemoveHandler DataSource.OnOpenContact, AddressOf OnOpenContact
            RemoveHandler DataSource.OnOpenCompany, AddressOf OnOpenCompany
            RemoveHandler DataSource.OnOpenVacancy, AddressOf OnOpenVacancy
            RemoveHandler DataSource.OnCompanyClicked, AddressOf OnOpenCompany
            RemoveHandler DataSource.OnContactClicked, AddressOf OnOpenContact
            RemoveHandler DataSource.OnVacancyClicked, AddressOf OnOpenVacancy
            RemoveHandler DataSource.OnShowItem, AddressOf ShowItem


            If coPeople IsNot Nothing Then RemoveHandler coPeople.ContactDetailsClosed, AddressOf CoPeopleClosed
            RemoveHandler TabControl1.SelectionChanged, AddressOf TabControl1_SelectionChanged
            RemoveHandler TabControl1.ClosePressed, AddressOf TabControl1_ClosePressed
            RemoveHandler Me.SizeChanged, AddressOf Company2_SizeChanged

            If backThread IsNot Nothing Then
                RemoveHandler backThread.DoWork, AddressOf OnGetBranchCompanies
                RemoveHandler backThread.RunWorkerCompleted, AddressOf OnGotBranchCompanies
                backThread.Dispose()
            End If

            If backThreadLogs IsNot Nothing Then
                RemoveHandler backThreadLogs.DoWork, AddressOf OnGetClientLogs
                RemoveHandler backThreadLogs.RunWorkerCompleted, AddressOf OnGotClientLogs
                backThreadLogs.Dispose()
            End If

            ' The first page is selected before the pages are removed.
            TabControl1.TabPages.Item(TabControl1.TabPages(0).Title).Selected = True
            AboutPage = Nothing
            LogPage = Nothing
            BodyPage = Nothing
            InterviewPage = Nothing
            VacsPage = Nothing
            addressesTab = Nothing
            attachmentsTab = Nothing
            orgChartTab = Nothing
            placementsTab = Nothing
            operativesTab = Nothing
            blackListTab = Nothing
            blackList = Nothing
            operatives = Nothing
            customTab = Nothing

            ' Each page's Control is set to Nothing before the page is removed and disposed.
            While Not (TabControl1.TabPages.Count = 0)
                Dim coPage As Crownwood.DotNetMagic.Controls.TabPage = TabControl1.TabPages.Item(TabControl1.TabPages.Count - 1)
                coPage.Control = Nothing
                TabControl1.TabPages.Remove(coPage)
                coPage.Dispose()
            End While

            KryptonSplitContainer2.Panel2.Controls.Clear()
            OutlookPanelEx2.Controls.Clear()
            OutlookPanelEx1.Controls.Clear()
            OutlookPanelEx3.Controls.Clear()

            Controller = Nothing
            DataSource.CloseObjects()

            coPeople = Nothing
            Explorer = Nothing


            companyForm = Nothing
            VacancyForm = Nothing

            notesTextBox = Nothing
            AboutText = Nothing
            CompanyLog = Nothing

            web = Nothing
            coBody = Nothing
            Interviews = Nothing
            Vacs = Nothing
            addressesInfo = Nothing

            attachments = Nothing
            placements = Nothing
            OrgChart1 = Nothing

            DataSource.DeleteTempFiles()
            DataSource.ActiveObject = Nothing
            DataSource.Dispose()

            DataSource = Nothing

            If TabControl1 IsNot Nothing Then TabControl1.Dispose()

            TabControl1 = Nothing
        Catch exp As Exception
            MessageBox.Show(exp.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Linear search of the shared viewed-items list by item key.
    ''' </summary>
    Private Function FindInList(ByVal Id As String) As Boolean
        For Each ic As ViewedItem In alContacts
            If ic.ItemRef = Id Then
                Return True
            End If
        Next
        Return False
    End Function


    ''' <summary>
    ''' When the company banner is shown, its panel appears and the tab control is made 61 pixels
    ''' shorter to leave room for it, and then the resize layout is applied.
    ''' </summary>
    Private Sub Company2_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown

        If DirectCast(Application.Settings, Settings).ShowCompanyBanner Then
            Me.OutlookPanelEx3.Visible = True
            Me.TabControl1.Size = New Size(Me.TabControl1.Width, Me.TabControl1.Height - 61)
            Company2_SizeChanged(Me, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Runs on a worker thread; any exception goes to e.Error, which OnGotBranchCompanies checks.
    ''' </summary>
    Private Sub OnGetBranchCompanies(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        dtBranches = Application.DataService.DataServer.GetBranchList(sCompanyId)
    End Sub
    ''' <summary>
    ''' Merges the fetched branches, keeping local edits, and accepts them so they do not count as
    ''' changes. The views are then refreshed so the explorer shows the branches.
    ''' </summary>
    Private Sub OnGotBranchCompanies(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        Try
            If e.Cancelled Or Not e.Error Is Nothing Then Exit Sub

            If dtBranches Is Nothing Then Exit Sub
            If dtBranches.Rows.Count = 0 Then Exit Sub
            dsData.Merge(dtBranches, True, MissingSchemaAction.Ignore)
            dsData.Tables("BranchCompanies").AcceptChanges()
            DataSource.ReShow()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Applies a splitter distance of 275 and a middle-panel height of 265 whenever the form is
    ''' resized. Company2_Shown also calls it directly.
    ''' </summary>
    Private Sub Company2_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SizeChanged

        If OutlookPanelEx2.Width < 795 Then
            KryptonSplitContainer2.SplitterDistance = 275
            OutlookPanelEx2.Height = 265

        Else
            KryptonSplitContainer2.SplitterDistance = 275
            OutlookPanelEx2.Height = 265
        End If


    End Sub

End Class
