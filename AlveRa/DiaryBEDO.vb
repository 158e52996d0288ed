' Works as a caching front end for the shared data set RRdata.dsDataSet1: lookups check the local
' tables first, and only on a miss do they fetch rows from RRdata.DataServer and merge them in.
' New diary and journal rows are only added locally; Save later sends every pending change, except
' Contacts edits, to RRdata.DataSave in one batch. A forms timer handed in through SetTimer calls
' UpdateTables every ten minutes. UpdateTables saves, reloads the user's diary and raises
' OnDiaryUpdate, using an Interlocked flag to turn away overlapping calls. The Outlook methods
' share the objOutlook and objItem fields with SetAccount, which picks the sending account for the
' item that was just created.
Imports System.Threading
Imports System.Net.Sockets

Public Class DiaryBEDO
    Inherits System.ComponentModel.Component

#Region " Component Designer generated code "

    ''' <summary>
    ''' Chains to the parameterless constructor and then registers with the container, so Container
    ''' must not be Nothing or the Add call throws.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    ''' <summary>
    ''' lastDiaryUpdate starts at midnight today, so the first UpdateTables call passes the time
    ''' check at once. For example, if the component is created at 14:30, the gap is already 870
    ''' minutes.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        lastDiaryUpdate = System.DateTime.Today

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
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

#End Region

    ''' <summary>
    ''' Rebuilt by each CallBacks call, which first disposes the previous view.
    ''' </summary>
    Private dvCallBacks As DataView
    Private sContactId As String
    Private objParent As Object
    ''' <summary>
    ''' Moves forward only after a successful save and diary reload, so a failed save leaves the
    ''' next call free to retry.
    ''' </summary>
    Private lastDiaryUpdate As DateTime
    ''' <summary>
    ''' 0 means idle and 1 means an UpdateTables call is in progress; it is changed only through
    ''' Interlocked.CompareExchange or reset to 0 at the end of that call.
    ''' </summary>
    Private syncPoint As Integer = 0

    ''' <summary>
    ''' Stays Nothing until SetTimer runs; UpdateTables stops and starts it, so SetTimer must come
    ''' first, or the resulting exception is shown in a message box.
    ''' </summary>
    Private WithEvents Timer2 As System.Windows.Forms.Timer

    ''' <summary>
    ''' Assigning to the WithEvents field moves the Tick handling onto the caller's timer; the
    ''' parameter is only read, never reassigned.
    ''' </summary>
    Public Sub SetTimer(ByRef Timer As System.Windows.Forms.Timer)

        Timer2 = Timer
        Timer2.Interval = 600000 '60000 = 1 minute, 10 minutes
        Timer2.Start()

    End Sub

    Public Sub StopClock()

    End Sub

    Public Sub StartClock()

    End Sub

    ''' <summary>
    ''' Lets other code notify listeners without reloading anything from the server.
    ''' </summary>
    Public Sub OnDiaryUpdated()

        RaiseEvent OnDiaryUpdate()

    End Sub

    Public ReadOnly Property ContactsTable() As DataTable
        Get

            Return RRdata.dsDataSet1.Tables("Contacts")

        End Get
    End Property

    Public ReadOnly Property CompaniesTable() As DataTable
        Get

            Return RRdata.dsDataSet1.Tables("Companies")

        End Get
    End Property

    Public ReadOnly Property VacanciesTable() As DataTable
        Get

            Return RRdata.dsDataSet1.Tables("Vacancies")

        End Get
    End Property

    Public ReadOnly Property AttachmentsTable() As DataTable
        Get

            Return RRdata.dsDataSet1.Tables("Attachments")

        End Get
    End Property

#Region " Events "

    Public Event OnOpenContact(ByVal Id As String)
    Public Event OnNewLog(ByVal Id As String)
    Public Event OnCloseForms()
    Public Event OnDiaryUpdate()
    Private Event UpdateTablesEvent()

#End Region
    Public Property ActiveContact() As String
        Get
            Return sContactId
        End Get
        Set(ByVal Value As String)
            sContactId = Value
        End Set
    End Property

    Public Property ParentObject() As Object
        Get

            Return objParent

        End Get
        Set(ByVal Value As Object)
            objParent = Value
        End Set
    End Property

    Public Sub OpenContact(ByVal Id As String)

        ' The event fires before ActiveContact changes, so handlers still read the previous
        ' contact id.
        RaiseEvent OnOpenContact(Id)
        ActiveContact = Id

    End Sub

    Public Sub LogCreated(ByVal Id As String, ByVal logRef As String)

    End Sub

    ''' <summary>
    ''' Copies the arguments onto a new LogHandler and saves it at once; this code adds nothing to
    ''' dsDataSet1.
    ''' </summary>
    Public Sub CreateLog(ByVal iType As Integer, ByVal Id As String, ByVal Subject As String, ByVal Text As String, ByVal icon As Integer, ByVal logdate As DateTime, ByVal companyId As String)

        Dim newLog As New LogHandler()
        newLog.Subject = Subject
        newLog.LogIcon = icon
        newLog.LogType = iType
        newLog.ItemId = Id
        newLog.LogItemText = Text
        newLog.ItemDate = logdate
        newLog.CompanyId = companyId
        newLog.Save()

    End Sub

    ''' <summary>
    ''' DiaryTable needs a primary key, because Rows.Find throws without one. A local hit is
    ''' returned directly; otherwise the server rows for that id are merged in and the lookup is
    ''' repeated, giving Nothing if the server had none.
    ''' </summary>
    Public Function FindEntry(ByVal DiaryId As String) As DataRow

        Dim dRow As DataRow

        dRow = Me.DiaryTable.Rows.Find(DiaryId)

        If dRow IsNot Nothing Then

            Return dRow

        Else

            Dim dtTable As DataTable = RRdata.DataServer.SelectFromTable("DiaryTable", String.Format("DiaryItemId = '{0}'", DiaryId))
            ' Marking the fetched rows Unchanged stops the next Save from sending them back as
            ' new; merging with preserveChanges True keeps local unsaved edits to the same rows.
            dtTable.AcceptChanges()
            Me.DiaryTable.Merge(dtTable, True)
            dtTable.Dispose()

            dRow = Me.DiaryTable.Rows.Find(DiaryId)

            If dRow Is Nothing Then

                Return Nothing

            Else

                Return dRow

            End If

        End If

    End Function

    Public ReadOnly Property GetDataSet() As DataSet
        Get
            Return RRdata.dsDataSet1
        End Get
    End Property

    Public ReadOnly Property DiaryTable() As DataTable
        Get
            Return RRdata.dsDataSet1.Tables("DiaryTable")
        End Get
    End Property

    ''' <summary>
    ''' Builds a diary row dated today for the logged-in user, with blank Time and Subject. It is
    ''' added in the Added state, so the next Save sends it, and its generated key is returned.
    ''' </summary>
    Public Function UserEvent(ByVal Type As Integer) As String

        Dim nRow As DataRow

        nRow = Me.GetNewEntry

        nRow.BeginEdit()

        nRow("Type") = Type
        nRow("Username") = RRdata.sLogInName
        nRow("ItemDate") = DateTime.Today
        nRow("Time") = ""
        nRow("Subject") = ""
        nRow.EndEdit()
        RRdata.dsDataSet1.Tables("DiaryTable").Rows.Add(nRow)

        Return nRow(0)

    End Function

    ''' <summary>
    ''' Always goes to the server, even when the contact is already cached, and merges the whole
    ''' returned set before looking the row up by key.
    ''' </summary>
    Public Function GetContact(ByVal ContactId As String) As DataRow

        Dim dsDataSet As DataSet = RRdata.DataServer.GetContactSet(ContactId)

        dsDataSet.AcceptChanges()
        RRdata.dsDataSet1.Merge(dsDataSet, True)
        dsDataSet.Dispose()

        Return RRdata.dsDataSet1.Tables("Contacts").Rows.Find(ContactId)

    End Function

    ''' <summary>
    ''' Only the first row the server returns is imported. It is accepted first so that ImportRow,
    ''' which keeps row state, adds it as Unchanged and Save will not resend it.
    ''' </summary>
    Public Function FindContact(ByVal ContactId As String) As DataRow

        Dim dRow As DataRow

        dRow = RRdata.dsDataSet1.Tables("Contacts").Rows.Find(ContactId)

        If dRow IsNot Nothing Then

            Return dRow

        Else

            Dim dtTable As DataTable = RRdata.DataServer.GetContact(ContactId)

            If dtTable.Rows.Count = 0 Then

                Return Nothing

            Else

                Dim dRow2 = dtTable.Rows(0)
                dRow2.AcceptChanges()
                RRdata.dsDataSet1.Tables("Contacts").ImportRow(dRow2)

                Return RRdata.dsDataSet1.Tables("Contacts").Rows.Find(ContactId)

            End If

        End If

    End Function

    ''' <summary>
    ''' Merges with the default preserveChanges of False, so server values overwrite unsaved local
    ''' edits to the same LogItems rows.
    ''' </summary>
    Public Sub GetContactLogs(ByVal Id As String)

        Dim dtTable As DataTable = RRdata.DataServer.SelectFromTable("LogItems", String.Format("ItemId = '{0}' AND (Type = 0 OR Type = 5)", Id))
        dtTable.AcceptChanges()
        RRdata.dsDataSet1.Merge(dtTable)
        dtTable.Dispose()

    End Sub

    ''' <summary>
    ''' The returned row is detached until the caller adds it to DiaryTable, as UserEvent does.
    ''' </summary>
    Public Function GetNewEntry() As DataRow

        Dim nRow As DataRow

        nRow = RRdata.dsDataSet1.Tables("DiaryTable").NewRow

        'generate uniquekey
        nRow(0) = RSObjectModel.Application.Factory.GetStringKey

        Return nRow

    End Function

    Public Sub UpdateTables(ByVal updateNow As Boolean)

        Dim tSpan As TimeSpan

        Try
            ' Sets the flag to 1 only if it was 0. Any call that arrives while another is running
            ' returns at once and does nothing, even when updateNow is True.
            If Interlocked.CompareExchange(Me.syncPoint, 1, 0) = 0 Then

                ' The full date and time are compared. Example: last update 09:00, now
                ' 09:02 gives 2 minutes, which passes the one-minute check.
                tSpan = DateTime.Now.Subtract(Me.lastDiaryUpdate)

                If updateNow Or tSpan.TotalMinutes > 1 Then

                    ' Stopping the timer keeps ticks from queuing during the save and reload;
                    ' restarting it afterwards means the next tick comes a full interval after
                    ' this run.
                    Me.Timer2.Stop()

                    ' If Save fails, the diary is not reloaded and lastDiaryUpdate stays as it
                    ' was, so the next tick tries again.
                    If Me.Save() Then

                        UpdateDiary()
                        Me.lastDiaryUpdate = DateTime.Now

                    End If

                    Dim i As New RemoteActions

                    Me.Timer2.Start()

                End If

                ' Must be reset on every path, including the Catch below, or all later calls would
                ' be skipped for good.
                Me.syncPoint = 0

            End If
        Catch Ex As Exception

            MessageBox.Show(Ex.ToString)

            Me.syncPoint = 0

        End Try

    End Sub

    ''' <summary>
    ''' Contacts rows are accepted before the change check, so contact edits are never part of what
    ''' gets sent. On success every other pending change goes out in one batch and is then accepted.
    ''' If SaveData throws, the changes stay pending for the next Save, and False is returned after
    ''' a message is shown.
    ''' </summary>
    Public Function Save() As Boolean

        Try

            Cursor.Current = Cursors.WaitCursor

            RRdata.dsDataSet1.Tables("Contacts").AcceptChanges()

            If RRdata.dsDataSet1.HasChanges() Then

                Dim dsTempSet As DataSet = RRdata.dsDataSet1.GetChanges

                If dsTempSet IsNot Nothing Then
                    'send changed data
                    RRdata.DataSave.SaveData(dsTempSet)

                    'accept changes
                    RRdata.dsDataSet1.AcceptChanges()

                End If

            End If

            Return True

        Catch ex As System.Net.Sockets.SocketException

            MessageBox.Show("Data Service unavailable")
            Return False

        Catch ex As Exception

            MessageBox.Show(ex.ToString)
            Return False

        Finally

            Cursor.Current = Cursors.Default

        End Try

    End Function

    Private Sub UpdateDiary()

        Try

            Cursor.Current = Cursors.WaitCursor

            ' Reloaded rows are accepted before merging so they do not count as changes.
            ' OnDiaryUpdate is raised only when the fetch and merge succeed.
            Dim dtTable As DataTable = RRdata.DataServer.GetDiary(RRdata.sLogInName, 20)
            dtTable.AcceptChanges()
            RRdata.dsDataSet1.Merge(dtTable)
            dtTable.Dispose()

            RaiseEvent OnDiaryUpdate()

        Catch ex As System.Net.Sockets.SocketException

            MessageBox.Show("Data Service unavailable")

        Catch ex As Exception

            MessageBox.Show(ex.ToString)

        Finally

            Cursor.Current = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the user has at least one row of type 3, 4 or 13 dated today. The view
    ''' stays in dvCallBacks for callers to read, and any filter error gives False.
    ''' </summary>
    Public Function CallBacks() As Boolean

        Try

            If dvCallBacks IsNot Nothing Then dvCallBacks.Dispose()

            dvCallBacks = New DataView(RRdata.dsDataSet1.Tables("DiaryTable"))

            ' Apostrophes in the login name are doubled so it stays one quoted literal. The two
            ' bounds run from the first to the last second of today's date in yyyy-MM-dd form.
            dvCallBacks.RowFilter = String.Format("(Type = 3 OR Type = 4 OR Type = 13) AND Username = '{0}' AND ItemDate >= '{1}T00:00:00' AND ItemDate <= '{1}T23:59:59'", Replace(RRdata.sLogInName, "'", "''"), DateTime.Today.ToString("yyyy-MM-dd"))

            If dvCallBacks.Count = 0 Then

                Return False

            End If

            Return True

        Catch

            'not fatal - this error if the type of query returns an error - this is because the filter
            'is incorrect
            Return False

        End Try

    End Function

    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        Try

            ' The interval is ten minutes, so the one-minute check in UpdateTables passes on every
            ' tick that is not blocked by the sync flag.
            Me.UpdateTables(False)

        Catch nex As System.Net.Sockets.SocketException

            MessageBox.Show("Data Service not available for diary update")

        Catch ex As Exception

            MessageBox.Show(ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Columns 0 to 5 are filled by position and UserId by name; value defaults to 0. The row stays
    ''' pending until the next Save sends it.
    ''' </summary>
    Public Function AddJournalEntry(ByVal item As Integer, Optional ByVal value As Integer = 0) As DataRow

        Dim nRow As DataRow

        nRow = RRdata.dsDataSet1.Tables("Journal").NewRow

        'generate uniquekey
        nRow(0) = RSObjectModel.Application.Factory.GetStringKey
        nRow(1) = DateTime.Now
        nRow(2) = item
        nRow(3) = RSObjectModel.Application.LoginName
        nRow(4) = ""
        nRow(5) = value

        nRow("UserId") = RRdata.userId

        nRow.EndEdit()
        RRdata.dsDataSet1.Tables("Journal").Rows.Add(nRow)

        Return nRow

    End Function

    ''' <summary>
    ''' Set by AddToOutlook and AddCallBackToOutlook and read by SetAccount, so SetAccount is only
    ''' meaningful after CreateItem; both fields are cleared in each caller's Finally.
    ''' </summary>
    Private WithEvents objItem As Microsoft.Office.Interop.Outlook.AppointmentItem

    Private objOutlook As Microsoft.Office.Interop.Outlook.Application

    ''' <summary>
    ''' Does nothing unless InterviewsToOutlook is on. A duration of 0 makes an all-day item that
    ''' ends at its start; otherwise duration is in hours. For example, 10:15:42 with 1.5 becomes
    ''' 10:15:00 to 11:45:00.
    ''' </summary>
    Public Sub AddToOutlook(ByVal dt As Date, ByVal subj As String, ByVal notes As String, ByVal duration As Double)

        Try

            If Not RSObjectModel.Application.Settings.InterviewsToOutlook Then Exit Sub

            objOutlook = New Microsoft.Office.Interop.Outlook.Application
            objItem = objOutlook.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olAppointmentItem)

            SetAccount()

            'remove seconds as these throw out appointment alignment in day view
            Dim x = dt.Second

            If x > 0 Then

                dt = dt.AddSeconds(-x)

            End If

            'Outlook diary item
            objItem.Start = dt

            If duration = 0 Then

                objItem.AllDayEvent = True
                objItem.End = dt

            Else

                objItem.AllDayEvent = False
                objItem.End = dt.AddHours(duration)

            End If

            objItem.Subject = subj
            objItem.Body = notes

            objItem.Save()

        Catch ex As System.Exception

            MessageBox.Show("Error in Outlook diary entry " & ex.ToString)

        Finally

            objOutlook = Nothing
            objItem = Nothing

        End Try

    End Sub

    Public Sub AddCallBackToOutlook(ByVal dt As Date, ByVal subj As String, ByVal notes As String, ByVal username As String)

        Dim menuView As DataView = Nothing

        Try

            If Not RSObjectModel.Application.Settings.AddCallBacksToOutlook Then Exit Sub

            ' The item goes to the current user's own calendar when per-user calendars are off or
            ' the username matches the login name exactly, because String.Equals compares
            ' case-sensitively.
            If Not RSObjectModel.Application.Settings.CallBacksToUserCalendar Or String.Equals(username, RSObjectModel.Application.LoginName) Then

                objOutlook = New Microsoft.Office.Interop.Outlook.Application
                objItem = objOutlook.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olAppointmentItem)

                SetAccount()

                With objItem
                    'Outlook diary item - call backs are always scheduled for no longer than 30 minutes
                    .Start = dt
                    .Duration = 30
                    .Subject = subj
                    .Body = notes
                    .Save()
                End With

            Else

                'CallBacksToUserCalendar is set, and username != current LoginName
                menuView = RRdata.menuSource.Users

                ' A username with no matching row ends the method silently, with no message shown.
                menuView.RowFilter = String.Format("Username='{0}'", username)

                If menuView.Count = 0 Then

                    'find next call back
                    Exit Sub

                End If

                Dim email As String = menuView(0).Item("Email").ToString()

                If String.IsNullOrEmpty(email) Then

                    MessageBox.Show("Cannot set reminder in User's calendar because User does not have an email address")
                    Exit Sub

                End If

                'we up to add the LHS folder to the Items Add method. This returns an AppointmentItem,
                'just the same as using the following to retrieve the default folder
                '   oNS.GetDefaultFolder(olFolderCalendar).Items.Add
                Dim OutlookApp As Microsoft.Office.Interop.Outlook.Application = New Microsoft.Office.Interop.Outlook.Application
                Dim oNS As Microsoft.Office.Interop.Outlook.NameSpace
                Dim oRecipient As Microsoft.Office.Interop.Outlook.Recipient = Nothing

                ' Create a new instance of the Namespace object.
                oNS = OutlookApp.GetNamespace("MAPI")

                Try

                    oRecipient = oNS.CreateRecipient(email)
                    oRecipient.Resolve()
                    ' An address that does not resolve adds nothing and shows no message.
                    If oRecipient.Resolved Then
                        With CType(oNS.GetSharedDefaultFolder(oRecipient, Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderCalendar).Items.Add, Microsoft.Office.Interop.Outlook.AppointmentItem)
                            .Start = dt
                            .Duration = 30
                            .Subject = subj
                            .Body = notes
                            .Save()
                        End With
                    End If

                Catch COMex As System.Runtime.InteropServices.COMException

                    ' Each known COM error code gets its own message, and any other code is shown
                    ' as a number. oRecipient may still be Nothing here if CreateRecipient itself
                    ' failed.
                    Select Case COMex.ErrorCode
                        Case -2147467260 ' Busy-retry message
                            MessageBox.Show("It won't work unless you say Yes to the security prompt.")
                        Case -1767636707 ' Information store for test1@example.com not available.
                            MessageBox.Show("Information store for " & oRecipient.Name & " not available.")
                        Case -1664876273 ' You do not have permission to view the folder.
                            MessageBox.Show("You do not have permission to view the folder.")
                        Case -632274939 ' You do not have permission to create a new item in the folder.
                            MessageBox.Show("You do not have permission to create a new item in the folder.")
                        Case Else
                            MessageBox.Show("COMException - " & COMex.ErrorCode)
                    End Select

                Catch ex As System.Exception

                    MessageBox.Show(ex.Message(), ex.ToString)

                Finally

                    oRecipient = Nothing

                End Try

            End If

        Catch ex As System.Exception

            MessageBox.Show("Error in Outlook diary entry " & ex.ToString)

        Finally

            objOutlook = Nothing
            objItem = Nothing

            If menuView IsNot Nothing Then menuView.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Compares the user's stored email with each Outlook account's display name, ignoring case,
    ''' and the first match becomes the sending account. An empty email or any error leaves
    ''' Outlook's default account in place, because the Catch swallows everything. Accounts is typed
    ''' Object, so the loop and its member calls are late-bound.
    ''' </summary>
    Private Sub SetAccount()

        Dim msMailbox As String = CType(RSObjectModel.Application.Factory.GetUserRecord(), DataRow)("Email").ToString.ToLower

        If String.IsNullOrEmpty(msMailbox) Then

            Exit Sub

        Else

            Try

                Dim OutNS As Microsoft.Office.Interop.Outlook.NameSpace = objItem.Session
                Dim accounts As Object = OutNS.Accounts

                For Each account In accounts

                    If msMailbox = account.DisplayName.ToString.ToLower Then

                        objItem.SendUsingAccount = account
                        'clean-up
                        System.Runtime.InteropServices.Marshal.ReleaseComObject(account)

                        Exit For

                    End If

                Next

                System.Runtime.InteropServices.Marshal.ReleaseComObject(OutNS)
                System.Runtime.InteropServices.Marshal.ReleaseComObject(accounts)

            Catch e As Exception

            End Try

        End If

    End Sub

End Class
