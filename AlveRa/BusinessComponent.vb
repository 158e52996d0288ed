' Keeps one working DataSet of contacts, companies, vacancies and their logs, attachments,
' interviews and journal rows. It also serves as an event hub: forms that share one instance use
' it to tell each other about opens, clicks, edits and changes. The Get*Data methods replace the
' whole DataSet from DataServer, the Find* methods pull single missing rows into it, and most
' GetNew* methods add keyed rows that stay pending until Save, SaveChanges or SaveTable sends them
' through DataSave. Log inserts and InsertJournalEntry write straight to the database as SQL text,
' and their local rows are accepted afterwards so a later dataset save does not insert them again.
' Objects that register for editing or closing are kept in lists so that EndEdits and CloseObjects
' can reach all of them in one call.
Imports Microsoft.Office.Core
Imports System.Threading
Imports System.Data.SqlClient
Imports System.IO
Imports DevExpress.XtraEditors
Imports System.Globalization

Public Class BusinessComponent
    Inherits System.ComponentModel.Component

#Region " Component Designer generated code "

    ''' <summary>
    ''' Adds the component to the designer container, so the container disposes it together with its
    ''' other components.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    ''' <summary>
    ''' Besides the designer setup, Randomize seeds Visual Basic's Rnd generator once for each new
    ''' instance.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Randomize()
    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

#End Region

    ''' <summary>
    ''' Methods further down, such as OpenContact, ContactClicked and SkillsChanged, raise these
    ''' events, so forms holding the same instance can notify one another through it instead of
    ''' referencing each other directly.
    ''' </summary>
    Public Event OnCompanyTabChanged(ByVal tabName As String)
    Public Event OnOpenContact(ByVal Id As String)
    Public Event OnOpenCompany(ByVal Id As String)
    Public Event OnOpenVacancy(ByVal Id As String)
    Public Event OnCreateAttachment(ByVal Key As String)
    Public Event OnShowItem(ByVal Id As String)
    Public Event OnContactClicked(ByVal Id As String)
    Public Event OnCompanyClicked(ByVal Id As String)
    Public Event OnVacancyClicked(ByVal Id As String)
    Public Event OnSectorChanged(ByVal Id As String, ByVal sector As String)
    Public Event OnPositionChanged(ByVal Id As String, ByVal position As String)
    Public Event OnReadOnly()
    Public Event OnClearContact()
    Public Event OnClearCompany()
    Public Event OnClearVacancy()
    Public Event OnEditComplete()
    Public Event OnCloseForms()
    Public Event OnReShow()
    Public Event OnDateSelected(ByVal dt As Date)
    Public Event OnNewLog(ByVal Id As String, ByVal logRef As String)
    Public Event OnNewAttachment(ByVal Id As String)
    Public Event OnMandatoryField(ByVal table As String, ByVal field As String, ByVal Id As String)
    Public Event OnContactSummary(ByVal Id As String)
    Public Event OnSkillsChanged()
    Public Event OnSkillClicked(ByVal skill As String)
    Public Event OnNewInterview(ByVal Id As String)
    Public Event OnOpenOtherContact(ByVal Id As String)
    Public Event OnDisciplineChanged(ByVal Id As String, ByVal discipline As String)
    Public Event OnShowJobSpec(ByVal attachmentId As String)
    Public Event OnLocationChanged(ByVal Id As String)
    Public Event OnStatusChanged(ByVal status As String)
    Public Event OnCompanyStatusChanged(ByVal status As String)
    Public Event OnProfileCreated(ByVal Id As String)
    Public Event OnCVAdded()
    Public Event OnNavigateToURL(ByVal url As String)
    Public Event OnNotesUpdated(ByVal Id As String)
    Public Event OnNameChanged(ByVal Id As String)
    Public Event OnAddressChanged(ByVal Id As String, ByVal addrType As String)
    Public Event OnAddCandidateToShortlist(ByVal Id As String)
    Public Event OnCallBackSet(ByVal Id As String, ByVal callDate As Date)
    Public Event OnAddVacancyToClientList(ByVal Id As String)
    Public Event OnSalaryUpdated(ByVal value As Integer)
    Public Event OnContactRefreshed(ByVal Id As String)

    ''' <summary>
    ''' Working DataSet behind every table property and lookup in this class; GetContactData,
    ''' GetVacancyData and GetCompanyData replace it outright rather than merging into it.
    ''' </summary>
    Dim dsDataSet As DataSet
    Dim dvTable As DataView
    Public candidateObj As Candidate = Nothing
    ''' <summary>
    ''' Ids of contacts whose log items have already been merged, so GetLogs and GetClientLogs fetch
    ''' each contact only once; GetCompanyData creates it only when the RetrieveContactLogs setting
    ''' is on.
    ''' </summary>
    Dim logsList As ArrayList
    ''' <summary>
    ''' Ids of records the current user may only view, filled by SetUserControls and read by
    ''' IsReadOnlyUser; while it is Nothing, no record is treated as read-only.
    ''' </summary>
    Private userControl As List(Of String)
    Dim bErr As Boolean = False
    Dim dPastDate As Date = CDate("1/1/2000")
    Public CompanyName As String
    Public ContactName As String
    Public VacancyName As String
    Dim sContactId As String
    Dim sCompanyId As String
    Dim sVacancyId As String
    Dim sActiveObject As String
    Dim objParent As Object
    ''' <summary>
    ''' Objects that called EditStart; EndEdits calls endedit on each of them, and only
    ''' ClearEditList empties the list.
    ''' </summary>
    Private EditInProgress As New ArrayList
    ''' <summary>
    ''' Objects registered through RegisterForClose, which CloseObjects closes and then forgets in
    ''' one pass.
    ''' </summary>
    Private objectsList As New ArrayList
    Dim loadDataTime As Date = Date.Now
    Public Type As String
    Public contactType As Integer
    Public NewItem As Boolean = False
    Public NewVacancy As Boolean = False
    Public Tag As Object
    ''' <summary>
    ''' Current contact row, set by GetContactData and FindContact.
    ''' </summary>
    Dim drItem As DataRow
    Public CompanyBedo As BusinessComponent = Nothing
    Dim bSaveChanges As Boolean = False
    Dim objEventIssuer As Object
    ''' <summary>
    ''' Paths queued by AddToDeleteList and removed from disk by DeleteTempFiles.
    ''' </summary>
    Dim alTempFiles As New ArrayList
    Dim isReadOnlyItem As Boolean = False
    Public viaDaxtra As Boolean = False
    Private WebNotesObj1 As WebNotes
    Public Property ContactObj As Contact

    Public Property WebNotesObj() As WebNotes
        Get
            Return WebNotesObj1
        End Get
        Set(ByVal value As WebNotes)
            WebNotesObj1 = value
        End Set
    End Property

    Public Property EventIssuer() As Object
        Get
            Return objEventIssuer
        End Get
        Set(ByVal value As Object)
            objEventIssuer = value
        End Set
    End Property

    Public Property IsReadOnly() As Boolean
        Get
            Return isReadOnlyItem
        End Get
        Set(ByVal value As Boolean)
            isReadOnlyItem = value
        End Set
    End Property

    Public Property ActiveObject() As String
        Get
            Return sActiveObject
        End Get
        Set(ByVal Value As String)
            sActiveObject = Value
        End Set
    End Property

    Public Property LoadTime() As Date
        Get
            Return loadDataTime
        End Get
        Set(ByVal value As Date)
            loadDataTime = value
        End Set
    End Property

    Public Property ActiveContact() As String
        Get
            Return sContactId
        End Get
        Set(ByVal Value As String)
            sContactId = Value
        End Set
    End Property

    Public Property ActiveCompany() As String
        Get
            Return sCompanyId
        End Get
        Set(ByVal Value As String)
            sCompanyId = Value
        End Set
    End Property

    Public Property ActiveVacancy() As String
        Get
            Return sVacancyId
        End Get
        Set(ByVal Value As String)
            sVacancyId = Value
        End Set
    End Property


    ''' <summary>
    ''' The table properties look tables up by name, so they return Nothing when the loaded DataSet
    ''' has no table of that name and throw while dsDataSet is Nothing.
    ''' </summary>
    Public ReadOnly Property ContactsTable() As DataTable
        Get
            Return dsDataSet.Tables("Contacts")
        End Get
    End Property

    Public Property ParentObject() As Object
        Get
            Return objParent
        End Get
        Set(ByVal Value As Object)
            objParent = Value
        End Set
    End Property

    Public ReadOnly Property CompaniesTable() As DataTable
        Get
            Return dsDataSet.Tables("Companies")
        End Get
    End Property

    Public ReadOnly Property VacanciesTable() As DataTable
        Get
            Return dsDataSet.Tables("Vacancies")
        End Get
    End Property

    Public ReadOnly Property AttachmentsTable() As DataTable
        Get
            Return dsDataSet.Tables("Attachments")
        End Get
    End Property

    ''' <summary>
    ''' Swaps in a DataSet with no loading logic, leaving NewItem, drItem and logsList as they were.
    ''' </summary>
    Public WriteOnly Property SetDataset() As DataSet
        Set(ByVal Value As DataSet)
            dsDataSet = Value
        End Set
    End Property

    Public Sub NewLogAdded(ByVal Id As String, ByVal logRef As String)
    End Sub

    Public Sub SalaryUpdated(ByVal value As Integer)
        RaiseEvent OnSalaryUpdated(value)
    End Sub


    Public Sub AddVacancyToClientList(ByVal Id As String)
        RaiseEvent OnAddVacancyToClientList(Id)
    End Sub

    Public Sub CallBackSet(ByVal Id As String, ByVal callDate As Date)
        RaiseEvent OnCallBackSet(Id, callDate)
    End Sub

    Public Sub AddCandidateToShortlist(ByVal Id As String)
        RaiseEvent OnAddCandidateToShortlist(Id)
    End Sub

    Public Sub AddressChanged(ByVal Id As String, ByVal addressType As String)
        RaiseEvent OnAddressChanged(Id, addressType)
    End Sub
    Public Sub NameChanged(ByVal Id As String)
        RaiseEvent OnNameChanged(Id)
    End Sub

    Public Sub NotesUpdated(ByVal Id As String)
        RaiseEvent OnNotesUpdated(Id)
    End Sub

    Public Sub NavigateToURL(ByVal url As String)
        RaiseEvent OnNavigateToURL(url)
    End Sub

    Public Sub CVAdded()
        RaiseEvent OnCVAdded()
    End Sub

    Public Sub ProfileCreated(ByVal Id As String)
        RaiseEvent OnProfileCreated(Id)
    End Sub

    Public Sub CompanyStatusChanged(ByVal status As String)
        RaiseEvent OnCompanyStatusChanged(status)
    End Sub

    ''' <summary>
    ''' Returns True only when the record's Restricted flag is set and the user's settings do not
    ''' allow restricted access.
    ''' </summary>
    Public Function IsRestricted(ByVal Id As String, ByVal tp As String) As Boolean
        ' The AllowRestrictedAccess setting lifts the restriction for every record, so no lookup
        ' is needed.
        If CType(RSObjectModel.Application.Settings, Settings).AllowRestrictedAccess() Then Return False
        Dim companyDr As DataRow = Nothing
        ' Only "Contact" and "Company" are looked up; any other tp leaves companyDr Nothing, so
        ' the result is False.
        Select Case tp
            Case "Contact"
                ' Contacts are checked only in the loaded table; a contact that is not loaded
                ' counts as unrestricted.
                companyDr = ContactsTable.Rows.Find(Id)
            Case "Company"
                companyDr = CompaniesTable.Rows.Find(Id)
                ' A company that is not loaded locally is checked against the server's company
                ' index; if that finds no row the code falls through and returns False.
                If companyDr Is Nothing Then
                    Dim mydtCompany As DataTable = DataServer.GetCompaniesIndex(String.Format("CompanyId = '{0}'", EscapeSql(Id)))
                    If mydtCompany IsNot Nothing AndAlso mydtCompany.Rows.Count > 0 Then
                        If mydtCompany.Rows(0).IsNull("Restricted") Then
                            Return False
                        Else
                            Return CType(mydtCompany.Rows(0)("Restricted"), Boolean)
                        End If
                    End If
                End If
        End Select
        ' A missing row or a null Restricted value both count as unrestricted.
        If companyDr Is Nothing Then
            Return False
        ElseIf companyDr.IsNull("Restricted") Then
            Return False
        Else
            Return companyDr("Restricted")
        End If
    End Function
    Public Sub StatusChanged(ByVal status As String)
        RaiseEvent OnStatusChanged(status)
    End Sub

    Public Sub LocationChanged(ByVal Id As String)
        RaiseEvent OnLocationChanged(Id)
    End Sub

    ''' <summary>
    ''' Registering the same object twice has no effect, so CloseObjects calls CloseDown on it only
    ''' once.
    ''' </summary>
    Public Sub RegisterForClose(ByVal sender As Object)
        If Not objectsList.Contains(sender) Then
            objectsList.Add(sender)
        End If
    End Sub

    Public Sub DeRegister(ByVal sender As Object)
        If objectsList.Contains(sender) Then
            objectsList.Remove(sender)
        End If
    End Sub

    ''' <summary>
    ''' Calls CloseDown late-bound on each registered object and then empties the list. If a
    ''' CloseDown throws, the loop stops and the error is shown, and the list is not cleared, so the
    ''' objects stay registered for a later call.
    ''' </summary>
    Public Sub CloseObjects()
        Dim o As Object = Nothing
        Try
            If objectsList.Count = 0 Then Exit Sub
            For Each o In objectsList
                If Not (o Is Nothing) Then
                    o.CloseDown()
                End If
            Next
            objectsList.Clear()
        Catch ex As Exception
            MessageBox.Show(ex.ToString() + "  " + o.name)
        End Try
    End Sub

    Public Sub ClearEditList()
        EditInProgress.Clear()
    End Sub


    Public Sub ShowItem(ByVal Id As String)
        RaiseEvent OnShowItem(Id)
    End Sub

    Public Sub CompanyTabSelected(ByVal tabName As String)
        RaiseEvent OnCompanyTabChanged(tabName)
    End Sub

    Public Sub ShowJobSpec(ByVal attachmentId As String)
        RaiseEvent OnShowJobSpec(attachmentId)
    End Sub

    Public Sub DisciplineChanged(ByVal Id As String, ByVal discipline As String)
        RaiseEvent OnDisciplineChanged(Id, discipline)
    End Sub

    ''' <summary>
    ''' Writes the contact's own Descriptor value back to it and ends the edit, so the row goes
    ''' through an edit without any data being altered; an Id not found in the loaded Contacts table
    ''' is ignored.
    ''' </summary>
    Public Sub LogCreated(ByVal Id As String, ByVal logRef As String)
        Dim dr As DataRow = ContactsTable.Rows.Find(Id)
        If Not (dr Is Nothing) Then
            dr("Descriptor") = CType(dr("Descriptor"), Integer)
            dr.EndEdit()
        End If
    End Sub

    Public Sub NewInterview(ByVal Id As String)
        RaiseEvent OnNewInterview(Id)
    End Sub

    Public Sub SkillClicked(ByVal skill As String)
        RaiseEvent OnSkillClicked(skill)
    End Sub

    Public Sub ContactSummaryOpened(ByVal Id As String)
        RaiseEvent OnContactSummary(Id)
    End Sub

    Public Sub MandatoryField(ByVal table As String, ByVal field As String, ByVal Id As String)
        RaiseEvent OnMandatoryField(table, field, Id)
    End Sub

    Public Sub SetReadOnly()
        RaiseEvent OnReadOnly()
    End Sub

    Public Sub SkillsChanged()
        RaiseEvent OnSkillsChanged()
    End Sub

    Public Sub ContactClicked(ByVal Id As String)
        RaiseEvent OnContactClicked(Id)
    End Sub

    Public Sub CompanyClicked(ByVal Id As String)
        RaiseEvent OnCompanyClicked(Id)
    End Sub

    Public Sub VacancyClicked(ByVal Id As String)
        RaiseEvent OnVacancyClicked(Id)
    End Sub

    Public Sub ReShow()
        RaiseEvent OnReShow()
    End Sub

    Public Sub DateSelected(ByVal dt As Date)
        RaiseEvent OnDateSelected(dt)
    End Sub

    ''' <summary>
    ''' The event is raised before ActiveContact is updated, so handlers that read ActiveContact
    ''' still see the previously active id; OpenCompany and OpenVacancy follow the same order.
    ''' </summary>
    Public Sub OpenContact(ByVal Id As String)
        RaiseEvent OnOpenContact(Id)
        ActiveContact = Id
    End Sub

    Public Sub OpenCompany(ByVal Id As String)
        RaiseEvent OnOpenCompany(Id)
        ActiveCompany = Id
    End Sub

    Public Sub OpenVacancy(ByVal Id As String)
        RaiseEvent OnOpenVacancy(Id)
        ActiveVacancy = Id
    End Sub

    Public Sub ClearContact()
        RaiseEvent OnClearContact()
    End Sub

    Public Sub ClearCompany()
        RaiseEvent OnClearCompany()
    End Sub

    Public Sub ClearVacancy()
        RaiseEvent OnClearVacancy()
    End Sub

    ''' <summary>
    ''' Calls endedit late-bound on each object registered through EditStart, skipping Nothing
    ''' entries, then raises OnEditComplete. If one endedit throws, the rest are skipped and
    ''' OnEditComplete is not raised. The list is kept afterwards, so the same objects are visited
    ''' again on the next call until ClearEditList runs.
    ''' </summary>
    Public Sub EndEdits()
        Dim obj As Object = Nothing
        Try

            For Each obj In EditInProgress
                If obj Is Nothing Then
                Else
                    obj.endedit()
                End If
            Next

            RaiseEvent OnEditComplete()

        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Public Sub CloseForms()
        RaiseEvent OnCloseForms()
    End Sub

    Public Sub SectorChanged(ByVal Id As String, ByVal sector As String)
        RaiseEvent OnSectorChanged(Id, sector)
    End Sub

    Public Sub PositionChanged(ByVal Id As String, ByVal position As String)
        RaiseEvent OnPositionChanged(Id, position)
    End Sub
    ''' <summary>
    ''' Adds a LogItems row with default values to the local table only; ItemId is left unset and
    ''' nothing is sent to the server, so the row stays pending until the dataset is saved.
    ''' </summary>
    Public Function CreateLogRecord() As DataRow
        Dim logId As String = RSObjectModel.Application.Factory.GetStringKey()
        Dim logTable As DataTable = dsDataSet.Tables("LogItems")

        Dim newrow As DataRow
        newrow = logTable.NewRow

        newrow(0) = logId
        newrow("LogDate") = Date.Now
        newrow("Subject") = ""
        newrow("Type") = 0
        newrow("ShortUser") = sShortUser
        newrow("Icon") = 1
        newrow("HasLogData") = False
        newrow("UserId") = userId

        newrow("Tag") = 0

        logTable.Rows.Add(newrow)
        Return newrow
    End Function

    Public Enum enuAttachmentType
        Notes
    End Enum

    Public Enum enuAttachmentId
        CompanyBanner = 44
    End Enum

    ''' <summary>
    ''' Shorthand for a log with icon 0, the current time and no company id.
    ''' </summary>
    Public Function CreateLog(ByVal iType As Integer, ByVal Id As String, ByVal Subject As String, Optional ByVal Text As String = "") As String
        Return CreateLog(iType, Id, Subject, Text, 0, DateTime.Now, "")
    End Function

    ''' <summary>
    ''' Creates a log item for Id, writes it to the server and returns its generated key, or Nothing
    ''' on failure. Depending on the type, it also stamps the related vacancy's or contact's
    ''' LastUpdate on the server. When Text is not empty, the text is stored in one of three ways
    ''' chosen from the LogItems schema.
    ''' </summary>
    Public Function CreateLog(ByVal iType As Integer, ByVal Id As String, ByVal Subject As String, ByVal Text As String, ByVal icon As Integer, ByVal logdate As Date, ByVal companyId As String) As String
        Dim logId As String = RSObjectModel.Application.Factory.GetStringKey()

        Try

            ' Lets an instance that never loaded data still create logs, by fetching only the
            ' three log tables.
            If dsDataSet Is Nothing Then
                Dim al As New ArrayList From {"LogItems", "LogDataIndex", "LogData"}
                dsDataSet = DataProperties.GetSubDataSet(al)
            End If

            ' For types 1 and 6, Id is used as a vacancy JobNumber. The server stamp drops the
            ' seconds, so a log written at 14:37:52 sets LastUpdate to minute 14:37 with seconds
            ' 00.
            If iType = 1 Or iType = 6 Then
                DataSave.SQLNonQuery($"Update Vacancies Set LastUpdate ='{DateTime.Now.ToString("yyyy-MM-ddTHH:mm:00")}' Where JobNumber='{EscapeSql(Id)}'")
            End If
            Dim logTable As DataTable = dsDataSet.Tables("LogItems")
            ' BeginLoadData suspends notifications, index upkeep and constraints on LogItems until
            ' EndLoadData below.
            logTable.BeginLoadData()

            Dim newrow As DataRow
            newrow = logTable.NewRow

            newrow(0) = logId
            newrow("ItemId") = Id
            newrow("LogDate") = logdate
            ' Subjects longer than 500 characters are cut to their first 500.
            newrow("Subject") = StringLimit(Subject, 500)
            newrow("Type") = iType
            newrow("ShortUser") = sShortUser
            newrow("Icon") = icon

            ' HasLogData decides below whether any text storage happens at all.
            If String.IsNullOrEmpty(Text) Then
                newrow("HasLogData") = False
            Else
                newrow("HasLogData") = True
            End If
            newrow("UserId") = userId

            newrow("Tag") = 0
            newrow.EndEdit()

            'patch the logitems to add the company id if a company contact
            If Not String.IsNullOrEmpty(companyId) And (iType = 0 Or iType = 5) Then
                ' CompanyId is written only for types 0 and 5 with a non-empty companyId, and only
                ' when the loaded LogItems schema has that column; otherwise the column keeps its
                ' default.
                If (dsDataSet.Tables("LogItems").Columns.Contains("CompanyId")) Then
                    newrow("CompanyId") = companyId
                End If
            End If

            ' For types 0 and 5, Id is treated as a ContactId, and that contact's LastUpdate is
            ' stamped on the server with the seconds zeroed.
            If iType = 0 Or iType = 5 Then
                Dim m_logtime As String = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:00")
                Dim sqlCommand As String = $"Update Contacts Set LastUpdate = '{m_logtime}' where ContactId='{EscapeSql(Id)}'"
                DataServer.SQLQuery(sqlCommand)
            End If

            dsDataSet.Tables("LogItems").Rows.Add(newrow)
            logTable.EndLoadData()

            ' A log without text needs only the item insert, so it returns here.
            If Not newrow("HasLogData") Then
                SaveLogItemToServer(newrow)
                Return logId
            End If


            ' The storage path is chosen from the LogItems schema. A LogDataPath column means the
            ' text goes to a file, a LogDataId column means it goes into one LogData row, and with
            ' neither the text is split into LogData chunks linked through LogDataIndex.
            If logTable.Columns.Contains("LogDataPath") Then
                newrow("LogDataPath") = SaveToBlob(CType(newrow(0), String), Text)
                newrow.EndEdit()
                SaveLogItemToServer(newrow, "LogDataPath")
                Return logId
            ElseIf logTable.Columns.Contains("LogDataId") Then
                newrow("LogDataId") = SaveDirect(Text) 'stores text as string
                newrow.EndEdit()
                SaveLogItemToServer(newrow, "LogDataId")
                Return logId
            Else
                Dim seqNo As Integer = 0
                Dim ix As Integer = 0

                ' The item is inserted before its chunks, and each chunk and each index row is
                ' then sent as its own SQL statement.
                SaveLogItemToServer(newrow)
                Dim logDataEntries As New ArrayList
                ' Cuts 3000-character chunks while more than 3000 characters remain. For 7000
                ' characters this yields chunks at 0 and 3000 with SeqNo 0 and 1, and the
                ' remaining 1000 become SeqNo 2 below. For exactly 6000 characters the loop yields
                ' one chunk and the remainder yields the second.
                While ix + 3000 < Text.Length
                    logDataEntries.Add(LogDataEntry(Text.Substring(ix, 3000), seqNo))
                    ix += 3000
                    seqNo += 1
                End While

                ' The last piece holds between 1 and 3000 characters, so no empty chunk is
                ' written.
                If ix < Text.Length Then
                    logDataEntries.Add(LogDataEntry(Text.Substring(ix, Text.Length - ix), seqNo))
                End If

                CreateLogIndex(logDataEntries, newrow(0))
                Return logId
            End If

        Catch e As Exception
            ' Errors are shown and Nothing is returned, while the Finally block still raises
            ' OnNewLog with the generated key.
            MessageBox.Show(e.ToString())
            Return Nothing
        Finally
            RaiseEvent OnNewLog(Id, logId)
        End Try
    End Function

    ''' <summary>
    ''' Inserts one LogItems row with an SQL statement built from the row's values, optionally
    ''' including the LogDataId or LogDataPath column named by dataCol. It then accepts the row
    ''' locally so a later dataset save skips it.
    ''' </summary>
    Private Function SaveLogItemToServer(ByRef dr As DataRow, Optional dataCol As String = "") As Boolean
        ' With SaveLogsViaBedo on, no SQL is sent and the row is not accepted, so it stays Added
        ' and goes out with the next dataset save instead.
        If CType(RSObjectModel.Application.Settings, Settings).SaveLogsViaBedo Then Return True

        ' Placeholders 0 to 9 match the ten listed columns in order; Subject is the only value
        ' marked N for Unicode.
        Dim sCommand As String = "Insert Into LogItems(LogItemId, ItemId, LogDate, Subject, Type, ShortUser, Icon, HasLogData, UserId, CompanyId) Values('{0}','{1}','{2}',N'{3}',{4},'{5}',{6},'{7}','{8}','{9}')"
        Dim sItemData As String = ""
        Select Case dataCol
            Case "LogDataId"
                ' The template contains "CompanyId" once and the closing quote-bracket "')" once,
                ' so both replacements touch only the column list and the final value. The result
                ' adds the extra column after CompanyId and a quoted {10} placeholder for
                ' sItemData.
                sCommand = sCommand.Replace("CompanyId", "CompanyId, LogDataId").Replace("')", "','{10}')")
                sItemData = dr("LogDataId").ToString()
            Case "LogDataPath"
                sCommand = sCommand.Replace("CompanyId", "CompanyId, LogDataPath").Replace("')", "','{10}')")
                sItemData = dr("LogDataPath").ToString()
        End Select

        ' The culture is switched to en-US while the values are formatted and restored to
        ' currentCulture right after.
        Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("en-US")

        Dim result As Boolean = DataSave.SQLNonQuery(String.Format(sCommand,
                                                 dr(0).ToString(),
                                                 EscapeSql(dr("ItemId").ToString()),
                                                 CDate(dr("LogDate")).ToString("yyyy-MM-ddTHH:mm:00"),
                                                 dr("Subject").ToString().Replace("'", "''"),
                                                 dr("Type").ToString(),
                                                 EscapeSql(dr("ShortUser").ToString()),
                                                 dr("Icon").ToString(),
                                                 CBool(dr("HasLogData")),
                                                 userId,
                                                 EscapeSql(dr("CompanyId").ToString()),
                                                 sItemData))
        Thread.CurrentThread.CurrentCulture = currentCulture
        ' Marks the row Unchanged, so Save and SaveChanges do not insert it a second time through
        ' GetChanges.
        dr.AcceptChanges()
        Return result

    End Function

    ''' <summary>
    ''' Inserts the whole text as a single LogData row with SeqNo 0 and returns its new key; no
    ''' local row is created.
    ''' </summary>
    Public Function SaveDirect(ByVal logData As String) As String
        Dim logDataId As String = RSObjectModel.Application.Factory.GetStringKey()
        Dim sLog As String = logData.Replace("'", "''")
        Dim sCommand As String = "Insert Into LogData (LogDataId, Text, SeqNo) Values ('{0}',N'{1}',0)"
        DataSave.SQLNonQuery(String.Format(sCommand, logDataId, sLog))
        Return logDataId
    End Function

    ''' <summary>
    ''' Writes the text through DataFiles under LogData\MMyyyy\ named by the log key, so files are
    ''' grouped by the month of saving, and returns that relative path for the LogDataPath column.
    ''' </summary>
    Private Function SaveToBlob(ByVal logId As String, ByVal logData As String) As String
        Dim sSubPath As String = Date.Today.ToString("MMyyyy")
        Dim sPath As String = "LogData\" + sSubPath + "\" + logId + ".txt"
        DataFiles.SaveStringToFile(logData, sPath)
        Return sPath
    End Function

    ''' <summary>
    ''' Truncates to at most len characters; for example, "abcdef" with len 3 gives "abc". str must
    ''' not be Nothing, because its Length is read.
    ''' </summary>
    Public Function StringLimit(ByVal str As String, ByVal len As Integer) As String
        If str.Length > len Then
            Return str.Substring(0, len)
        Else
            Return str
        End If
    End Function

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal; O'Neil becomes
    ''' O''Neil, and Nothing is passed through.
    ''' </summary>
    Private Function EscapeSql(ByVal value As String) As String
        If value Is Nothing Then Return Nothing
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Adds one text chunk to the local LogData table, inserts it on the server with its sequence
    ''' number, and returns the new LogDataId for CreateLogIndex.
    ''' </summary>
    Private Function LogDataEntry(ByRef text As String, ByVal seq As Integer) As String

        Dim newrow As DataRow
        Dim logTable As DataTable = dsDataSet.Tables("LogData")

        newrow = logTable.NewRow


        newrow(0) = RSObjectModel.Application.Factory.GetStringKey()
        newrow(1) = text
        newrow(2) = seq
        newrow.EndEdit()

        dsDataSet.Tables("LogData").Rows.Add(newrow)
        ' this is a workaround for the missing datestamp migaration of LogData
        Dim sLog As String = EscapeSql(text)
        Dim sCommand As String = "Insert Into LogData (LogDataId, Text, SeqNo) Values ('{0}',N'{1}',{2})"
        DataSave.SQLNonQuery(String.Format(sCommand, newrow(0).ToString(), sLog, seq.ToString()))

        ' Accepted locally because the server insert above already stored the chunk, so a dataset
        ' save must not send it again.
        newrow.AcceptChanges()
        Return newrow(0)
    End Function

    ''' <summary>
    ''' For each chunk key, in the order the chunks were cut, adds a LogDataIndex row linking the
    ''' log item to that chunk, both locally and on the server, then accepts it.
    ''' </summary>
    Private Sub CreateLogIndex(ByRef logDataEntries As ArrayList, ByVal LogItemId As String)
        Dim ix As String
        Dim newrow As DataRow
        Dim sCommand As String = "Insert Into LogDataIndex(LogDataIndexId, LogItemId, LogDataId) Values ('{0}','{1}','{2}')"
        For Each ix In logDataEntries
            newrow = dsDataSet.Tables("LogDataIndex").NewRow()
            newrow(0) = RSObjectModel.Application.Factory.GetStringKey()
            newrow(1) = LogItemId
            newrow(2) = ix
            newrow.EndEdit()
            dsDataSet.Tables("LogDataIndex").Rows.Add(newrow)

            DataSave.SQLNonQuery(String.Format(sCommand, newrow(0).ToString(), LogItemId, newrow(2).ToString()))
            newrow.AcceptChanges()
        Next

    End Sub

    ''' <summary>
    ''' Fills the row that GetNewAttachment has already added to AttachmentsTable and raises
    ''' OnNewAttachment with its key. Nothing is sent to the server here; the row stays Added until
    ''' the dataset is saved.
    ''' </summary>
    Public Function CreateAttachment(ByVal iType As Integer, ByVal Id As String, ByVal AttachType As Integer, ByVal Ref As String, ByVal Folder As String, ByVal Filename As String, ByVal Text As String) As DataRow

        Dim newRow As DataRow
        newRow = GetNewAttachment()
        newRow.BeginEdit()

        newRow("Id") = Id
        newrow("Type") = iType
        newRow("AttachmentType") = AttachType
        newrow("Ref") = Ref
        newrow("Folder") = Folder
        newrow("Filename") = Filename
        newRow("Text") = Text
        newRow("DateAttached") = Date.Now

        newRow.EndEdit()

        RaiseEvent OnNewAttachment(newRow(0))
        Return newRow
    End Function

    ''' <summary>
    ''' Queues the sender for EndEdits; adding the same object twice has no effect.
    ''' </summary>
    Public Sub EditStart(ByVal sender As Object)
        If Not EditInProgress.Contains(sender) Then
            EditInProgress.Add(sender)
        End If

    End Sub

    ''' <summary>
    ''' Marks every pending change as accepted without saving it, so a later Save or SaveChanges no
    ''' longer sends those changes.
    ''' </summary>
    Public Sub AcceptChanges()

        If Not (dsDataSet Is Nothing) Then
            dsDataSet.AcceptChanges()
        End If


    End Sub

    Public Sub OpenOtherContact(ByVal Id As String)

        RaiseEvent OnOpenOtherContact(Id)

    End Sub

    ''' <summary>
    ''' Fills the Journal row by column position, so the Journal table's column order must match.
    ''' Entity ids are cut to 30 characters and names to 100. The row is only added locally and
    ''' waits for a dataset save.
    ''' </summary>
    Public Function AddJournalEntry(ByVal jevent As Integer, ByVal entityId As String, ByVal name As String, ByVal text As String) As DataRow

        Dim newrow As DataRow = dsDataSet.Tables("Journal").NewRow()
        newrow(0) = RSObjectModel.Application.Factory.GetStringKey()

        newrow(1) = Date.Now
        newrow(2) = jevent
        newrow(3) = RSObjectModel.Application.LoginName
        newrow(4) = text
        newrow(5) = 0
        newrow(6) = ""
        newrow(7) = StringLimit(entityId, 30)
        newrow(8) = StringLimit(name, 100)
        newrow("UserId") = userId
        newrow.EndEdit()

        dsDataSet.Tables("Journal").Rows.Add(newrow)
        Return newrow

    End Function

    ''' <summary>
    ''' Writes a journal row directly to the server, with no local row, and returns the new event
    ''' id; on failure the error is shown but the id is still returned.
    ''' </summary>
    Public Function InsertJournalEntry(ByVal jevent As Integer, ByVal entityId As String, ByVal name As String, ByVal text As String) As String

        Dim sCommand As String = "Insert Into Journal (EventId, EventDate, Event, Username, Text, EntityId, Name) Values ('{0}','{1}',{2},N'{3}',N'{4}','{5}',N'{6}')"

        Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("en-US")
        Dim EventId As String = RSObjectModel.Application.Factory.GetStringKey()
        Try

            If Not String.IsNullOrEmpty(text) Then text = text.Replace("'", "''")
            ' The entity id is truncated before escaping, so a doubled quote is never cut in half,
            ' and the stored value is at most 30 characters. Empty or Nothing values are left
            ' untouched and format as empty literals.
            If Not String.IsNullOrEmpty(entityId) Then entityId = EscapeSql(StringLimit(entityId, 30))
            If Not String.IsNullOrEmpty(name) Then name = name.Replace("'", "''")

            Cursor.Current = Cursors.WaitCursor
            DataSave.SQLNonQuery(String.Format(sCommand, EventId, Date.Now.ToString("yyyy-MM-ddTHH:mm:00"), jevent.ToString(), EscapeSql(RSObjectModel.Application.LoginName), text, entityId, name))

        Catch e As Exception
            MessageBox.Show(e.ToString)
        Finally
            Thread.CurrentThread.CurrentCulture = currentCulture
            Cursor.Current = Cursors.Default
        End Try

        Return EventId
    End Function

    ''' <summary>
    ''' Builds the list of record ids the current user may only view, based on which user-control
    ''' settings are on. Administrators and DB admins skip this entirely, so IsReadOnlyUser stays
    ''' False for them. Ids are appended on every call, and repeated ids do not change
    ''' IsReadOnlyUser.
    ''' </summary>
    Public Sub SetUserControls()

        If CType(RSObjectModel.Application.Settings, Settings).IsAdministrator() Or CType(RSObjectModel.Application.Settings, Settings).IsDBAdmin() Then Exit Sub

        If CType(RSObjectModel.Application.Settings, Settings).HasCandidateUserControl Then
            ' scan the contacts table for candidates
            Dim drCandidate() As DataRow = ContactsTable.Select("Descriptor = 2")
            If drCandidate.Length > 0 Then
                If userControl Is Nothing Then
                    userControl = New List(Of String)
                End If
                For Each dr In drCandidate
                    If CheckUserControl(dr("Username").ToString) Then
                        userControl.Add(dr(0))
                    End If
                Next
            End If
        End If

        If CType(RSObjectModel.Application.Settings, Settings).HasClientUserControl Then
            ' scan the contacts table for clients
            Dim drCandidate() As DataRow = ContactsTable.Select("Descriptor = 1")
            If drCandidate.Length > 0 Then
                If userControl Is Nothing Then
                    userControl = New List(Of String)
                End If

                For Each dr In drCandidate
                    If CheckUserControl(dr("Username").ToString) Then
                        userControl.Add(dr(0))
                    End If
                Next
            End If
        End If

        ' The client setting also covers companies, which are checked against their Owner column
        ' instead.
        If CType(RSObjectModel.Application.Settings, Settings).HasClientUserControl Then
            If userControl Is Nothing Then
                userControl = New List(Of String)
            End If

            For Each dr As DataRow In CompaniesTable.Rows
                If CheckUserControl(dr("Owner").ToString) Then
                    userControl.Add(dr(0))
                End If
            Next

        End If

        ' Vacancies are checked against their Username owner.
        If CType(RSObjectModel.Application.Settings, Settings).HasVacancyUserControl Then

            ' scan the vacancies table for vacancies 
            If userControl Is Nothing Then
                userControl = New List(Of String)
            End If

            For Each dr As DataRow In VacanciesTable.Rows
                If CheckUserControl(dr("Username").ToString()) Then
                    userControl.Add(dr(0))
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns True when a record owned by user should be read-only for the logged-in user. A
    ''' user's own records are always editable, and a non-manager cannot edit anyone else's. A
    ''' manager can edit records of users in a team they manage. For example, manager M may edit
    ''' records of user U when U's TeamId points to a team whose TeamManager is M. An unknown user
    ''' or a missing team gives True.
    ''' </summary>
    Private Function CheckUserControl(ByVal user As String) As Boolean
        If user = RSObjectModel.Application.LoginName Then Return False

        If Not CType(RSObjectModel.Application.Settings, Settings).IsManager() Then Return True
        Dim dra() As DataRow = dtUsers.Select($"Username = '{EscapeSql(user)}'")
        If dra.Length = 0 Then
            Return True 'user not recognised
        Else
            Dim dr As DataRow = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Teams").Rows.Find(dra(0)("TeamId").ToString())
            If dr Is Nothing Then
                'did not find a team
                Return True
            ElseIf dr("TeamManager").ToString() = RSObjectModel.Application.LoginName Then
                Return False
            Else
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' A record is read-only only when SetUserControls listed its id.
    ''' </summary>
    Public Function IsReadOnlyUser(ByVal Id As String) As Boolean
        If userControl Is Nothing Then Return False

        If userControl.Contains(Id) Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Re-reads the contact row from the server, plus its log items, attachments and interviews
    ''' dated after the start of yesterday, and merges them into the loaded tables.
    ''' OnContactRefreshed is raised only if every query succeeds; otherwise the error is shown.
    ''' </summary>
    Public Sub RefreshContact(ByVal contactId As String)
        Try
            Dim sSearch As String = $"Select * from Contacts Where ContactId='{EscapeSql(contactId)}'"
            Dim dt As DataTable = DataServer.SQLQuery(sSearch)
            If dt.Rows.Count > 0 Then
                dt.TableName = "Contacts"
                ' Merge matches rows on the primary key, so an already loaded row is overwritten
                ' with the server values, and a new one is added.
                dsDataSet.Tables("Contacts").Merge(dt)
            End If

            ' Yesterday's date with no time part, so the filters keep records from yesterday 00:00
            ' onward.
            Dim logDate As Object = Date.Today.AddDays(-1).ToString("yyyy-MM-dd")
            sSearch = $"Select * From LogItems Where LogDate>'{logDate}' AND ItemId ='{EscapeSql(contactId)}'"
            dt = DataServer.SQLQuery(sSearch)
            If dt.Rows.Count > 0 Then
                dt.TableName = "LogItems"
                dsDataSet.Tables("LogItems").Merge(dt)
            End If

            sSearch = $"Select * From Attachments where DateAttAched>'{logDate}' AND Id='{EscapeSql(contactId)}'"
            dt = DataServer.SQLQuery(sSearch)
            If dt.Rows.Count > 0 Then
                dt.TableName = "Attachments"
                dsDataSet.Tables("Attachments").Merge(dt)
            End If

            sSearch = $"Select * from Interviews Where CandidateId='{EscapeSql(contactId)}' AND RegDate>'{logDate}'"
            dt = DataServer.SQLQuery(sSearch)
            If dt.Rows.Count > 0 Then
                dt.TableName = "Interviews"
                dsDataSet.Tables("Interviews").Merge(dt)
            End If
            dt.Dispose()
            RaiseEvent OnContactRefreshed(contactId)
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' For a stored contact, journals the deletion through DiaryData with the display name, id and
    ''' the row's second column, then deletes it on the server. The contact must be loaded in
    ''' ContactsTable. When NewItem is True, nothing is journaled or deleted.
    ''' </summary>
    Public Sub DeleteContact(ByVal Id As String)
        If Not NewItem Then
            Dim dr As DataRow = ContactsTable.Rows.Find(Id)
            Dim newrow As DataRow = DiaryData.AddJournalEntry(RRdata.JournalEvent.ContactDeleted, 0)
            newrow("Name") = dr("DisplayName").ToString()
            newrow("EntityId") = Id
            newrow("Value") = dr(1)
            newrow.EndEdit()
            DataSave.DeleteItem("Contacts", Id)
        End If
    End Sub

    Public Sub DeleteCompany(ByVal Id As String)
        If Not NewItem Then
            Dim dr As DataRow = CompaniesTable.Rows.Find(Id)
            Dim newrow As DataRow = DiaryData.AddJournalEntry(RRdata.JournalEvent.CompanyDeleted, 0)
            newrow("Text") = dr("CompanyName").ToString
            newrow("EntityId") = Id
            newrow.EndEdit()
            DataSave.DeleteItem("Companies", Id)
        End If
    End Sub

    ''' <summary>
    ''' Deletes on the server without a NewItem check or journal entry.
    ''' </summary>
    Public Sub DeleteVacancy(ByVal Id As String)
        DataSave.DeleteItem("Vacancies", Id)
    End Sub

    ''' <summary>
    ''' Loads the full contact set for Id, replacing the working DataSet, and points drItem at the
    ''' contact row. An empty Id marks the component as a new item; NewItem is never reset to False
    ''' here.
    ''' </summary>
    Public Function GetContactData(ByVal Id As String) As Boolean
        Try
            sContactId = Id

            If Id = "" Then NewItem = True
            dsDataSet = DataServer.GetContactSet(Id)


            drItem = ContactsTable.Rows.Find(Id)
            Return True
        Catch Ex As System.Net.Sockets.SocketException
            ' Network failures return False without a message; any other error is shown first.
            Return False

        Catch Ex As System.Net.WebException
            Return False

        Catch e As Exception
            MessageBox.Show(e.ToString())
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Returns the loaded contact row, or fetches it from the server and imports it when missing;
    ''' returns Nothing when the server has no such contact. Either way, drItem ends up on the
    ''' returned row.
    ''' </summary>
    Public Function FindContact(ByVal Id As String) As DataRow

        ' see if the contact has already been loaded
        Dim newRow As DataRow
        newRow = ContactsTable.Rows.Find(Id)
        If Not (newRow Is Nothing) Then
            drItem = newRow
            Return newRow
        Else

            Dim dtContact As DataTable = DataServer.GetContact(Id)
            ' The fetched rows are accepted before import and accepted again afterwards, so the
            ' imported contact is Unchanged and a save does not try to insert it.
            dtContact.AcceptChanges()

            ' import the new contact record
            If dtContact.Rows.Count = 0 Then
                Return Nothing
            Else
                ContactsTable.ImportRow(dtContact.Rows(0))

                drItem = ContactsTable.Rows.Find(Id)
                drItem.AcceptChanges()

                ' dispose temporary set
                dtContact.Dispose()
                Return drItem
            End If
        End If
    End Function

    ''' <summary>
    ''' Copies the loaded contact row into a new Contact object, also kept in ContactObj, and
    ''' returns it. Null numbers become 0, null dates become Date.MinValue, and null flags become
    ''' False. The AndAlso checks keep DBNull from ever being converted. A missing row returns
    ''' Nothing, and a failed conversion shows the error and returns Nothing.
    ''' </summary>
    Public Function GetContactObj(ByVal Id As String) As Contact
        Dim dr As DataRow = ContactsTable.Rows.Find(Id)
        If dr Is Nothing Then Return Nothing

        Try
            ContactObj = New Contact() With {
                .ContactId = dr(0).ToString(),
                .Descriptor = dr(1),
                .Address1 = dr("Address1").ToString(),
                .Address2 = dr("Address2").ToString(),
                .Address3 = dr("Address3").ToString(),
                .AgreedToEmail = Not dr.IsNull("AgreedToEmail") AndAlso dr("AgreedToEmail"),
                .CandidateRef = If(dr.IsNull("CandidateRef"), 0, dr("CandidateRef")),
                .City = dr("City").ToString(),
                .Company = dr("Company").ToString(),
                .ContactSource = dr("ContactSource").ToString(),
                .ContactStatus = dr("ContactStatus").ToString(),
                .Country = dr("Country").ToString(),
                .County = dr("County").ToString(),
                .CompanyId = dr("CompanyId").ToString(),
                .CurrentSalary = If(dr.IsNull("CurrentSalary"), 0, dr("CurrentSalary")),
                .Department = dr("Department").ToString(),
                .DateCVAdded = If(dr.IsNull("DateCVAdded"), Date.MinValue, dr("DateCVAdded")),
                .DateLastCalled = If(dr.IsNull("DateLastCalled"), Date.MinValue, dr("DateLastCalled")),
                .DirectTel = dr("DirectTel").ToString(),
                .Discipline = dr("Discipline").ToString(),
                .DisplayName = dr("DisplayName").ToString(),
                .Email = dr("Email").ToString(),
                .Email2 = dr("Email2").ToString(),
                .Embargoed = Not dr.IsNull("Embargoed") AndAlso dr("Embargoed"),
                .FirstName = dr("FirstName").ToString(),
                .HomeTel = dr("HomeTel").ToString(),
                .JobTitle = dr("JobTitle").ToString(),
                .LastName = dr("LastName").ToString(),
                .Location = dr("Location").ToString(),
                .MobileTel = dr("MobileTel").ToString(),
                .Newsletter = Not dr.IsNull("Newsletter") AndAlso dr("Newsletter"),
                .Postcode = dr("Postcode").ToString(),
                .Restricted = Not dr.IsNull("Restricted") AndAlso dr("Restricted"),
                .Sector = dr("Sector").ToString(),
                .SubLocation = dr("Sublocation").ToString(),
                .Title = dr("Title").ToString(),
                .Type = dr("Type").ToString(),
                .Username = dr("Username").ToString(),
                .VoIPReference = dr("VoIPReference").ToString(),
                .WorkTel = dr("WorkTel").ToString(),
                .HomeTelTemplate = dr("HomeTelTemplate").ToString(),
                .MobileTelTemplate = dr("MobileTelTemplate").ToString(),
                .TelTemplate = dr("TelTemplate").ToString(),
                .GDPRStatus = dr("GDPRStatus").ToString(),
                .Comments = dr("Comments").ToString(),
                .StarRating = If(dr.IsNull("StarRating"), 0, dr("StarRating")),
                .RegDate = If(dr.IsNull("RegDate"), Date.MinValue, dr("RegDate")),
                .LastUpdate = If(dr.IsNull("LastUpdate"), Date.MinValue, dr("LastUpdate")),
                .AltContact = dr("AltContact").ToString(),
                .StartYear = If(dr.IsNull("StartYear"), 0, dr("StartYear")),
                .AgreedTerms = Not dr.IsNull("AgreedTerms") AndAlso dr("AgreedTerms"),
                .ChartParent = dr("ChartParent").ToString()
            }
            ' Username2 and DateStatusChanged are read only when the loaded Contacts schema has
            ' them, so older schemas still map cleanly.
            If ContactsTable.Columns.Contains("Username2") Then
                ContactObj.Username2 = dr("Username2").ToString()
            End If
            If ContactsTable.Columns.Contains("DateStatusChanged") Then
                ContactObj.DateStatusChanged = If(dr.IsNull("DateStatusChanged"), Date.MinValue, dr("DateStatusChanged"))
            End If
            Return ContactObj
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Adds a pending contact with a new key, registered at noon today rather than the current
    ''' time, owned and last edited by the current user.
    ''' </summary>
    Public Function GetNewContact() As DataRow
        Dim dr As DataRow = ContactsTable.NewRow
        dr(0) = RSObjectModel.Application.Factory.GetStringKey()
        dr("RegDate") = Date.Today.AddHours(12)
        dr("UserName") = sLogInName
        dr("UserId") = userId
        dr("LastUser") = userId

        dr.EndEdit()
        ContactsTable.Rows.Add(dr)

        Return dr
    End Function

    ''' <summary>
    ''' Merges every log item of Id into the DataSet, creating an empty DataSet first if none is
    ''' loaded. The query runs outside the Try, so its failures reach the caller.
    ''' </summary>
    Public Sub GetContactLogs(ByVal Id As String)
        Dim dt As DataTable
        dt = DataServer.SQLQuery($"Select * from LogItems Where ItemId='{EscapeSql(Id)}'")
        dt.TableName = "LogItems"

        Try
            If (dsDataSet Is Nothing) Then
                dsDataSet = GetDataSet()
            End If

            dsDataSet.Merge(dt)
            dt.Dispose()
        Catch e As Exception
            MessageBox.Show(e.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Like GetContactLogs, but only log types 2 and 7 of the company are fetched.
    ''' </summary>
    Public Sub GetCompanyLogs(ByVal CompanyId As String)
        Dim dt As DataTable
        dt = DataServer.SQLQuery($"Select * From LogItems Where ItemId='{EscapeSql(CompanyId)}' AND (Type = 2 OR Type = 7 )")
        dt.TableName = "LogItems"

        Try
            If (dsDataSet Is Nothing) Then
                dsDataSet = GetDataSet()
            End If
            dsDataSet.Merge(dt)
            dt.Dispose()
        Catch e As Exception
            MessageBox.Show(e.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the working DataSet with the vacancy set for Id; every failure returns False
    ''' silently.
    ''' </summary>
    Public Function GetVacancyData(ByVal Id As String) As Boolean

        Try
            dsDataSet = DataServer.GetVacancySet(Id)
            Return True
        Catch Ex As System.Net.Sockets.SocketException
            Return False

        Catch Ex As System.Net.WebException
            Return False
        Catch e As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the loaded vacancy, or imports it from the server as an Unchanged row; returns
    ''' Nothing when the server has none.
    ''' </summary>
    Public Function FindVacancy(ByVal ID As String) As DataRow

        ' see if the vacancy has already been loaded
        Dim newRow As DataRow
        newRow = dsDataSet.Tables("Vacancies").Rows.Find(ID)
        If Not (newRow Is Nothing) Then
            Return newRow
        Else
            ' get the vacancy from the central database
            Dim objVacs As DataTable = DataServer.GetVacancy(ID)


            ' add it to the vacancies tables
            If objVacs.Rows.Count = 0 Then
                Return Nothing
            Else
                dsDataSet.Tables("Vacancies").ImportRow(objVacs.Rows(0))
                objVacs.Dispose()

                newRow = dsDataSet.Tables("Vacancies").Rows.Find(ID)
                newRow.AcceptChanges()
                Return newRow
            End If

        End If
    End Function

    Public Function GetNewVacancy() As DataRow
        Dim newrow As DataRow = VacanciesTable.NewRow
        newrow(0) = RSObjectModel.Application.Factory.GetStringKey()
        newrow("RegDate") = Date.Now
        newrow("UserName") = RSObjectModel.Application.LoginName
        newrow("UserId") = userId
        newrow.EndEdit()
        VacanciesTable.Rows.Add(newrow)
        NewVacancy = True
        Return newrow

    End Function

    ''' <summary>
    ''' Replaces the working DataSet with the company set, passing the login name. An empty Id marks
    ''' a new item, and any failure returns False silently.
    ''' </summary>
    Public Function GetCompanyData(ByVal Id) As Boolean

        Try

            If Id = "" Then NewItem = True
            dsDataSet = DataServer.GetCompanySet(Id, sLogInName)
            ' A fresh company load starts a new record of fetched contact logs, but only when log
            ' retrieval is enabled.
            If RSObjectModel.Application.Settings.RetrieveContactLogs Then logsList = New ArrayList()
            Return True
        Catch Ex As System.Net.Sockets.SocketException
            Return False

        Catch Ex As System.Net.WebException
            Return False
        Catch e As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same cache-then-server pattern as FindVacancy, for companies.
    ''' </summary>
    Public Function FindCompany(ByVal Id As String) As DataRow

        ' see if the company has already been loaded
        Dim newRow As DataRow
        newRow = dsDataSet.Tables("Companies").Rows.Find(Id)
        If Not (newRow Is Nothing) Then
            Return newRow
        Else
            ' get the company from the central database
            Dim objCompany As DataTable = DataServer.GetCompany(Id)

            ' add it to the companies tables
            If objCompany.Rows.Count = 0 Then
                Return Nothing
            Else
                dsDataSet.Tables("Companies").ImportRow(objCompany.Rows(0))
                objCompany.Dispose()

                newRow = dsDataSet.Tables("Companies").Rows.Find(Id)
                newRow.AcceptChanges()
                Return newRow
            End If
        End If
    End Function

    ''' <summary>
    ''' Fetches logs for the given contacts in one server call, skipping contacts already in
    ''' logsList. For example, with contacts A, B and C and logsList holding B, only A and C are
    ''' fetched, and logsList becomes B, A, C. If every contact was already fetched, no call is
    ''' made.
    ''' </summary>
    Public Sub GetClientLogs(ByVal contacts As ArrayList)

        Try
            Dim clientList As ArrayList
            If (logsList.Count > 0) Then
                ' remove previously retrieved logs
                clientList = New ArrayList
                For Each s As String In contacts
                    If Not logsList.Contains(s) Then clientList.Add(s)
                Next
            Else
                clientList = contacts
            End If

            If (clientList.Count = 0) Then Exit Sub

            Dim clientSet As DataTable
            clientSet = DataServer.GetContactLogs(clientList)

            clientSet.AcceptChanges()

            dsDataSet.Merge(clientSet)
            clientSet.Dispose()

            For Each s As String In clientList
                If Not (logsList.Contains(s)) Then logsList.Add(s)
            Next

        Catch e As Exception
            ' Any failure, whatever its cause, is reported with this fixed message.
            MessageBox.Show("You must update your RS Data Service to support Get All Logs")
        End Try

    End Sub

    ''' <summary>
    ''' Adds a pending address row that holds nothing but its new key.
    ''' </summary>
    Public Function GetNewAddress() As DataRow
        Dim newrow As DataRow
        newrow = dsDataSet.Tables("Addresses").NewRow

        newrow(0) = RSObjectModel.Application.Factory.GetStringKey()
        newrow.EndEdit()

        dsDataSet.Tables("Addresses").Rows.Add(newrow)

        Return newrow
    End Function

    ''' <summary>
    ''' Returns the loaded address with this key, or merges it from the server and looks it up
    ''' again; any failure, or an address the server does not have, gives Nothing.
    ''' </summary>
    Public Function FindAddress(ByVal Key As String) As DataRow

        Try

            Dim newRow As DataRow
            newRow = dsDataSet.Tables("Addresses").Rows.Find(Key)
            If Not (newRow Is Nothing) Then
                Return newRow
            Else
                Dim objData As DataTable = DataServer.SelectFromTable("Addresses", $"Key = '{EscapeSql(Key)}'")
                objData.AcceptChanges()

                dsDataSet.Merge(objData)
                objData.Dispose()
            End If

            Return dsDataSet.Tables("Addresses").Rows.Find(Key)

        Catch
            Return Nothing
        End Try


    End Function

    ''' <summary>
    ''' Creates the DataSet lazily from DataServer's empty set, so later merges have a schema to
    ''' land in.
    ''' </summary>
    Public Function GetDataSet() As DataSet

        If dsDataSet Is Nothing Then dsDataSet = DataServer.GetEmptyDataSet
        Return dsDataSet

    End Function

    ''' <summary>
    ''' SearchString goes to the server as the filter unchanged, so callers must escape any values
    ''' they put in it. The rows arrive accepted and merge as Unchanged.
    ''' </summary>
    Public Sub GetAttachments(ByVal SearchString As String)

        ' get the objects from the central db
        Dim objData As DataTable = DataServer.SelectFromTable("Attachments", SearchString)
        objData.AcceptChanges()

        dsDataSet.Merge(objData)
        objData.Dispose()
    End Sub

    ''' <summary>
    ''' Fetches a contact's log items at most once, and only when log retrieval is on; logsList must
    ''' already exist, which GetCompanyData ensures under that same setting.
    ''' </summary>
    Public Sub GetLogs(ByVal ContactId As String)

        If Not CType(RSObjectModel.Application.Settings, Settings).RetrieveContactLogs Then Exit Sub
        If logsList.Contains(ContactId) Then Exit Sub

        Dim objData As DataTable = DataServer.SelectFromTable("LogItems", $"ItemId = '{EscapeSql(ContactId)}'")

        objData.AcceptChanges()
        dsDataSet.Merge(objData)
        objData.Dispose()
        logsList.Add(ContactId)
    End Sub


    ''' <summary>
    ''' Merges the sector and segment instances for contactId; the table names are set so Merge
    ''' lands them in the matching DataSet tables. Errors are shown, and the cursor is always
    ''' restored.
    ''' </summary>
    Public Sub GetSectorInstances(ByVal contactId As String)
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim objSectors As DataTable = DataServer.SelectFromTable("SectorInstances", $"ObjectId = '{EscapeSql(contactId)}'")
            objSectors.TableName = "SectorInstances"
            objSectors.AcceptChanges()
            dsDataSet.Merge(objSectors)
            objSectors.Dispose()

            Dim objSegments As DataTable = DataServer.SelectFromTable("SgmtInstances", $"ObjectId = '{EscapeSql(contactId)}'")
            objSegments.TableName = "SgmtInstances"
            objSegments.AcceptChanges()
            dsDataSet.Merge(objSegments)
            objSegments.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Adds a pending attachment with empty Id and Text, Type 0 and AttachmentType -1 until
    ''' CreateAttachment fills it.
    ''' </summary>
    Public Function GetNewAttachment() As DataRow
        Dim newrow As DataRow
        newrow = AttachmentsTable.NewRow
        newrow(0) = RSObjectModel.Application.Factory.GetStringKey()

        newrow("Id") = ""
        newrow("Type") = 0
        newrow("Text") = ""
        newrow("AttachmentType") = -1
        newrow.EndEdit()
        AttachmentsTable.Rows.Add(newrow)
        Return newrow
    End Function

    ''' <summary>
    ''' Adds a pending CandidatesList2 row with a new key and the current time as RegDate.
    ''' </summary>
    Public Function GetNewCandidatesList() As DataRow
        Dim newrow As DataRow
        newrow = dsDataSet.Tables("CandidatesList2").NewRow

        newrow(0) = RSObjectModel.Application.Factory.GetStringKey()
        newrow("RegDate") = Date.Now
        newrow.EndEdit()
        dsDataSet.Tables("CandidatesList2").Rows.Add(newrow)

        Return newrow
    End Function

    ''' <summary>
    ''' The server creates the contract and its integer key, so the row is accepted and merged as
    ''' Unchanged, then looked up by that key. An empty server reply gives Nothing.
    ''' </summary>
    Public Function GetNewContract() As DataRow
        Dim Id As Integer
        Dim dr As DataRow

        Dim dt As DataTable = DataServer.NewEntry("Contracts2")
        If dt.Rows.Count = 0 Then
            Return Nothing
        Else
            dt.AcceptChanges()
            dsDataSet.Merge(dt)

            Id = CType(dt.Rows(0)(0), Integer)
            dr = dsDataSet.Tables("Contracts2").Rows.Find(Id)
            dt.Dispose()
            Return dr
        End If
    End Function

    ''' <summary>
    ''' Adds a pending interview owned by the current user, not yet notified and not marked final.
    ''' </summary>
    Public Function GetNewInterview() As DataRow
        Dim newrow As DataRow
        newrow = dsDataSet.Tables("Interviews").NewRow

        newrow(0) = RSObjectModel.Application.Factory.GetStringKey()

        newrow("Username") = RSObjectModel.Application.LoginName
        newrow("UserId") = userId
        newrow("RegDate") = Date.Now
        newrow("Notified") = False
        newrow("IsFinalInterview") = False

        newrow.EndEdit()
        dsDataSet.Tables("Interviews").Rows.Add(newrow)

        Return newrow
    End Function

    ''' <summary>
    ''' Removes every row from every table and keeps the schema.
    ''' </summary>
    Public Sub Clear()
        dsDataSet.Clear()

    End Sub

    ''' <summary>
    ''' Stamps LastUpdate and LastUser on a loaded record. tp 5 is a contact, and with icon 2 its
    ''' DateLastCalled is stamped too. tp 6 is a vacancy. tp 7 always targets the active company,
    ''' whatever Id is passed. Any other tp, or a record that is not loaded, changes nothing.
    ''' </summary>
    Public Sub SetLastUpdate(ByVal Id As String, ByVal tp As Integer, ByVal icon As Integer)
        Dim dr As DataRow = Nothing

        Select Case tp
            Case 5  '    SystemDiaryTypes.Contact

                dr = dsDataSet.Tables("Contacts").Rows.Find(Id)
                If icon = 2 Then dr("DateLastCalled") = Date.Now
            Case 6  '   SystemDiaryTypes.Vacancy

                dr = dsDataSet.Tables("Vacancies").Rows.Find(Id)
            Case 7 ' SystemDiaryTypes.Company

                dr = dsDataSet.Tables("Companies").Rows.Find(sCompanyId)
            Case Else
                Exit Sub
        End Select

        If Not (dr Is Nothing) Then
            dr("Lastupdate") = Date.Now
            dr("LastUser") = userId
            dr.EndEdit()

        End If

    End Sub

    ''' <summary>
    ''' Merges rows of any table by a raw filter string, which callers must escape themselves.
    ''' </summary>
    Public Sub Search(ByVal TableName As String, ByVal SearchString As String)

        ' get the objects from the central db
        Dim objData As DataTable = DataServer.SelectFromTable(TableName, SearchString)
        objData.AcceptChanges()

        dsDataSet.Merge(objData)
        objData.Dispose()
    End Sub

    ''' <summary>
    ''' Sends all pending changes in one DataSave call and accepts them locally afterwards. The
    ''' reply from SaveData is not checked. Returns False with no DataSet, True when nothing
    ''' changed, and False after showing an error.
    ''' </summary>
    Public Function Save() As Boolean

        Try

            If (dsDataSet Is Nothing) Then Return False

            If Not dsDataSet.HasChanges() Then Return True

            Dim dsSave As DataSet = dsDataSet.GetChanges
            DataSave.SaveData(dsSave)
            dsSave.Dispose()
            RSObjectModel.Application.ShowStatus(Me, "Changes Saved")
            dsDataSet.AcceptChanges()
            Return True
        Catch e As Exception
            MessageBox.Show("Save " + e.ToString)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Saves only one table's pending changes. Its schema is cloned into a separate DataSet, the
    ''' changes are merged in and sent, and only that table is accepted. With no changes the Exit
    ''' runs inside the Try, and Finally still restores the cursor.
    ''' </summary>
    Public Sub SaveTable(ByVal Table As String)

        Try
            Cursor.Current = Cursors.WaitCursor
            Dim dsSave As DataSet = New DataSet()
            dsSave.Tables.Add(dsDataSet.Tables(Table).Clone)
            Dim dt As DataTable = dsDataSet.Tables(Table).GetChanges
            If dt Is Nothing Then Exit Sub
            dsSave.Merge(dt)
            DataSave.SaveData(dsSave)
            dsSave.Dispose()
            dt.Dispose()
            dsDataSet.Tables(Table).AcceptChanges()


        Catch e As Exception
            MessageBox.Show(e.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Queues a file for DeleteTempFiles, ignoring repeats.
    ''' </summary>
    Public Sub AddToDeleteList(ByVal Filename As String)
        If alTempFiles.Contains(Filename) Then Exit Sub
        alTempFiles.Add(Filename)
    End Sub

    ''' <summary>
    ''' Deletes each queued file and then empties the queue. If a delete throws, the rest are
    ''' skipped silently and the queue keeps every name, so a later call tries them again.
    ''' </summary>
    Public Sub DeleteTempFiles()
        Dim s As String = Nothing
        Try
            For Each s In alTempFiles
                File.Delete(s)
            Next
            alTempFiles.Clear()
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Unlike Save, checks DataSave's reply case-insensitively for "ok" and never calls
    ''' AcceptChanges, so rows stay pending locally even after a successful save.
    ''' </summary>
    Public Sub SaveChanges()
        Try
            If Not dsDataSet.HasChanges Then
                RSObjectModel.Application.ShowStatus(Me, "There are no changes to save")
                Exit Sub
            End If

            Dim dsSave As DataSet = dsDataSet.GetChanges
            If dsSave Is Nothing Then Exit Sub

            Cursor.Current = Cursors.WaitCursor
            Dim Answer As String = DataSave.SaveData(dsSave).ToLower()

            If String.Equals("ok", Answer) Then
                RSObjectModel.Application.ShowStatus(Me, "Changes Saved")
            Else
                MessageBox.Show("Error in Save - Please try again")
            End If
        Catch e As Exception
            MessageBox.Show("SaveChanges " + e.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Shorter journal overload: column 4 gets empty text and column 5 gets value. The row is added
    ''' locally as pending without entity or name columns.
    ''' </summary>
    Public Function AddJournalEntry(ByVal item As Integer, ByVal value As Integer) As DataRow

        Dim newrow As DataRow = dsDataSet.Tables("Journal").NewRow()
        newrow(0) = RSObjectModel.Application.Factory.GetStringKey()

        newrow(1) = Date.Now
        newrow(2) = item
        newrow(3) = RSObjectModel.Application.LoginName
        newrow(4) = ""
        newrow(5) = value
        newrow("UserId") = userId
        dsDataSet.Tables("Journal").Rows.Add(newrow)
        Return newrow

    End Function

End Class
