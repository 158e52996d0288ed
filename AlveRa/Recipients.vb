' Builds a list of email recipients from contacts, companies, vacancies, spreadsheet rows or bare
' addresses, and then records what happened after sending. Each AddRecipient, LogRecipient and
' UnKnownRecipient call fills a Recipient and appends it to one shared BindingList, mostly after
' looking up a row through the BusinessComponent given to the constructor. GetEMailList then
' decides which entries may be sent and counts them. After sending, EmailSent is set, either by
' the sending code or by ShowGreenDots from Send. CreateLogs, CreateJournals, CallBacks and
' DateEmailed read those flags to write logs, journals, diary follow-ups and contact dates, while
' SetSalutation and SetSubject fill bracketed placeholders for each contact.
Imports System.ComponentModel
Imports System.Text
Public Class Recipients
    ''' <summary>
    ''' Every contact, company and vacancy lookup goes through this component; Close sets it to
    ''' Nothing, and any later lookup then fails.
    ''' </summary>
    Private Datasource As BusinessComponent
    ''' <summary>
    ''' The single list that every Add method appends to and every post-send method iterates; both
    ''' list properties return this same instance.
    ''' </summary>
    Private recipientsList1 As New BindingList(Of Recipient)
    ''' <summary>
    ''' Nothing assigned to a Date gives the Date default value, not a null, so EmbargoDate always
    ''' holds a real date.
    ''' </summary>
    Private embargoDate1 As Date = Nothing
    ''' <summary>
    ''' Holds -1 until GetEMailList runs; that method resets it to 0 and counts the entries it
    ''' approves for sending.
    ''' </summary>
    Private count As Integer = -1
    Private mailShot As Boolean = False
    ''' <summary>
    ''' Set once the monitor copy has been appended, so repeated GetEMailList calls never add a
    ''' second one.
    ''' </summary>
    Private hasMonitorAddress As Boolean = False
    Private isGDPR1 As Boolean = False
    Private _ApplyAgreedToEmail As Boolean = True
    Sub New(ByRef bedo As BusinessComponent)
        Me.Datasource = bedo
    End Sub
    ReadOnly Property Bedo() As BusinessComponent
        Get
            Return Datasource
        End Get
    End Property
    ReadOnly Property RecipientsListObj() As Object
        Get
            Return recipientsList1
        End Get
    End Property
    ReadOnly Property RecipientsList() As BindingList(Of Recipient)
        Get
            Return recipientsList1
        End Get
    End Property

    ''' <summary>
    ''' Returns the number approved by the last GetEMailList, or -1 if it has not run yet, unlike
    ''' EmailCount, which counts every entry.
    ''' </summary>
    ReadOnly Property TotalToSend() As Integer
        Get
            Return count
        End Get
    End Property
    Property EmbargoDate() As Date
        Get
            Return embargoDate1
        End Get
        Set(value As Date)
            embargoDate1 = value
        End Set
    End Property
    ReadOnly Property EmailCount() As Integer
        Get
            Return recipientsList1.Count
        End Get
    End Property
    ''' <summary>
    ''' When true, CreateJournals adds one summary journal for the whole send outside GDPR mode.
    ''' </summary>
    Property IsMailShot() As Boolean
        Get
            Return mailShot
        End Get
        Set(ByVal value As Boolean)
            mailShot = value
        End Set
    End Property
    ''' <summary>
    ''' When true, GetEMailList skips the newsletter and recent-mailing checks, and CreateJournals
    ''' takes its GDPR consent path.
    ''' </summary>
    Property IsGDPR() As Boolean
        Get
            Return isGDPR1
        End Get
        Set(ByVal value As Boolean)
            isGDPR1 = value
        End Set
    End Property
    Property ApplyAgreedToEmail() As Boolean
        Get
            Return _ApplyAgreedToEmail
        End Get
        Set(ByVal value As Boolean)
            _ApplyAgreedToEmail = value
        End Set
    End Property
    ' add regular contact to recipents list
    Function AddRecipient(ByVal Id As String) As Recipient
        Dim R As DataRow
        Dim result As String = "" ' contact, client or cndidate
        Dim EmailItem As Recipient = Nothing
        Try
            ' Returns Nothing for an unknown id; the numeric descriptor in column index 1 picks
            ' the type label, and any value other than 0, 1 or 2 leaves it empty.
            R = Datasource.FindContact(Id)
            If R Is Nothing Then Return Nothing
            Select Case R(1)
                Case 0
                    result = "Contact"
                Case 1
                    result = "Client"
                Case 2
                    result = "Candidate"
            End Select
            ' Delegates to the three-argument overload, which looks the contact up again, copies
            ' the name fields and adds the entry to the list, so the lines below only refine an
            ' entry that is already listed.
            EmailItem = AddRecipient(Id, result, R("DisplayName").ToString)
            ' Only the first address before a comma or semicolon is kept; a blank result clears
            ' EmailItem, so GetEMailList later leaves the entry unsent.
            EmailItem.EmailAddr = VerifyEmail(R("Email").ToString.Trim())
            If String.IsNullOrEmpty(EmailItem.EmailAddr) Then
                EmailItem.EmailItem = False
            Else
                EmailItem.EmailItem = True
            End If
            EmailItem.LogEntry = True
            If Not R.IsNull("Newsletter") Then EmailItem.Newsletter = R("Newsletter")
            EmailItem.FirstName = R("FirstName").ToString
            EmailItem.LastName = R("LastName").ToString
            ' A null last-mailshot gets a fixed old date, so the recent-mailing check in
            ' GetEMailList never excludes it.
            If R.IsNull("LastMailShot") Then
                EmailItem.LastMailShot = DateTime.Parse("1 jan 2000")
            Else
                EmailItem.LastMailShot = R("LastMailShot")
            End If
            Return EmailItem

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same steps as the single-argument form, but the address comes from the caller rather than
    ''' the contact row, and company, title, job title and Send are also set.
    ''' </summary>
    Function AddRecipient(ByVal Id As String, ByVal email As String) As Recipient
        Dim R As DataRow
        Dim EmailItem As Recipient = Nothing
        Dim result As String = "" ' contact, client or candidate
        Try
            R = Datasource.FindContact(Id)
            If R Is Nothing Then Return Nothing
            ' CInt converts the descriptor first, so a value that is not numeric throws and ends
            ' up in the Catch.
            Select Case CInt(R(1))
                Case 0
                    result = "Contact"
                Case 1
                    result = "Client"
                Case 2
                    result = "Candidate"
            End Select

            EmailItem = AddRecipient(Id, result, R("DisplayName").ToString)

            EmailItem.EmailAddr = VerifyEmail(email.Trim())
            If String.IsNullOrEmpty(EmailItem.EmailAddr) Then
                EmailItem.EmailItem = False
            Else
                EmailItem.EmailItem = True
            End If
            EmailItem.TypeValue = 0
            EmailItem.LogEntry = True
            EmailItem.FirstName = R("FirstName").ToString
            EmailItem.LastName = R("LastName").ToString
            EmailItem.Company = R("Company").ToString
            EmailItem.Title = R("Title").ToString
            EmailItem.JobTitle = R("JobTitle").ToString
            EmailItem.Send = True
            If Not R.IsNull("Newsletter") Then EmailItem.Newsletter = R("Newsletter")
            If R.IsNull("LastMailShot") Then
                EmailItem.LastMailShot = DateTime.Parse("1 jan 2000")
            Else
                EmailItem.LastMailShot = R("LastMailShot")
            End If
            Return EmailItem

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return Nothing
    End Function


    ' Add selected contact to recipients list
    Function AddRecipient(ByVal Id As String, ByVal descriptor As Integer, ByVal name As String, ByVal email As String) As Recipient
        ' Builds the entry itself rather than calling the three-argument overload; a descriptor of
        ' 2 gives Candidate, and every other value, including 0, gives Client.
        Dim R As DataRow = Datasource.FindContact(Id)
        If R Is Nothing Then Return Nothing
        Dim RR As New Recipient()

        RR.ItemId = Id
        If descriptor = 2 Then
            RR.ItemType = "Candidate"
        Else
            RR.ItemType = "Client"
        End If
        RR.ItemName = name
        RR.EmailAddr = VerifyEmail(email.Trim.Replace("?", ""))
        RR.TypeValue = 0
        If String.IsNullOrEmpty(RR.EmailAddr) Then
            RR.EmailItem = False
        Else
            RR.EmailItem = True
        End If
        RR.LogEntry = True

        RR.FirstName = R("FirstName").ToString
        RR.LastName = R("LastName").ToString
        RR.Company = R("Company").ToString
        RR.Title = R("Title").ToString
        RR.JobTitle = R("JobTitle").ToString
        RR.Send = True
        If Not R.IsNull("Newsletter") Then RR.Newsletter = R("Newsletter")
        If R.IsNull("LastMailShot") Then
            RR.LastMailShot = DateTime.Parse("1 jan 2000")
        Else
            RR.LastMailShot = R("LastMailShot")
        End If
        recipientsList1.Add(RR)
        Return RR

    End Function


    ''' <summary>
    ''' This is the base overload the others build on: it adds an entry with a blank address and
    ''' EmailItem True, and callers are expected to overwrite both. Used alone, the entry passes the
    ''' EmailItem test in GetEMailList but then fails the address check.
    ''' </summary>
    Function AddRecipient(ByVal Id As String, ByVal tp As String, ByVal name As String) As Recipient
        Dim R As DataRow = Datasource.FindContact(Id)
        If R Is Nothing Then Return Nothing
        Dim RR As New Recipient()
        RR.ItemId = Id
        RR.ItemName = name
        RR.ItemType = tp
        RR.EmailAddr = ""
        RR.EmailItem = True
        RR.LogEntry = True

        If Not R.IsNull("Newsletter") Then RR.Newsletter = R("Newsletter")
        RR.FirstName = R("FirstName").ToString
        RR.LastName = R("LastName").ToString
        RR.Company = R("Company").ToString
        RR.Title = R("Title").ToString
        RR.JobTitle = R("JobTitle").ToString
        If R.IsNull("LastMailShot") Then
            RR.LastMailShot = DateTime.Parse("1 jan 2000")
        Else
            RR.LastMailShot = R("LastMailShot")
        End If
        recipientsList1.Add(RR)
        Return RR
    End Function

    ''' <summary>
    ''' An empty ItemId keeps this entry out of logs, diary follow-ups and contact date updates,
    ''' which all require an id. Rows whose address fails VerifyEmail are not added, and Nothing is
    ''' returned.
    ''' </summary>
    Function AddRecipientFromExcel(ByVal name As String, ByVal email As String) As Recipient

        Dim RR As New Recipient()
        RR.ItemId = String.Empty
        RR.ItemName = name
        RR.ItemType = "Contact"
        RR.EmailAddr = VerifyEmail(email)
        RR.EmailItem = True
        RR.LogEntry = False
        If Not String.IsNullOrEmpty(RR.EmailAddr) Then
            recipientsList1.Add(RR)
            Return RR
        Else
            Return Nothing
        End If

    End Function
    Private Function VerifyEmail(email As String)
        Dim sep As Char() = {",", ";"}
        Dim sa() = email.Split(sep)
        If sa(0).Contains("@") And Not sa(0).StartsWith("!") Then Return sa(0)
        Return ""
    End Function
    ''' <summary>
    ''' Adds an address with no contact behind it. Send and EmailItem are set so GetEMailList
    ''' considers it, while the empty ItemId and a LogEntry of False keep it out of logs, diary rows
    ''' and contact date updates.
    ''' </summary>
    Function UnKnownRecipient(ByVal email As String) As Recipient

        Dim rr As Recipient = New Recipient
        rr.ItemId = ""
        rr.LogEntry = False
        rr.ItemName = "Not Known"
        rr.ItemType = "Contact"
        rr.EmailAddr = email
        rr.EmailItem = True
        rr.TypeValue = 0
        rr.LastMailShot = DateTime.Parse("1 jan 2000")
        rr.FirstName = String.Empty
        rr.LastName = String.Empty
        rr.Send = True
        recipientsList1.Add(rr)
        Return rr

    End Function
    'add objects to recipients list
    Function LogRecipient(ByVal Id As String, ByVal tp As String) As Recipient
        ' Adds entries only for record keeping: EmailItem is False on all three paths, so
        ' GetEMailList leaves them unsent. TypeValue marks contacts 0, vacancies 1 and companies
        ' 2, and CallBacks and DateEmailed act on 0 only. An unrecognised tp adds nothing and
        ' returns Nothing.
        Dim R As DataRow
        Dim RR As Recipient = Nothing
        Select Case tp
            Case "Client", "Candidate", "Contact"

                R = Datasource.FindContact(Id)
                If R Is Nothing Then Return Nothing
                RR = AddRecipient(Id, tp, R("DisplayName"))
                ' The raw email column is kept without VerifyEmail, because this entry is never
                ' sent.
                RR.EmailAddr = R("Email").ToString
                RR.TypeValue = 0
                RR.EmailSent = False
                RR.EmailItem = False


            Case "Company"
                R = Datasource.FindCompany(Id)
                If R Is Nothing Then Return Nothing
                RR = New Recipient()
                RR.ItemId = Id
                RR.ItemName = R("CompanyName").ToString
                RR.ItemType = tp
                RR.EmailAddr = ""
                RR.LogEntry = True
                RR.TypeValue = 2
                RR.EmailItem = False
                ' Company and vacancy entries are built here, so they must be added explicitly;
                ' the contact path was added by the overload it called.
                recipientsList1.Add(RR)
            Case "Vacancy"
                R = Datasource.FindVacancy(Id)
                If R Is Nothing Then Return Nothing
                RR = New Recipient()
                RR.ItemId = Id
                RR.ItemName = R("Company").ToString & "/" & R("JobTitle").ToString
                RR.ItemType = tp
                RR.EmailAddr = ""
                RR.LogEntry = True
                RR.TypeValue = 1
                RR.EmailItem = False
                recipientsList1.Add(RR)


        End Select
        Return RR
    End Function
    ''' <summary>
    ''' Clearing EmailItem makes GetEMailList mark candidates as not sent, so this has to run before
    ''' GetEMailList to have any effect.
    ''' </summary>
    Sub DoNotSendCandidates()
        For Each rr As Recipient In recipientsList1
            If String.Equals(rr.ItemType, "Candidate") Then
                rr.EmailItem = False
            End If
        Next
    End Sub
    Function GetEMailList(ByRef item As EmailItem) As BindingList(Of Recipient)
        ' With more than 10 entries and a monitor address configured, a "Log Copy" entry for that
        ' address is appended once for the life of this object.
        If recipientsList1.Count > 10 And Not hasMonitorAddress And Not String.IsNullOrEmpty(RSObjectModel.Application.Settings.EmailMonitorAddress) Then
            With UnKnownRecipient(RSObjectModel.Application.Settings.EmailMonitorAddress)
                .ItemName = "Log Copy"
            End With
            hasMonitorAddress = True
        End If
        ' Every entry is reset on each call, so the result depends only on current settings; count
        ' ends equal to the number of entries with Send set to True.
        count = 0
        For Each rr As Recipient In recipientsList1
            rr.EmailSent = False
            rr.Send = False
            rr.SentStatus = "not sent"
            ' Entries not flagged as email items stay "not sent", unless their name starts with
            ' "Log C".
            If rr.EmailItem = False And Not rr.ItemName.StartsWith("Log C") Then

            Else
                ' Checks run in order (valid address, newsletter opt-in, recent mailing), and the
                ' first failure sets the status; GDPR mode skips the last two.
                If CheckEmailAddress.IsValidEmail(rr.EmailAddr) = False Then
                    rr.SentStatus = "Invalid E-Mail address"
                ElseIf item.ApplyNewsletter = True And Me.IsGDPR = False AndAlso rr.Newsletter = False Then
                    rr.SentStatus = "Newsletter not set"
                Else
                    ' Example: with DaysCount 7 on day 10, a recipient last mailed on day 3 or
                    ' later is excluded, because the test is >= today minus 7.
                    If item.DaysCheck = True And item.DaysCount > 0 And Me.IsGDPR = False AndAlso rr.LastMailShot >= DateTime.Today.AddDays(-item.DaysCount) Then
                        rr.SentStatus = "Recently e-mailed"
                    Else
                        rr.Send = True
                        count += 1
                    End If
                End If
            End If
        Next
        ' For non-administrators, when the user table has the column, a null permission is stored
        ' as False first. Going over the basic limit without bulk permission, or over the bulk
        ' limit with it, shows a message and returns Nothing, leaving the Send flags as computed.
        If Not RSObjectModel.Application.Settings.IsAdministrator AndAlso RRdata.dtUsers.Columns.Contains("AllowBulkEmail") Then
            With RRdata.dtUsers.Rows.Find(RRdata.userId)
                If .IsNull("AllowBulkEmail") Then
                    .Item("AllowBulkEmail") = False
                    .EndEdit()
                End If
                If count > RSObjectModel.Application.Settings.EmailBasicLimit And Not .Item("AllowBulkEmail") Then
                    MessageBox.Show("You do not have permission to send more than " & RSObjectModel.Application.Settings.EmailBasicLimit.ToString & " emails at once - refer to Admin")
                    Return Nothing
                End If
                If count > RSObjectModel.Application.Settings.BulkEmailLimit And RRdata.dtUsers.Rows.Find(RRdata.userId).Item("AllowBulkEmail") Then
                    MessageBox.Show("You do not have permission to send more than " & RSObjectModel.Application.Settings.BulkEmailLimit.ToString & " emails at once - refer to Admin")
                    Return Nothing
                End If
            End With
        End If
        Return recipientsList1
    End Function
    Sub CreateLogs(ByRef EmailItem1 As EmailItem)
        ' Builds one log text shared by all entries: sent, loggable entries that have an id, then
        ' attachment sources, then the subject. When CreateLogs is set on the item, the content is
        ' added too, from Word when Source is 2 and from the HTML editor otherwise.
        If recipientsList1.Count = 0 Then Return
        Dim n As Integer = 0
        Try
            Dim sb As New StringBuilder
            sb.Append("Recipients. E-mails sent to:" & Environment.NewLine)
            For Each r As Recipient In RecipientsList
                If Not String.IsNullOrEmpty(r.ItemId) AndAlso r.LogEntry AndAlso r.EmailSent = True Then sb.Append("  " & r.ItemName & " - " & r.EmailAddr & Environment.NewLine)
            Next
            sb.Append(Environment.NewLine & Environment.NewLine)
            Dim ea As EmailAttachments = EmailItem1.AttachmentsObj
            If ea.AttachedFiles.Count > 0 Then
                sb.Append("Attachments from:" & Environment.NewLine)
                For Each af As EmailAttachment In ea.AttachedFiles
                    sb.Append("  " & af.Candidate & " - " & af.CandidateEmail & "  (" & IO.Path.GetFileName(af.Filename) & ")" & Environment.NewLine)
                Next
                sb.Append(Environment.NewLine)
            End If
            sb.Append("Email Subject:" & Environment.NewLine & Environment.NewLine)
            sb.Append("  " & EmailItem1.Subject & Environment.NewLine & Environment.NewLine)
            Dim logdata As String
            If Not EmailItem1.CreateLogs Then   ' round robin or email agency - don't log fully
                logdata = RRdata.Logger1.SaveLogData(sb.ToString() & Environment.NewLine)
            Else
                If EmailItem1.Source = 2 Then
                    logdata = RRdata.Logger1.SaveLogData(sb.ToString() & Environment.NewLine & EmailItem1.WordContent)
                Else
                    logdata = RRdata.Logger1.SaveLogData(sb.ToString() & Environment.NewLine & EmailItem1.HTMLEditor.Content.GetBodyText & Environment.NewLine)
                End If
            End If
            Dim logSubject As String
            If Not String.IsNullOrEmpty(EmailItem1.TemplateName) Then
                logSubject = EmailItem1.LogSubject & ". GDPR Template: " & EmailItem1.TemplateName
            Else
                logSubject = EmailItem1.LogSubject
            End If
            ' Fewer than 4 entries gives descriptor 0, otherwise 10; for example 3 entries give 0
            ' and 4 give 10. DateEmailed uses the same threshold to choose which field to update.
            Dim descriptor As Integer = 10
            If RecipientsList.Count() < 4 Then descriptor = 0

            ' One log per loggable entry with an id, whether or not it was sent, all pointing at
            ' the single saved log text; they are written together by SaveLogs after the loop.
            For Each r As Recipient In RecipientsList
                If Not String.IsNullOrEmpty(r.ItemId) AndAlso r.LogEntry Then
                    RRdata.Logger1.CreateLogWithData(10, r.ItemId, logSubject, descriptor, "", logdata)
                    n += 1
                    r.IsLogged = True
                End If

            Next
            RRdata.Logger1.SaveLogs()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Sub CreateJournals(ByRef EmailItem1 As EmailItem)
        If recipientsList1.Count = 0 Then Return
        Dim n As Integer = 0
        Dim consentOrder As Integer
        Dim j As Journaliser = EmailItem1.JournalObj

        ' In GDPR mode, each sent entry gets an event-40 journal with the template name and a
        ' shared consent value taken from the first six characters of a new key. Only this path
        ' increments n, so only it triggers the UPDATE below.
        If EmailItem1.IsGDPR Or EmailItem1.AdHocGDPR Or IsGDPR Then
            consentOrder = RSObjectModel.Application.Factory.GetStringkey.ToString.Substring(0, 6)
            If String.IsNullOrEmpty(EmailItem1.TemplateName) Then EmailItem1.TemplateName = ""
            For Each r As Recipient In RecipientsList
                If r.EmailSent Then
                    Dim t As Journal = j.NewJournalEntry(40)
                    t.EntityId = r.ItemId
                    t.Name = r.ItemName
                    t.Text = EmailItem1.TemplateName
                    t.Value = consentOrder
                    n += 1
                End If
            Next
        Else
            ' Outside GDPR, a mail shot adds one event-35 journal holding the subject and the
            ' number of sent entries, and then every sent entry gets its own journal holding its
            ' address.
            If mailShot Then        ' ie bulk emsil
                ' one Journal item - multiple e-mail addressees
                Dim jj As Journal = j.NewJournalEntry(35)
                jj.Text = EmailItem1.Subject.Replace("'", "''")
                Dim sentCount As Integer = 0
                For Each sr As Recipient In RecipientsList
                    If sr.EmailSent Then sentCount += 1
                Next
                jj.Value = sentCount
            End If

            ' one Journal item for each contact that has been e-mailed
            For Each r As Recipient In RecipientsList
                If r.EmailSent Then
                    Dim t As Journal = j.NewJournalEntry(RRdata.JournalEvent.EmailSent)
                    t.Text = r.EmailAddr
                    t.EntityId = r.ItemId
                    t.Name = r.ItemName.Replace("'", "''")
                    r.IsJournaled = True
                End If
            Next
        End If
        ' The entries are saved and then cleared from the journaliser, so a later call does not
        ' save them again.
        j.Save()
        j.Clear()
        If n > 0 Then
            ' Marks every contact with an event-40 journal carrying this consent value: the status
            ' becomes requested consents and LastMailShot is set to the current minute.
            Dim s As String = "UPDATE Contacts SET GDPRStatus = 'Requested Consents', LastMailShot = '{0}' FROM Contacts INNER JOIN
                         Journal ON Contacts.ContactId = Journal.EntityId Where Event=40 and Value={1}"
            RRdata.DataSave.SQLNonQuery(String.Format(s, DateTime.Now.ToString("yyyy-MM-ddTHH:mm:00"), consentOrder))

        End If
    End Sub

    Sub CallBacks(ByRef EmailItem1 As EmailItem)

        Try
            ' Adds a follow-up diary row for each contact-type email entry that has an id, whether
            ' or not it was sent; only the changed rows are saved.
            If recipientsList1.Count = 0 Then Return
            Dim B As New ArrayList
            B.Add("DiaryTable")
            Dim ds As DataSet = RSObjectModel.Application.DataService.DataProperties.GetSubDataSet(B)
            B = Nothing
            Dim dt As DateTime = DateTime.Now
            Dim R As DataRow
            ' Follow-ups are due the next day, and a Saturday or Sunday is moved to Monday.
            Dim callBackDate As Date = dt.AddDays(1)
            If callBackDate.DayOfWeek = DayOfWeek.Saturday Then callBackDate = callBackDate.AddDays(2)
            If callBackDate.DayOfWeek = DayOfWeek.Sunday Then callBackDate = callBackDate.AddDays(1)
            Dim n As Integer = 0
            For Each rr As Recipient In recipientsList1
                If rr.TypeValue = 0 And rr.EmailItem AndAlso Not String.IsNullOrEmpty(rr.ItemId) Then
                    R = ds.Tables("DiaryTable").NewRow
                    R(0) = RSObjectModel.Application.Factory.GetStringKey
                    R("ItemDate") = callBackDate
                    R("Icon") = 3
                    R("Type") = 3
                    R("Regdate") = DateTime.Now
                    R("TaskCompleted") = False
                    R("ContactId") = rr.ItemId
                    R("UserId") = RRdata.userId
                    R("Username") = RSObjectModel.Application.LoginName
                    R("Descriptor") = "Emailed"
                    ' The subject is cut to 500 characters and the body text to 300 by
                    ' StringLimit.
                    R("Subject") = StringLimit(EmailItem1.Subject, 500)
                    R("Text") = StringLimit(EmailItem1.HTMLEditor.Content.GetBodyText().ToString(), 300)
                    ds.Tables("DiaryTable").Rows.Add(R)
                    n += 1
                    ' Each day takes 20 rows, and a move onto Saturday jumps to Monday. For
                    ' example, 45 entries created on a Thursday give 20 rows for Friday, 20 for
                    ' Monday and 5 for Tuesday.
                    If n = 20 Then
                        callBackDate = callBackDate.AddDays(1)
                        If callBackDate.DayOfWeek = DayOfWeek.Saturday Then callBackDate = callBackDate.AddDays(2)
                        n = 0
                    End If
                End If

            Next
            If ds.Tables("DiaryTable").Rows.Count > 0 Then
                ' The wait cursor is restored in Finally even if the save throws.
                Cursor.Current = Cursors.WaitCursor
                RSObjectModel.Application.DataService.Datasave.SaveData(ds.GetChanges())
            End If
            ds.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Null or empty input gives "", and longer input keeps only its first len characters; for
    ''' example a 320-character body with len 300 keeps 300.
    ''' </summary>
    Private Function StringLimit(ByVal str As String, ByVal len As Integer) As String
        If String.IsNullOrEmpty(str) Then Return ""
        If str.Length <= len Then Return str
        Return str.Substring(0, len)
    End Function
    Sub DateEmailed(EmailItem1 As EmailItem, ByRef dtContacts As DataTable)
        Dim sql As String
        Dim lastMailShot As Boolean = False

        ' With fewer than 4 entries, each sent contact gets DateEmailed and LastUpdate; with 4 or
        ' more it gets LastMailShot instead. The value is set in the in-memory table when one is
        ' given and the row is found, and in the database through a formatted UPDATE.
        If RecipientsList.Count() < 4 Then
            sql = "Update Contacts Set DateEmailed = '{0}T{1}:00', LastUpdate= '{0}T{1}:00' Where ContactId = '{2}'"
        Else
            sql = "Update Contacts Set LastMailShot = '{0}T{1}:00' Where ContactId = '{2}'"
            lastMailShot = True
        End If
        If recipientsList1.Count = 0 Then Return
        ' Switching the thread culture fixes how dates and times are formatted below; Finally
        ' restores the stored culture. The early return above exits before the switch, so that
        ' case needs no restore.
        System.Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.CreateSpecificCulture("en-US")
        Dim r As DataRow
        Cursor.Current = Cursors.WaitCursor
        Try
            For Each rr As Recipient In RecipientsList
                If rr.EmailSent = True AndAlso Not String.IsNullOrEmpty(rr.ItemId) AndAlso rr.TypeValue = 0 Then
                    If Not dtContacts Is Nothing Then
                        r = dtContacts.Rows.Find(rr.ItemId)
                        If Not r Is Nothing Then
                            If lastMailShot Then
                                r("LastMailShot") = DateTime.Now
                            Else
                                r("DateEmailed") = DateTime.Now
                                r("LastUpdate") = DateTime.Now
                            End If
                            r.EndEdit()
                        End If
                    End If
                    Dim str As String

                    ' The timestamp is written to the minute with the seconds fixed at 00, and
                    ' single quotes in the id are doubled.
                    str = String.Format(sql, DateTime.Now.ToString("yyyy-MM-dd"), DateTime.Now.ToString("HH:mm"), rr.ItemId.Replace("'", "''"))

                    RSObjectModel.Application.DataService.Datasave.SQLNonQuery(str)
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally

            Cursor.Current = Cursors.Default
            System.Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
        End Try
    End Sub
    ''' <summary>
    ''' Marks every entry that GetEMailList approved as sent, which is the flag that CreateLogs,
    ''' CreateJournals and DateEmailed check.
    ''' </summary>
    Sub ShowGreenDots()
        For Each rr As Recipient In recipientsList1
            If rr.Send Then rr.EmailSent = True
        Next
    End Sub
    Function SetSalutation(ByVal Id As String, ByRef emailObj As EmailItem) As String
        ' Returns "" for an empty body, the body unchanged for an empty id, and "" after any
        ' error. Otherwise it fills placeholders from the contact's fields and then converts
        ' listed characters to HTML entities.
        Dim body As String = emailObj.HTMLEditor.DocumentHtml

        If String.IsNullOrEmpty(body) Then Return ""
        Dim sb As New StringBuilder
        sb.Append(body)
        If String.IsNullOrEmpty(Id) Then Return sb.ToString
        Try
            If body.Contains("[FirstName]") Then
                ' [FirstName] uses AlsoKnownAs only when the column exists, the setting is on and
                ' the value is non-empty. [aka] ignores the setting and falls back to FirstName
                ' when AlsoKnownAs is empty or the column is missing.
                If Datasource.ContactsTable.Columns.Contains("AlsoKnownAs") And RSObjectModel.Application.Settings.UseAkaSalutation Then
                    If GetItem(Id, "AlsoKnownAs") <> "" Then
                        sb.Replace("[FirstName]", GetItem(Id, "AlsoKnownAs"))
                    Else
                        sb.Replace("[FirstName]", GetItem(Id, "FirstName"))
                    End If
                Else
                    sb.Replace("[FirstName]", GetItem(Id, "FirstName"))
                End If
            End If
            If body.Contains("[aka]") Then
                If Datasource.ContactsTable.Columns.Contains("AlsoKnownAs") Then
                    If Not String.IsNullOrEmpty(GetItem(Id, "AlsoKnownAs")) Then
                        sb.Replace("[aka]", GetItem(Id, "AlsoKnownAs"))
                    Else
                        sb.Replace("[aka]", GetItem(Id, "FirstName"))
                    End If
                Else
                    sb.Replace("[aka]", GetItem(Id, "FirstName"))
                End If
            End If
            If body.Contains("[Title]") Then sb.Replace("[Title]", GetItem(Id, "Title"))
            If body.Contains("[LastName]") Then sb.Replace("[LastName]", GetItem(Id, "LastName"))
            If body.Contains("[DisplayName]") Then sb.Replace("[DisplayName]", GetItem(Id, "DisplayName"))
            If body.Contains("[JobTitle]") Then sb.Replace("[JobTitle]", GetItem(Id, "JobTitle"))
            If body.Contains("[Company]") Then sb.Replace("[Company]", GetItem(Id, "Company"))
            If body.Contains("[EMailAddress]") Then sb.Replace("[EMailAddress]", GetItem(Id, "EMail").Trim)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return ""
        End Try
        Return (BodyPlusEscapeChars(sb.ToString()))
    End Function
    Function SetSubject(ByVal Id As String, ByVal subject As String) As String
        ' A subject with no "[" is returned as it is. Unlike SetSalutation, [aka] takes
        ' AlsoKnownAs with no fallback, and no entity escaping is applied.
        If Not subject.Contains("[") Then Return subject
        Dim sb As New StringBuilder
        sb.Append(subject)
        If subject.Contains("[Title]") Then sb.Replace("[Title]", GetItem(Id, "Title"))
        If subject.Contains("[FirstName]") Then sb.Replace("[FirstName]", GetItem(Id, "FirstName"))
        If subject.Contains("[LastName]") Then sb.Replace("[LastName]", GetItem(Id, "LastName"))
        If subject.Contains("[DisplayName]") Then sb.Replace("[DisplayName]", GetItem(Id, "DisplayName"))
        If subject.Contains("[JobTitle]") Then sb.Replace("[JobTitle]", GetItem(Id, "JobTitle"))
        If subject.Contains("[Company]") Then sb.Replace("[Company]", GetItem(Id, "Company"))
        If subject.Contains("[aka]") Then sb.Replace("[aka]", GetItem(Id, "AlsoKnownAs"))
        SetSubject = sb.ToString()
    End Function
    Function GetItem(ByVal Id As String, ByVal item As String) As String
        ' Nothing and DBNull both become "", so callers can substitute the result directly; each
        ' call performs a separate lookup.
        Dim st As Object = RSObjectModel.Application.DataService.DataServer.GetItem("Contacts", Id, item)
        If st Is Nothing Or st Is DBNull.Value Then
            Return ""
        Else
            Return st.ToString
        End If
    End Function

    ''' <summary>
    ''' Replaces each listed accented or symbol character with HTML entity text, in the order shown;
    ''' characters that are not listed pass through unchanged.
    ''' </summary>
    Function BodyPlusEscapeChars(ByVal body As String) As String
        Dim bd As New StringBuilder
        bd.Append(body)
        bd.Replace("£", "&pound;")
        bd.Replace("Ä", "&#196;")
        bd.Replace("ä", "&#228;")
        bd.Replace("É", "&#201;")
        bd.Replace("Ö", "&#214;")
        bd.Replace("ß", "&#223;")
        bd.Replace("«", "&#171;")
        bd.Replace("»", "&#187;")
        bd.Replace("„", "&#132;")
        bd.Replace("°", "&#176;")
        bd.Replace("Ü", "&Uuml;")
        bd.Replace("ß", "&szlig;")
        bd.Replace("ä", "&auml;")
        bd.Replace("ü", "&uuml;")
        bd.Replace("ö", "&ouml;")
        bd.Replace("Í", "&#205;")
        bd.Replace("Ñ", "&#209;")
        bd.Replace("ñ", "&#241;")
        bd.Replace("¿", "&#191;")
        bd.Replace("¡", "&#161;")
        bd.Replace("₧", "&#8359;")
        bd.Replace("á", "&#225;")
        Return (bd.ToString())
    End Function

    Sub Close()
        ' After this, any method that looks rows up through the data source fails, so call it only
        ' once the list is no longer needed.
        Datasource = Nothing
    End Sub
End Class
