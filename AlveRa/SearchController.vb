Imports Microsoft
Imports AlveRa.SearchController
Imports Crownwood.DotNetMagic.Controls

''' <summary>
''' Holds the loaded searches and their criteria items, and relays screen requests as events so the
''' screens do not call each other directly.
''' </summary>
Public Class SearchController
    'search controller manages the fetching, firing etc. of any search for viewing or updating


#Region "Public Enumerations"
    Public Enum SearchState
        Unchanged = 0
        Added = 1
        Updated = 2
        Deleted = 3
    End Enum
#End Region

#Region "Member Variables"

    Private Datasource As New BusinessComponent
    Private dsData As DataSet
    Private SearchCollection1 As New SearchCollection
    Private SearchItemCollection1 As New SearchItemCollection
    Private SearchResults1 As SearchResults2
    Private currentSector As String
    Private currentVacancyId As String = ""
    Private currentSearch As Search = Nothing
    Private currentTable As String = ""
    Private shortList1 As ShortList
    Private canEmail As Boolean = False
    Private callBacks As Boolean = False
    Private showMergePanel1 As Boolean = False
    ''' <summary>
    ''' Field initialisers run before New, so the application settings must already be loaded when
    ''' the controller is constructed.
    ''' </summary>
    Private currentDiscipline As String = CType(RSObjectModel.Application.Settings, Settings).MyDiscipline
    Private quickSearch As Boolean = False
    Private currentConsultant As String = ""
    Private daysOfResults As Integer = 0
    Private searchResultsTab As TabPage = Nothing
    Private searchingFor As String = ""
#End Region


#Region "Public Events"

    'searchtarget = type of search being conducted e.g. vacancy or company used to show search panel
    'OpenNewSearch = frmhome requesting the launch of a new wizard via frmaddsearch
    'SearchUpdated = commit any changes to the current search
    'DoSearch = carry out the current search
    'ShowResults = make results panel visible as currently hidden by default
    'ShowCVFile = ask frmCV to fetch and display requested CV file
    'ClearCV = fetching CV failed for some reason so do not display the fetch error
    'HighLightCVSkill = hightlight keywords that match the current search on the current CV
    'ShowTabForm = show results panel associated with current wizard
    'ActiveTableChanged = switch to searching in vacancies or candidates or companies tables
    'ActivdeTargetChanged = switch to searching companies or candidates vacancies or cvs?
    'ClearResults = clear the results grid
    'StatusMessage = show text in statuspanel
    'ShowBulkEmail/Account = load screens relating to bulk emailing

    Public Event SearchTarget(ByVal target As String)
    Public Event OpenNewSearch(ByVal table As String, ByVal searchFor As String)
    Public Event SearchUpdate()
    Public Event DoSearch(ByVal search As Search)
    Public Event ShowResultsPanel()
    Public Event ShowCVFile(ByVal filename As String)
    Public Event ClearCV(ByVal text As String)
    Public Event HighlightCVSkill(ByVal skill As String)
    Public Event ShowTabForm(ByVal title As String)
    Public Event ActiveTableChanged(ByVal table As String)
    Public Event ActiveTarget(ByVal entity As String)
    Public Event ClearResults()
    Public Event StatusText(ByVal text As String)
    Public Event ShowBulkEmail()
    Public Event ShowBulkEmailAccount()
    Public Event QuickCandidateSearch()
    Public Event SelectedConsultant(ByVal cons As String)
    Public Event AllResults()
    Public Event PeriodResults(day As Integer)

#End Region

    Public Sub New()
        ' The data set is fetched once here, and SerialiseItems copies its "SearchItems" table
        ' layout, so that table must be present.
        dsData = Datasource.GetDataSet()
    End Sub


#Region "Public Properties"


    Public Property ResultsTab() As TabPage
        Get
            Return searchResultsTab
        End Get
        Set(value As TabPage)
            searchResultsTab = value
        End Set
    End Property

    Public ReadOnly Property ResultsDays As Integer
        Get
            Return daysOfResults
        End Get
    End Property

    Public ReadOnly Property Consultant As String
        Get
            Return currentConsultant
        End Get
    End Property

    Public Property IsQuickCandidateSearch As Boolean
        Get
            Return quickSearch
        End Get
        Set(value As Boolean)
            quickSearch = value
        End Set
    End Property

    Public Property SelectedDiscipline() As String
        Get
            Return currentDiscipline
        End Get
        Set(value As String)
            currentDiscipline = value
        End Set
    End Property

    Public Property ShowMergePanel() As Boolean
        Get
            Return showMergePanel1
        End Get
        Set(value As Boolean)
            showMergePanel1 = value
        End Set
    End Property

    Public Property CreateCallBacks() As Boolean
        Get
            Return callBacks
        End Get
        Set(value As Boolean)
            callBacks = value
        End Set
    End Property

    Public ReadOnly Property CanRepeatEmail()
        Get
            Return canEmail
        End Get
    End Property


    Public Property ShortList() As ShortList
        Get
            Return shortList1
        End Get
        Set(ByVal value As ShortList)
            shortList1 = value
        End Set
    End Property

    Public Property ActiveSearch() As Search
        Get
            Return currentSearch
        End Get
        Set(ByVal value As Search)
            currentSearch = value
        End Set
    End Property

    Public Property CurrentVacancy() As String
        Get
            Return currentVacancyId
        End Get
        Set(ByVal value As String)
            currentVacancyId = value
        End Set
    End Property

    Public Property SelectedSector() As String
        Get
            Return currentSector
        End Get
        Set(ByVal value As String)
            currentSector = value
        End Set
    End Property

    Public Property SearchResults() As Object
        Get
            Return SearchResults1
        End Get
        Set(ByVal value As Object)
            SearchResults1 = value
        End Set
    End Property

    Public ReadOnly Property Dataset() As DataSet
        Get
            Return dsData
        End Get
    End Property

    Public Property Searches() As SearchCollection
        Get
            Return SearchCollection1
        End Get
        Set(ByVal value As SearchCollection)
            SearchCollection1 = value
        End Set
    End Property

    Public Property SearchItems() As SearchItemCollection
        Get
            Return SearchItemCollection1
        End Get
        Set(ByVal value As SearchItemCollection)
            SearchItemCollection1 = value
        End Set
    End Property

#End Region

    Public Sub ResultsByDate(days As Integer)
        'filter search results by creation date
        RaiseEvent PeriodResults(days)
        ' The event is raised before the field changes, so handlers that read ResultsDays still
        ' see the previous period.
        daysOfResults = days
    End Sub

    Public Sub ShowAllResults()
        'clear creation date filter
        RaiseEvent AllResults()
    End Sub

    Public Sub ConsultantSelected(cons As String)
        'filter results by creator
        RaiseEvent SelectedConsultant(cons)
        ' As with ResultsByDate, handlers reading Consultant during the event still get the old
        ' value.
        currentConsultant = cons
    End Sub

    Public Sub ShowAllConsultants()
        'clear creator filter
        RaiseEvent SelectedConsultant("")
        currentConsultant = ""
    End Sub

    Public Sub BulkEmailAccount()
        'show bulk email config screens
        RaiseEvent ShowBulkEmailAccount()
    End Sub

    Public Sub BulkEmail()
        'show bulk email creationn screens
        RaiseEvent ShowBulkEmail()
    End Sub

    Public Sub StatusMessage(text As String)
        'show a message in the status bar
        RaiseEvent StatusText(text)
    End Sub

    Public Sub EmailAnyTime()
        'assume can email with reason e.g. testing
        canEmail = True
    End Sub

    Public Sub ClearCurrentResults()
        'clear the results grid
        RaiseEvent ClearResults()
    End Sub

    Public Sub ShowTab(title As String)
        'display the panel associated with the wizard e.g. cv panel
        RaiseEvent ShowTabForm(title)
    End Sub

    Public Sub HighlightSkill(skill As String)
        'highlight the specific keyword in the cv view
        RaiseEvent HighlightCVSkill(skill)
    End Sub

    Public Sub ClearCVPanel(text As String)
        'no cv available
        RaiseEvent ClearCV(text)
    End Sub

    Public Sub ShowCV(filename As String)
        'cv available so display
        RaiseEvent ShowCVFile(filename)
    End Sub

    Public Sub NewSearch(table As String, searchFor As String)
        'user wants to create a new search
        RaiseEvent OpenNewSearch(table, searchFor)
    End Sub

    Public Sub QuickSearchCandidates()
        'user wants to create a quick candidate search
        RaiseEvent QuickCandidateSearch()
    End Sub

    Public Sub SearchUpdated()
        'user wants to save changes to a search
        RaiseEvent SearchUpdate()
    End Sub

    Public Sub RunSearch(ByRef search As Search)
        'user clicks play button
        ActiveSearch = search
        RaiseEvent DoSearch(search)
    End Sub


    Public Sub HighlightKeyWords(searchValue As String)
        'look for skills the cv relates to
        If Not String.IsNullOrEmpty(searchValue) Then
            ' For example "java,,sql" splits into "java", "" and "sql", and only two highlights
            ' are raised. Spaces are not trimmed, so " sql" is raised with its leading space.
            Dim listVals() = searchValue.Split(","c)
            For Each skill In listVals
                If Not String.IsNullOrEmpty(skill) Then
                    RaiseEvent HighlightCVSkill(skill)
                End If
            Next
        End If
    End Sub

    Public Sub OpenSearch(ByVal search As Search)
        'desktop only show an existing search

        currentSearch = search
        ' The description "CQS" selects the BuildSearch dialog, and every other description opens
        ' AddSearch.
        If search.Description = "CQS" Then
            Dim frmSrch As New BuildSearch(currentSearch)
            frmSrch.ShowDialog()
            ' ShowDialog does not dispose the form when it closes, so it is disposed here.
            frmSrch.Dispose()
        Else
            Dim frmSearch As New AddSearch(search)
            frmSearch.ShowDialog()
            frmSearch.Dispose()
        End If
    End Sub

    Public Sub ShowResults()
        'make the results panel visible
        RaiseEvent ShowResultsPanel()
    End Sub


    Public Function CreateSearchObject(ByRef dr As DataRow) As Search
        Dim scr As New Search
        With scr
            ' The id is read by position from the first column, so the column order must keep the
            ' id first.
            .SearchId = dr(0)
            .Name = dr("Name").ToString
            .SearchTable = dr("SearchTable").ToString
            .SearchFor = dr("SearchFor").ToString
            .SearchString = dr("SearchString").ToString
            ' CBool fails on a DBNull, so IncludePlaced must never be null. IsNumeric in items is
            ' handled explicitly instead.
            .IncludePlaced = CBool(dr("IncludePlaced"))
            .Access = dr("Access").ToString
            .Originator = dr("Originator").ToString
            .Description = dr("Description").ToString
            .State = SearchState.Unchanged
            .TeamCode = ""
            ' TeamCode stays empty when no team access rules are loaded.
            If RRdata.TeamAccessRules IsNot Nothing Then .TeamCode = RRdata.TeamAccessRules.GetTeamCode
        End With

        ' Every call adds to Searches with no check for duplicates, so loading the same row twice
        ' gives two entries.
        Searches.Add(scr)

        Return scr
    End Function

    Public Sub CreateSearchItem(ByRef dr As DataRow)
        Dim scr As New SearchItem2
        With scr
            .SearchItemId = dr(0)
            .SearchId = dr("SearchId").ToString
            .Name = dr("Name").ToString
            .SearchType = dr("SearchType").ToString
            .SearchField = dr("SearchField").ToString
            ' ItemIndex must be non-null for the same reason as IncludePlaced.
            .Index = CInt(dr("ItemIndex"))
            .SearchString = dr("SearchString").ToString
            .StringValue = dr("StringValue").ToString
            .Oper = dr("Operator").ToString
            .HitsCount = dr("HitsCount").ToString
            If Not dr.IsNull("IsNumeric") Then
                .IsNumeric = CBool(dr("IsNumeric"))
            Else
                .IsNumeric = False
            End If
            .CertificateId = dr("CertificateId").ToString
            ' The column is optional. When it is missing, IncludeClosedVacancies keeps the item's
            ' default.
            If dr.Table.Columns.Contains("ClosedVacancies") Then
                If dr.IsNull("ClosedVacancies") Then
                    ' This writes False back into the caller's row, which changes that row's
                    ' contents and state.
                    dr("ClosedVacancies") = False
                End If
                .IncludeClosedVacancies = CBool(dr("ClosedVacancies"))
            End If
        End With
        SearchItems.Add(scr)

    End Sub

    Public Function SerialiseItems(ByRef scr As Search) As DataTable
        'convert a vacancy search our cv search to a DataTable
        Dim newItems As DataTable
        Dim dr As DataRow
        Dim sch As SearchItem2
        ' Clone copies only the columns, so the result holds just the rows added below. It is
        ' empty when the search has no items.
        newItems = dsData.Tables("SearchItems").Clone
        For Each sch In SearchItemCollection1
            ' Only items belonging to this search are written, and items of other searches in the
            ' shared collection are skipped.
            If sch.SearchId = scr.SearchId Then
                dr = newItems.NewRow
                ' This writes by position to match CreateSearchItem, so the id must stay the first
                ' column.
                dr(0) = sch.SearchItemId
                dr("SearchId") = sch.SearchId
                dr("Name") = sch.Name
                dr("SearchType") = sch.SearchType
                dr("SearchField") = sch.SearchField
                dr("ItemIndex") = sch.Index
                dr("SearchString") = sch.SearchString
                dr("StringValue") = sch.StringValue
                dr("Operator") = sch.Oper
                dr("HitsCount") = sch.HitsCount
                dr("IsNumeric") = sch.IsNumeric
                dr("CertificateId") = sch.CertificateId
                If dr.Table.Columns.Contains("ClosedVacancies") Then
                    dr("ClosedVacancies") = sch.IncludeClosedVacancies
                End If

                dr.EndEdit()
                newItems.Rows.Add(dr)

            End If
        Next
        Return newItems
    End Function




    Public Function SerialiseSearch(ByVal scr As Search) As Hashtable
        'convert a vacancy search our cv search to a hashtable
        Dim ht As New Hashtable
        With ht
            ' Hashtable.Add throws on a repeated key, so every key here must stay distinct. Access
            ' and Description are not carried.
            .Add("Name", scr.Name)
            .Add("SearchId", scr.SearchId)
            .Add("SearchTable", scr.SearchTable)
            .Add("SearchFor", scr.SearchFor)
            .Add("SearchString", scr.SearchString)
            .Add("IncludePlaced", scr.IncludePlaced)
            .Add("Originator", scr.Originator)
            .Add("TeamCode", scr.TeamCode)
        End With
        Return ht
    End Function

    ''' <summary>
    ''' After this, Searches and SearchItems are Nothing, so CreateSearchObject, CreateSearchItem
    ''' and SerialiseItems would hit a null collection.
    ''' </summary>
    Public Sub CloseDown()
        Datasource = Nothing
        ActiveSearch = Nothing
        SearchCollection1 = Nothing
        SearchItemCollection1 = Nothing
        SearchResults1 = Nothing
    End Sub

End Class
