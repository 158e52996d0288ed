' Form1's start-up connects to the data server, lets the user retry or reconfigure until it
' succeeds, and passes the data services to RSObjectModel.Application. It then loads lookup
' tables, logs the user in and sets up diary, access, event, tab, add-in and logger state, each
' step relying on state set by earlier ones. It ends by showing the desktop and explorer 4.
' OnOpenItem builds a document for a contact, company or vacancy. OnDocumentAdded, hooked to the
' Documents add event, shows each added document.
Imports System.IO

' Form1's start-up: connects to the data server, loads the lookup tables, logs the user in and
' builds the workspace, in the order the existing Form1 methods need.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ' ShowForm indexes of the explorers
    Public Enum enumMainMenu
        Clients = 0
        Companies = 1
        Vacancies = 2
        LookupCVs = 3
        ''' <summary>
        ''' Indexes 4 and 5 have no names here, yet the load ends with ShowForm(4).
        ''' </summary>
        Candidates = 6
    End Enum

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        FormObj = Me
        RRdata.ConfigObject = New RSConfiguration()
        RRdata.ConfigObject.CheckConfig()
        If RRdata.ConfigObject.UseConnectTable Then
            Dim selector As New SelectConnection
            selector.ShowDialog()
            selector.Dispose()
        End If
        ' The loop runs until a connection succeeds. Retry tries again, Abort ends the process at
        ' once with End, and any other answer opens Configure2 and then ends.
        bConnected = ConnectToServer(New List(Of String))
        Do Until bConnected
            Dim failed As New FailedToConnect
            Dim answer As DialogResult = failed.ShowDialog()
            failed.Dispose()
            Select Case answer
                Case DialogResult.Retry
                    bConnected = TryServerConnection()
                Case DialogResult.Abort
                    End
                Case Else
                    ' the channel stays registered in this process, so new settings need a restart
                    Dim configure As New Configure2(False)
                    configure.ShowDialog()
                    configure.Dispose()
                    MessageBox.Show("Recruit Studio will now close. Re-open it to effect Configuration changes")
                    End
            End Select
        Loop

        ' The shared data services are set here, before anything below reads tables through the
        ' application object.
        With RSObjectModel.Application.DataService
            .DataServer = RRdata.DataServer
            .Datasave = RRdata.DataSave
            .DataProperties = RRdata.DataProperties
            .DataFiles = RRdata.DataFiles
            .WDSSearch = RRdata.WinSearch
        End With
        RRdata.RandomNo = New MsdnMag.CryptoRandom
        RSObjectModel.Application.Factory = New Factory
        RSObjectModel.Application.FileServer = RRdata.FileServer
        RRdata.sThisPCName = Environment.MachineName

        ' TableSetup runs after dsDataSet1 is filled, and only then is the set handed to
        ' CustomTables.
        RRdata.dsDataSet1 = RRdata.DataServer.GetMenuTables()
        RRdata.TableSetup()
        RSObjectModel.Application.CustomTables = RRdata.dsDataSet1
        RSObjectModel.Application.Settings = New Settings()

        ' UserLogin must come before the lines below, which read sLogInName and userId.
        UserLogin()

        RRdata.DiaryData = New DiaryBEDO
        RRdata.DiaryData.SetTimer(Timer1)
        AddHandler RRdata.DiaryData.OnDiaryUpdate, AddressOf OnDiaryUpdate

        ToolStripStatusLabel7.Text = RRdata.sLogInName
        ' An empty userId skips the lookup and leaves the Admin menu as it is. Rows.Find needs a
        ' primary key on dtUsers. A null or false AllowMenuAccess hides the menu.
        Dim user As DataRow = If(String.IsNullOrEmpty(RRdata.userId), Nothing, RRdata.dtUsers.Rows.Find(RRdata.userId))
        If user IsNot Nothing Then
            AdminToolStripMenuItem.Visible = Not user.IsNull("AllowMenuAccess") AndAlso CBool(user("AllowMenuAccess"))
        End If
        If CType(RSObjectModel.Application.Settings, Settings).RecordLogInLogOut Then
            Dim logIn As DataRow = RRdata.DiaryData.AddJournalEntry(Actions_Enum.User_Event, Priority_Enum.Information)
            logIn("Text") = "User Log In"
            logIn("EntityId") = RRdata.userId
            logIn("Name") = Environment.MachineName
            logIn.EndEdit()
        End If
        ' Team access is set up only after login, because InitialiseUser, SetTeamSectors and
        ' CreateTeamList follow the logged-in user.
        RRdata.TeamAccessRules = New AccessControl
        RRdata.TeamAccessRules.InitialiseUser()
        CType(RSObjectModel.Application.Settings, Settings).SetTeamSectors()
        CreateTeamList()

        AddHandler RSObjectModel.Application.OnShowStatus, AddressOf ShowStatus
        AddHandler RSObjectModel.Application.OnSetStyle, AddressOf UIStyleSelected
        AddHandler RSObjectModel.Application.OnSetReminder, AddressOf OnSetReminder
        AddHandler RSObjectModel.Application.OnDelete, AddressOf OnDeleteItem
        AddHandler RSObjectModel.Application.OnOpen, AddressOf OnOpenItem
        AddHandler RSObjectModel.Application.Documents.OnItemCollectionAdd, AddressOf OnDocumentAdded
        IDEStyle = New IDERenderer
        silverStyle = New SilverRenderer

        ' MVC2 and DisplayForms share leaf1's tab control, and both are created after SetupPanel.
        SetupPanel()
        MVC2 = New TabController(leaf1.TabControl)
        RRdata.DisplayForms = New DisplayForm(leaf1.TabControl)
        AddHandler TabbedGroups1.PageChanged, AddressOf TabbedGroups1_PageChanged
        AddHandler MVC2.BrowserClosed, AddressOf HelpClosed

        ' The Main Menu is registered before LoadAddIns, since each add-in's Class1 adds its item
        ' to it.
        RSObjectModel.Application.Menus.Add(New RSObjectModel.Menu("Main Menu", "", Nothing, Me))
        LoadAddIns()

        RRdata.Logger1 = New Logger
        ' configFoldername is joined with no separator, so it must end with one. CreateDirectory
        ' does nothing if the folder already exists.
        RRdata.RSEmailerFolder = RRdata.configFoldername & "RSEmailer"
        RRdata.sNewCVs = RRdata.configFoldername & "NewCVs\"
        Directory.CreateDirectory(RRdata.sNewCVs)
        RRdata.EmailLogger1 = New EMailLogger
        RRdata.EmailLogger1.Run()

        ' The stored style is applied after the IDE and silver renderers exist.
        RSObjectModel.Application.SetStyle(Me, CType(RSObjectModel.Application.Settings, Settings).UIStyle)

        RRdata.frmDeskTop = CType(RRdata.DisplayForms.ShowForm(GetType(Desktop2), "DeskTop"), Desktop2)
        RRdata.frmDeskTop.SetDeskTop()

        ' The diary tables are refreshed with True only after the desktop is set up.
        RRdata.DiaryData.UpdateTables(True)
        ShowForm(4)
    End Sub

    ''' <summary>
    ''' Loads the add-ins named in RSConfiguration.xml from the folder Configure2 lists them from;
    ''' each add-in's Class1 adds its own main-menu item.
    ''' </summary>
    Private Sub LoadAddIns()
        Dim folder As String = CType(RSObjectModel.Application.Settings, Settings).AddInsFolder
        ' A {0} in the setting becomes the Windows user name; for example "D:\{0}\AddIns" with
        ' user ann gives "D:\ann\AddIns". An empty setting fails Directory.Exists and falls back
        ' to the program folder.
        If Not String.IsNullOrEmpty(folder) Then folder = String.Format(folder, Environment.UserName)
        If Not Directory.Exists(folder) Then folder = RRdata.programFolder & "evroro\rsaddins2\"
        If Not Directory.Exists(folder) Then Return
        For Each addIn As DataRow In RRdata.dtAddIns.Rows
            Try
                ' The pattern has no wildcards, so only a file named exactly Name.dll matches.
                ' Loading it and creating Class1 is all that is done.
                For Each dll As FileInfo In New DirectoryInfo(folder).GetFiles(addIn("Name").ToString & ".dll")
                    Dim types() As Type = Reflection.Assembly.LoadFrom(dll.FullName).GetTypes()
                    ' First throws if the assembly has no Class1. The Catch reports it, and the
                    ' loop goes on to the next add-in.
                    Activator.CreateInstance(types.First(Function(t) t.Name = "Class1"))
                Next
            Catch ex As Exception
                MessageBox.Show("Add-in " & addIn("Name").ToString & " not loaded: " & ex.Message)
            End Try
        Next
    End Sub

    ' Every document added gets its tab (TabController builds it on Show).
    Private Sub OnDocumentAdded(ByVal collection As RSObjectModel.CollectionBase, ByVal e As RSObjectModel.ItemEventArgs)
        ' Items that are not documents are ignored.
        If TypeOf e.Item Is RSObjectModel.Document Then e.Item.Show()
    End Sub

    ''' <summary>
    ''' Opens a contact, company or vacancy (Application.Open, DisplayForm) in a tab: an open one
    ''' comes to the front, else a document with the record's data and inspector is added.
    ''' </summary>
    Private Sub OnOpenItem(ByVal sender As Object, ByRef e As RSObjectModel.RSItemArgs)
        For Each open As RSObjectModel.Document In RSObjectModel.Application.Documents
            ' An empty ItemId never matches, so a new record always opens in a new tab.
            If e.ItemId <> "" AndAlso open.RSType = e.ItemType AndAlso CStr(open.Id) = e.ItemId Then
                RSObjectModel.Application.Tabs.GetTabForDocument(open).Show()
                Return
            End If
        Next
        Dim data As New BusinessComponent
        ' The document is created before its data is fetched. When a fetch fails, the Return
        ' leaves it outside Documents, so no tab appears.
        Dim doc As RSObjectModel.Document = RSObjectModel.Application.Documents.New(e.ItemName, e.ItemType, e.ItemId)
        Select Case e.ItemType
            Case "Contacts"
                If Not data.GetContactData(e.ItemId) Then Return
                data.ActiveContact = e.ItemId
                data.contactType = e.Descriptor
                doc.InspectorType = GetType(Contact2)
            Case "Companies"
                If Not data.GetCompanyData(e.ItemId) Then Return
                ' Company2 takes row 0 as the new company.
                If e.ItemId = "" Then data.CompaniesTable.Rows.Add(RSObjectModel.Application.Factory.GetStringKey())
                data.ActiveCompany = e.ItemId
                doc.InspectorType = GetType(Company2)
            Case "Vacancies"
                If Not data.GetVacancyData(e.ItemId) Then Return
                data.ActiveVacancy = e.ItemId
                doc.InspectorType = GetType(Vacancy3)
            Case Else
                ' An unknown item type is dropped without a message.
                Return
        End Select
        doc.DataObject = data
        ' Adding the document raises the collection event that OnDocumentAdded handles, which
        ' shows it.
        RSObjectModel.Application.Documents.Add(doc)
    End Sub

End Class
