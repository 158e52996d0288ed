''' <summary>
''' Holds the state of a search panel (search text, tab width, database flag, selected file, browser
''' flag and a shared list of search items) and turns each public method call straight into a
''' matching event. The control does no work itself: callers invoke a method, and whatever
''' subscribed to the event performs the search, file display or form action. Only the TabWidth
''' setter both changes state and raises an event; the other properties just store values that
''' handlers read back when they act.
''' </summary>
Public Class SearchControl
    Inherits BusinessComponent
    ''' <summary>
    ''' Starts as Nothing until SearchString is set, so readers must allow for that.
    ''' </summary>
    Private searchText As String
    ''' <summary>
    ''' Backing value for TabWidth, zero until a caller sets it.
    ''' </summary>
    Private tabPanelWidth As Integer = 0
    Private searchCVDatabase As Boolean = True

    ''' <summary>
    ''' Each delegate fixes the argument list that handlers of the matching event must accept.
    ''' </summary>
    Public Delegate Sub OnAssistedSearchEventHandler(searchString As String)
    Public Delegate Sub OnClearSearchEventHandler()
    Public Delegate Sub OnExtractEmailAddressesEventHandler()
    Public Delegate Sub OnFileSelectedEventHandler(filename As String)
    Public Delegate Sub OnNewCandidateEventHandler()
    Public Delegate Sub OnQuickSearchEventHandler()
    Public Delegate Sub OnRunSavedSearchEventHandler(name As String, searchString As String)
    Public Delegate Sub OnSaveSearchEventHandler(name As String, searchString As String)
    Public Delegate Sub OnShowFileEventHandler(filename As String)
    Public Delegate Sub OnShowFormEventHandler()
    Public Delegate Sub OnShowInWordEventHandler()
    Public Delegate Sub OnShowTabEventHandler(tab As String)
    Public Delegate Sub OnTabWidthSetEventHandler()
    Public Delegate Sub RemoveSelectedCVsEventHandler()

    ''' <summary>
    ''' With no subscribers, RaiseEvent does nothing, so every method below is a no-op until a
    ''' handler is attached.
    ''' </summary>
    Public Event OnShowTab As OnShowTabEventHandler
    Public Event OnAssistedSearch As OnAssistedSearchEventHandler
    Public Event OnQuickSearch As OnQuickSearchEventHandler
    Public Event OnNewCandidate As OnNewCandidateEventHandler
    Public Event OnTabWidthSet As OnTabWidthSetEventHandler
    Public Event OnShowFile As OnShowFileEventHandler
    Public Event OnFileSelected As OnFileSelectedEventHandler
    Public Event OnSaveSearch As OnSaveSearchEventHandler
    Public Event OnRunSavedSearch As OnRunSavedSearchEventHandler
    Public Event OnClearSearch As OnClearSearchEventHandler
    Public Event OnShowInWord As OnShowInWordEventHandler
    Public Event OnShowForm As OnShowFormEventHandler
    Public Event RemoveSelectedCVs As RemoveSelectedCVsEventHandler
    Public Event OnExtractEmailAddresses As OnExtractEmailAddressesEventHandler

    Public Sub ExtractEmails()
        RaiseEvent OnExtractEmailAddresses()
    End Sub

    Public Sub RemoveSelected()
        RaiseEvent RemoveSelectedCVs()
    End Sub

    Public Sub ShowForm()
        RaiseEvent OnShowForm()
    End Sub

    Public Sub OpenSelectedInWord()
        RaiseEvent OnShowInWord()
    End Sub

    Public Sub ClearSearch()
        RaiseEvent OnClearSearch()
    End Sub

    ''' <summary>
    ''' The name and search string are forwarded without checks, so handlers must cope with empty or
    ''' null values.
    ''' </summary>
    Public Sub RunSavedSearch(name As String, searchString As String)
        RaiseEvent OnRunSavedSearch(name, searchString)
    End Sub

    Public Sub AssistedSearch(searchString As String)
        RaiseEvent OnAssistedSearch(searchString)
    End Sub

    ''' <summary>
    ''' Created once per control; SearchItems returns this same instance, so items added by one
    ''' caller are seen by all.
    ''' </summary>
    Private searchItemsList As New ArrayList

    Public Sub ShowTab(tab As String)
        RaiseEvent OnShowTab(tab)
    End Sub

    Public Sub QuickSearch()
        RaiseEvent OnQuickSearch()
    End Sub

    Public Sub CreateCandidate()
        RaiseEvent OnNewCandidate()
    End Sub

    Private selectedCVFile As String = ""
    Private useBrowser As Boolean = True

    Public Sub ShowFile(filename As String)
        RaiseEvent OnShowFile(filename)
    End Sub

    ''' <summary>
    ''' Raises the event only; SelectedFile is not updated, so callers that want the file stored
    ''' must set it themselves.
    ''' </summary>
    Public Sub FileSelected(filename As String)
        RaiseEvent OnFileSelected(filename)
    End Sub

    Public Sub SaveSearch(name As String, searchString As String)
        RaiseEvent OnSaveSearch(name, searchString)
    End Sub

    ''' <summary>
    ''' Setting this raises no event, so handlers see the new value only when they next read it.
    ''' </summary>
    Public Property ShowInBrowser As Boolean
        Get
            Return useBrowser
        End Get
        Set(value As Boolean)
            useBrowser = value
        End Set
    End Property

    Public Property SelectedFile As String
        Get
            Return selectedCVFile
        End Get
        Set(value As String)
            selectedCVFile = value
        End Set
    End Property

    ''' <summary>
    ''' ReadOnly blocks replacing the list but not changing its items, and the untyped list means
    ''' readers must cast.
    ''' </summary>
    Public ReadOnly Property SearchItems As ArrayList
        Get
            Return searchItemsList
        End Get
    End Property

    Public Property SearchString As String
        Get
            Return searchText
        End Get
        Set(value As String)
            searchText = value
        End Set
    End Property

    Public Property UseCVDatabase As Boolean
        Get
            Return searchCVDatabase
        End Get
        Set(value As Boolean)
            searchCVDatabase = value
        End Set
    End Property

    Public Property TabWidth As Integer
        Get
            Return tabPanelWidth
        End Get
        Set(value As Integer)
            ' Stored before raising OnTabWidthSet so handlers reading TabWidth see the new value;
            ' setting 200 twice raises the event twice.
            tabPanelWidth = value
            RaiseEvent OnTabWidthSet()
        End Set
    End Property
End Class
