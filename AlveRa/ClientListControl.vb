' Manages the shortlist rows of the active candidate in the DataSet of the active document's
' BusinessComponent, mainly the CandidatesList2 table. Dropping a client contact or a vacancy adds
' a row. Status clicks then log the change and create or update Offers rows, and the class also
' builds interviews, sends interview and CV emails, records CV sends and handles placements. Most
' private helpers act on the row keyed by currentShortListId, so the host must set CurrentListId
' before calling StatusClick or CreateInterview. The constructor subscribes to the vacancy-drop
' event, and CloseDown must be called to detach it and release the data references.
Imports RSDocumentNamespace

Public Class ClientListControl
    ''' <summary>
    ''' Cast from the active document's DataObject in the constructor. It supplies the DataSet,
    ''' contact and vacancy lookups, logging and journal entries, and the vacancy-drop event.
    ''' </summary>
    Dim Datasource As AlveRa.BusinessComponent
    ''' <summary>
    ''' Every lookup in the class goes through this DataSet. CloseDown sets it to Nothing, so any
    ''' method called after that fails.
    ''' </summary>
    Dim dsData As DataSet
    ''' <summary>
    ''' Set only by SendInterviewEmail. EMailCV uses its own local emailer instead.
    ''' </summary>
    Dim emailer As Emailer2
    Dim doc As RSObjectModel.Document
    ''' <summary>
    ''' Key of the CandidatesList2 row that StatusClick, the notes dialogs, RecordOffer,
    ''' UpdateOffer, StatusChangeLog and CreateInterview work on. It is set from outside through
    ''' CurrentListId.
    ''' </summary>
    Dim currentShortListId As String

    Dim contactId As String

    '0="Interested", 1="NotInterested", 2="Offered", 3="Accepted", 4="Withdrawn",5="Rejected",6="RejectedOffer",7="CVSent",8="OnHold"
    Dim status() As String = {"Interested", "NotInterested", "Offered", "Accepted", "Withdrawn", "Rejected", "RejectedOffer", "CVSent", "OnHold"}
    ''' <summary>
    ''' Raised by CreateInterview with the new interview's key after the interview dialog returns
    ''' OK.
    ''' </summary>
    Public Event NewInterview(ByVal Id As String)
    ''' <summary>
    ''' Raised by StatusClick when the Accepted flag is set. It passes item 0 of the shortlist row.
    ''' </summary>
    Public Event Accepted(ByVal ShortListId As String)

    Public Sub New()
        ' Needs an active document whose DataObject is a BusinessComponent; otherwise CType throws
        ' InvalidCastException before any handler is attached.
        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        dsData = Datasource.GetDataSet
        ' Pairs with the RemoveHandler in CloseDown. Without that call, the BusinessComponent
        ' keeps this instance reachable and keeps invoking OnVacancyDragged.
        AddHandler Datasource.OnAddVacancyToClientList, AddressOf OnVacancyDragged
    End Sub

    Public Property CurrentListId() As String
        Get
            Return currentShortListId
        End Get
        Set(ByVal Value As String)
            currentShortListId = Value
        End Set
    End Property

    ''' <summary>
    ''' Rows.Find requires Interviews to have a primary key. An unknown id leaves the data
    ''' unchanged.
    ''' </summary>
    Public Sub Notified(ByVal InterviewId As String)
        Dim drI As DataRow = dsData.Tables("Interviews").Rows.Find(InterviewId)
        If Not drI Is Nothing Then
            drI.Item("Notified") = True
            ' EndEdit commits the edit on the row, so bound views see the Notified flag at once.
            drI.EndEdit()
        End If
    End Sub

    Public Sub RemoveRecord(ByVal Id As String)
        ' The id must belong to an existing row. Delete only marks the row Deleted, so it stays in
        ' Rows until changes are accepted; this is why VacancyDragged skips Deleted rows.
        dsData.Tables("CandidatesList2").Rows.Find(Id).Delete()
    End Sub

    'returns new record Id
    Public Function ContactDragged(ByVal ClientId As String) As String
        Dim drCl As DataRow

        ' Fetches the contact from the server and creates a shortlist row linking the active
        ' candidate to that client. It returns the new row's key, or Nothing if the contact fails
        ' the check below or any step throws.
        Try
            ' Merging the fetched contact is what lets Rows.Find below locate it even if it was
            ' not loaded before.
            dsData.Merge(RRdata.DataServer.GetContact(ClientId))
            'Check contact is a client
            drCl = dsData.Tables("Contacts").Rows.Find(ClientId)
            ' Column 1 of the contact row is compared with 1; for any other value the method stops
            ' before creating a row. If Find returned Nothing, the access throws and the Catch
            ' returns Nothing.
            If drCl(1) <> 1 Then
                Return Nothing          'not a client
            End If
            ' AcceptChanges marks the merged contact row Unchanged, so it is not treated as a
            ' pending edit of the contact itself.
            drCl.AcceptChanges()

            Dim drCand As DataRow = Datasource.FindContact(Datasource.ActiveContact)
            ' The new row's item 0 is what the method returns as the new record id.
            Dim drTemp As DataRow = Datasource.GetNewCandidatesList()
            ' Column presence is tested so the method also works on a table without these columns.
            ' With no ClientId column, only a status message is shown and the row is still
            ' created.
            If dsData.Tables("CandidatesList2").Columns.Contains("ClientId") Then
                drTemp("ClientId") = ClientId
            Else
                RSObjectModel.Application.ShowStatus(Me, "Please contact Recruit Studio Support to update your database")
            End If

            If dsData.Tables("CandidatesList2").Columns.Contains("Company") Then
                drTemp("ClientName") = drCl("DisplayName").ToString
                drTemp("Company") = drCl("Company").ToString
                drTemp("CompanyId") = drCl("CompanyId").ToString
                drTemp("Position") = "Not Known"
            End If
            ' An empty JobNumber marks a client-only entry. CreateInterview, StatusChangeLog,
            ' Placed and AddToPlacements all test for "" before looking up a vacancy.
            drTemp("JobNumber") = ""
            drTemp("DisplayName") = drCand.Item("DisplayName")
            ' Must follow the field assignments: SetShortListRecord fills the remaining defaults
            ' and calls EndEdit.
            SetShortListRecord(drTemp)

            'Make log entry
            Datasource.CreateLog(0, Datasource.ActiveContact, "Added to candidates list for client " + drCl.Item("DisplayName") + " at " + drCl.Item("Company"), "", 1, Date.Now, "")
            'Make log entry for client
            Datasource.CreateLog(0, ClientId, "Candidate " + drCand.Item("DisplayName") + " added to candidates shortlist", "", 1, Date.Now, "")

            Return CStr(drTemp.Item(0))
        Catch ex As Exception
            ' Any failure, including a contact not found after the merge, shows the full exception
            ' text and falls through to Return Nothing.
            MessageBox.Show(ex.ToString)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Stamps the current user, timestamps and active contact, and resets every status flag to
    ''' False, so a new row starts with no status. OnHold is set only when that column exists.
    ''' EndEdit at the end commits all the values together.
    ''' </summary>
    Private Sub SetShortListRecord(ByRef drCandL As DataRow)
        drCandL.Item("UserId") = RRdata.userId
        drCandL.Item("RegDate") = Date.Now
        drCandL.Item("Interested") = False
        drCandL.Item("NotInterested") = False
        drCandL.Item("ContactId") = Datasource.ActiveContact
        drCandL.Item("Accepted") = False
        drCandL.Item("Rejected") = False
        drCandL.Item("RejectedOffer") = False
        drCandL.Item("Withdrawn") = False
        drCandL.Item("Offered") = False
        drCandL.Item("ToBeArranged") = False
        drCandL.Item("CVReceived") = False
        drCandL.Item("CVRevised") = False
        drCandL.Item("CVSent") = False
        drCandL.Item("UserName") = RRdata.sLogInName
        drCandL.Item("Lastupdate") = Date.Now
        drCandL.Item("InterviewNumber") = ""
        drCandL.Item("Notes") = ""

        If dsData.Tables("CandidatesList2").Columns.Contains("OnHold") Then
            drCandL.Item("OnHold") = False
        End If
        drCandL.EndEdit()
    End Sub

    Public Sub OnVacancyDragged(ByVal Id As String)
        ' Handler for the BusinessComponent's vacancy-drop event. The returned id is discarded
        ' here.
        VacancyDragged(Id)
    End Sub

    'returns new record Id
    Public Function VacancyDragged(ByVal JobNumber As String) As String
        ' Adds the dropped vacancy to the active candidate's shortlist unless a live row already
        ' has that JobNumber. It returns the new row's key, or Nothing on a duplicate or an
        ' unknown vacancy.
        Dim drVac As DataRow

        For Each dr As DataRow In dsData.Tables("CandidatesList2").Rows
            ' Reading items of a Deleted row throws DeletedRowInaccessibleException, so those rows
            ' are skipped. For example, after RemoveRecord deletes the row for vacancy V1,
            ' dropping V1 again is allowed.
            If Not dr.RowState = DataRowState.Deleted Then      'Fix for duplicate vacancies on shortlist 
                If dr.Item("JobNumber").ToString = JobNumber Then
                    MessageBox.Show("Vacancy already present in this shortlist")
                    Return Nothing
                End If
            End If
        Next

        Dim drCand As DataRow = Datasource.FindContact(Datasource.ActiveContact)

        ' The vacancy is merged before lookup. If the server returns nothing for the number, Find
        ' yields Nothing and the method returns without creating a row.
        dsData.Merge(RRdata.DataServer.GetVacancy(JobNumber))
        drVac = dsData.Tables("Vacancies").Rows.Find(JobNumber)

        If drVac Is Nothing Then Return Nothing

        ' Marks the merged vacancy row Unchanged, as ContactDragged does for contacts.
        drVac.AcceptChanges()

        Dim drTemp As DataRow = Datasource.GetNewCandidatesList()
        drTemp.Item("JobNumber") = JobNumber

        ' Company, ClientName, CompanyId and Position are filled only inside this test, so a table
        ' with ClientId is expected to have those columns too.
        If dsData.Tables("CandidatesList2").Columns.Contains("ClientId") Then
            drTemp.Item("ClientId") = drVac.Item("ContactId")

            drTemp.Item("Company") = drVac.Item("Company")
            drTemp.Item("ClientName") = drVac.Item("DisplayName")
            drTemp.Item("CompanyId") = drVac.Item("CompanyId").ToString

            drTemp.Item("Position") = drVac.Item("JobTitle").ToString
        End If

        drTemp.Item("DisplayName") = drCand.Item("DisplayName")
        SetShortListRecord(drTemp)

        ' Two log entries follow: one against the candidate through MakeLogEntry, and one against
        ' the vacancy number.
        MakeLogEntry(Datasource.ActiveContact, drVac)

        Datasource.CreateLog(1, JobNumber, drCand("DisplayName").ToString + " added to shortlist for Position of " + drVac.Item("JobTitle"), "", 1, Date.Now, "")
        Return CStr(drTemp.Item(0))
    End Function

    ''' <summary>
    ''' Catches its own errors so that a logging failure never stops VacancyDragged after the
    ''' shortlist row has been created. A SocketException gets a short message; anything else shows
    ''' the full text.
    ''' </summary>
    Private Sub MakeLogEntry(ByVal ContactId As String, ByRef VacancyRow As DataRow)
        'Make log entries
        Try
            Datasource.CreateLog(0, ContactId, "Added to candidates list for vacancy at " + VacancyRow.Item("Company"), "Position of " + VacancyRow.Item("JobTitle") + " Vacancy ref " + VacancyRow.Item("JobNumber"), 1, Date.Now, "")
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Called after the list toggles a status flag; index picks both the name in status() and the
    ''' column read. If the flag is now set, the matching action runs; if it is cleared, only
    ''' CV-sent and offer cleanup happens. It returns False when the row is gone or for index 7
    ''' while set, and True otherwise.
    ''' </summary>
    Public Function StatusClick(ByVal index As Integer) As Boolean      'Index of item 'clicked' on list 
        Dim drCandL As DataRow
        Dim sName As String

        drCandL = dsData.Tables("CandidatesList2").Rows.Find(currentShortListId)
        If drCandL Is Nothing Then Return False     'Status could have been changed multiple times, and then 
        'record removed from current view, so shortlist id won't be found

        sName = Datasource.FindContact(Datasource.ActiveContact).Item("DisplayName").ToString        'Candidate name

        ' Example: index 2 with Offered now True logs "Offered" and opens RecordOffer. Index 2
        ' with Offered now False and a stored OfferId deletes that offer, as handled in the Else
        ' branch.
        If CBool(drCandL.Item(status(index))) Then
            Select Case index
                ' Setting Interested needs no side effects, so it returns immediately.
                Case 0
                    Return True
                Case 8

                Case 1         ' Interested--> NotInterested
                    GetWithdrawnNotes()
                    Return True
                Case 2      ' Offered
                    StatusChangeLog(sName, "Offered")
                    RecordOffer(Datasource.ActiveContact)
                Case 3      ' Accepted
                    ' UpdateOffer runs before the log and the Accepted event, so handlers of the
                    ' event see the offer already marked "Offer Accepted".
                    UpdateOffer(Datasource.ActiveContact, "Offer Accepted")
                    StatusChangeLog(sName, "Accepted")

                    RaiseEvent Accepted(CStr(drCandL.Item(0)))        'Pass Id to VacancyTabControl
                Case 4
                    ' The notes dialog runs before UpdateOffer and the log, so the withdrawn notes
                    ' are stored on the row first.
                    GetWithdrawnNotes()
                    UpdateOffer(Datasource.ActiveContact, "Withdrawn")
                    StatusChangeLog(sName, "Withdrawn")
                Case 5
                    GetRejectNotes()
                    StatusChangeLog(sName, "Rejected")
                Case 6      ' Rejected offer
                    GetRejectNotes()
                    UpdateOffer(Datasource.ActiveContact, "Rejected Offer")
                    StatusChangeLog(sName, "Rejected Offer")
                Case 7
                    Return False        'Not currently used
            End Select
        Else
            ' Clearing the CV-sent flag also clears its date, so CVSent and DateCVSent stay
            ' consistent.
            If index = 7 Then           'CV sent 
                drCandL("DateCVSent") = DBNull.Value
                drCandL.EndEdit()
            End If
            ' And binds tighter than AndAlso, so this reads (index = 2 And Offers exists) AndAlso
            ' OfferId not empty. OfferId is therefore read only when the Offers table is present.
            If index = 2 And dsData.Tables.Contains("Offers") AndAlso Not String.IsNullOrEmpty(drCandL.Item("OfferId").ToString) Then       'Possible hack an offer may have been deleted in browse,so also delete here
                Dim OfferRow As DataRow = dsData.Tables("Offers").Rows.Find(drCandL.Item("OfferId").ToString)
                If Not OfferRow Is Nothing Then OfferRow.Delete()
                ' The offer is removed both locally and directly on the server. SqlEscape doubles
                ' any quote in the id.
                RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Delete from Offers Where OfferId='{0}'", SqlEscape(drCandL.Item("OfferId").ToString)))
                'Update shortlist record
                drCandL.Item("OfferId") = ""
                drCandL.EndEdit()
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Marks the shortlist row's CV as sent on dateSent and, if the Journal27OnCVSentTicked setting
    ''' is on, adds a journal entry. It logs against both the vacancy number and the candidate, then
    ''' may show the BackDoorHireCheck dialog. An unknown shortlistId does nothing.
    ''' </summary>
    Public Sub CVSent(ByVal shortlistId As String, ByVal contactId As String, ByVal dateSent As Date)
        Dim drCandL As DataRow
        drCandL = dsData.Tables("CandidatesList2").Rows.Find(shortlistId)

        If Not drCandL Is Nothing Then
            drCandL("DateCVSent") = dateSent
            drCandL("CVSent") = True
            drCandL.EndEdit()

            If CType(RSObjectModel.Application.Settings, Settings).Journal27OnCVSentTicked Then
                'Make journal entry
                Dim drJl As DataRow = Datasource.AddJournalEntry(27, contactId, drCandL("ClientName").ToString, "")
                drJl.Item("Text") = "CV Sent ex RS"
                drJl.Item("Value") = 0
                ' The journal Type column carries the shortlist's JobNumber, which may be "" for a
                ' client-only entry.
                drJl.Item("Type") = drCandL("JobNumber").ToString
                drJl.EndEdit()
            End If

            Datasource.CreateLog(1, drCandL("JobNumber").ToString, drCandL.Item("DisplayName") + ": CV Sent on " + Date.Today.ToString("dd MM yyyy"), "", 1, Date.Now, "")
            Datasource.CreateLog(0, drCandL.Item("ContactId").ToString, "CV Sent to " & drCandL.Item("ClientName").ToString & " at " & drCandL.Item("Company").ToString, "", 1, Date.Now, "")

            ' Select() with no filter returns every settings row; the lambda counts those whose Id
            ' equals 218, so the dialog appears when at least one exists.
            If RRdata.dtSettings.Select.Count(Function(p) p("Id") = 218) > 0 Then   'Back door hires required
                Dim dlg As New BackDoorHireCheck(drCandL("ContactId").ToString, drCandL("DisplayName").ToString, drCandL("ClientName").ToString, drCandL("Company").ToString)
                dlg.ShowDialog()
                dlg.Dispose()
            End If

        End If
    End Sub

    Private Sub GetRejectNotes()
        ' Notes are asked for only when the IsDradeLioGroup setting is on. The dialog result is not
        ' checked, so whatever dlg.notes holds is appended after a new line.
        If CBool(CType(RSObjectModel.Application.Settings, Settings).IsDradeLioGroup) Then
            Dim dlg As New RejectNotes
            dlg.ShowDialog()

            ' The notes are written only if the current shortlist row still exists; otherwise the
            ' entered text is discarded.
            Dim dr As DataRow = dsData.Tables("CandidatesList2").Rows.Find(currentShortListId)
            If Not dr Is Nothing Then
                ' Appends rather than replaces, so earlier notes on the row are kept below a new
                ' line.
                dr("Notes") += Environment.NewLine & dlg.notes
                dr.EndEdit()
                dlg.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as GetRejectNotes but with the WithdrawnNotes dialog: the dialog is shown only
    ''' under the IsDradeLioGroup setting, and its notes are appended to the current row.
    ''' </summary>
    Private Sub GetWithdrawnNotes()
        If CBool(CType(RSObjectModel.Application.Settings, Settings).IsDradeLioGroup) Then
            Dim dlg As New WithdrawnNotes
            dlg.ShowDialog()

            Dim dr As DataRow = dsData.Tables("CandidatesList2").Rows.Find(currentShortListId)
            If Not dr Is Nothing Then
                dr("Notes") += Environment.NewLine & dlg.notes
                dr.EndEdit()
                dlg.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets OfferStatus on the offer matching the candidate and the current shortlist. The local
    ''' Offers table is tried first; failing that, the offer is fetched from the server and merged,
    ''' then the local copy is edited. Inside this method, status is the string parameter, not the
    ''' class's status array.
    ''' </summary>
    Private Sub UpdateOffer(ByVal Id As String, ByVal status As String)
        Try
            If Not dsData.Tables.Contains("Offers") Then Exit Sub
            Dim drOff As DataRow()

            drOff = dsData.Tables("Offers").Select(String.Format("CandidateId='{0}' AND ShortlistId ='{1}'", Id, CurrentListId))

            ' Only the first match is updated if several offers share the candidate and shortlist.
            If drOff.Length > 0 Then
                drOff(0).Item("OfferStatus") = status
                drOff(0).EndEdit()
            Else        'Not present in local table so update server instead
                Cursor.Current = Cursors.WaitCursor
                Dim dtOffers As DataTable = RSObjectModel.Application.DataService.DataServer.SelectFromTable("Offers", String.Format("CandidateId = '{0}' AND ShortlistId ='{1}'", SqlEscape(Id), SqlEscape(CurrentListId)))
                If dtOffers IsNot Nothing Then
                    ' Exit Sub inside Try still runs Finally, so the wait cursor is always reset.
                    If dtOffers.Rows.Count = 0 Then Exit Sub

                    ' preserveChanges True keeps local edits on rows that already exist.
                    ' MissingSchemaAction.Ignore drops server columns the local table lacks
                    ' instead of adding them.
                    dsData.Merge(dtOffers, True, MissingSchemaAction.Ignore)

                    ' The row is found by the OfferId of the first server row; this works because
                    ' the merge has just added it to the local table.
                    Dim drOffer As DataRow = dsData.Tables("Offers").Rows.Find(dtOffers.Rows(0).Item("OfferId").ToString)
                    drOffer.Item("OfferStatus") = status        'Update local table
                    drOffer.EndEdit()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Logs a status change against the candidate and, when the shortlist row has a JobNumber that
    ''' FindVacancy resolves, against the vacancy too. Example: name "A B", subject "Offered",
    ''' Company "X" gives "A B Offered: X" for the candidate, with " for position of " and the job
    ''' title appended for the vacancy.
    ''' </summary>
    Private Sub StatusChangeLog(ByVal name As String, ByVal subject As String)
        Dim drCandL As DataRow = dsData.Tables("CandidatesList2").Rows.Find(currentShortListId)

        If Not drCandL Is Nothing Then
            Dim drVac As DataRow = Nothing
            If drCandL("JobNumber").ToString <> "" Then drVac = Datasource.FindVacancy(drCandL("JobNumber").ToString)
            ' The subject and company are logged as typed; CreateLog quotes them itself.
            Datasource.CreateLog(0, Datasource.ActiveContact, name & " " & subject & ": " & drCandL("Company").ToString, "", 1, Date.Now, "")

            'Make log entry for Vacancy
            If Not drVac Is Nothing Then
                Datasource.CreateLog(1, drCandL("JobNumber").ToString, name & " " & subject & ": " & drCandL("Company").ToString & " for position of " & drVac.Item("JobTitle").ToString, "", 1, Date.Now, "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds an Offers row for the current shortlist, then opens OfferDetails for it. Cancel removes
    ''' the new row and clears the shortlist's OfferId; any other result stores the new OfferId on
    ''' the shortlist row. Without an Offers table, nothing happens.
    ''' </summary>
    Private Sub RecordOffer(ByVal Id As String)
        If dsData.Tables.Contains("Offers") Then
            Try
                Dim drCand As DataRow = dsData.Tables("CandidatesList2").Rows.Find(currentShortListId)
                If drCand Is Nothing Then Exit Sub

                Dim drOff As DataRow = dsData.Tables("Offers").NewRow
                ' Columns 0 to 2 are set by position: a new string key from the application's
                ' Factory, the candidate id (Id) and the shortlist id.
                drOff(0) = CType(RSObjectModel.Application.Factory, AlveRa.Factory).GetStringKey
                drOff(1) = Id
                drOff(2) = currentShortListId
                drOff("Position") = drCand("Position").ToString

                drOff("Username") = RSObjectModel.Application.LoginName
                drOff("DateOffered") = Date.Now
                drOff("SalaryOffered") = 0
                drOff("Currency") = ""
                drOff("Benefits") = ""
                drOff("OfferStatus") = "Offered"
                drOff("Notes") = ""
                ' The row is added to the table before the dialog opens, and the dialog only
                ' receives the shortlist id.
                dsData.Tables("Offers").Rows.Add(drOff)

                Dim dlg As New OfferDetails(currentShortListId)
                Dim dr As DialogResult = dlg.ShowDialog()
                dlg.Dispose()
                If dr = Windows.Forms.DialogResult.Cancel Then      'User cancelled new offer 
                    ' The row is still in the Added state, so Delete removes it from the table
                    ' entirely rather than leaving a Deleted row to be saved.
                    drOff.Delete()
                    drCand("OfferId") = ""
                    drCand.EndEdit()
                Else
                    drCand("OfferId") = drOff(0).ToString       'Only set OfferId in offers browse id offer not cancelled 
                End If

            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds an interview from the current shortlist row and its client, then opens the
    ''' NewInterview dialog. OK writes the interview number and date back to the shortlist, adds a
    ''' journal entry and raises NewInterview. Cancel deletes the interview row. Without a shortlist
    ''' row, a resolvable client or a new interview row, it returns silently.
    ''' </summary>
    Public Sub CreateInterview()
        Dim drCand As DataRow

        drCand = dsData.Tables("CandidatesList2").Rows.Find(currentShortListId)
        If drCand Is Nothing Then Exit Sub
        Dim drCl As DataRow = Datasource.FindContact(drCand("ClientId").ToString)
        If drCl Is Nothing Then Exit Sub        'No client attached to shortlist record 

        'Get new interview
        Dim drInt As DataRow = Datasource.GetNewInterview

        If drInt Is Nothing Then Exit Sub

        ' BeginEdit and the EndEdit below group all field assignments into one edit of the row.
        drInt.BeginEdit()
        drInt("VacancyId") = drCand("JobNumber").ToString
        drInt("CandidateId") = drCand("ContactId").ToString
        drInt("CandidateStatusRecord") = drCand("ShortListId")
        drInt("ClientId") = drCand.Item("ClientId").ToString
        drInt("Company") = drCand.Item("Company").ToString
        ' StringLimit cuts text to the given lengths: 100 for Job and CandidateName, 50 for
        ' Interviewer, 25 for Telephone.
        drInt("Job") = StringLimit(drCand.Item("Position").ToString, 100)
        drInt("Username") = RRdata.sLogInName
        drInt("InterviewDate") = Date.Now
        drInt("ClientName") = drCand.Item("ClientName").ToString
        drInt("Interviewer") = StringLimit(drCand.Item("ClientName").ToString, 50)
        drInt("CandidateName") = StringLimit(drCand.Item("DisplayName").ToString, 100)
        drInt("Notified") = False
        'Set default addresses from client
        drInt("Address1") = drCl.Item("Address1").ToString
        drInt("Address2") = drCl.Item("Address2").ToString
        drInt("Address3") = drCl.Item("Address3").ToString
        drInt("Telephone") = StringLimit(drCl.Item("WorkTel").ToString, 25)
        ' City is written only when Postcode exists, so the two columns are expected to come
        ' together.
        If dsData.Tables("Interviews").Columns.Contains("Postcode") Then
            drInt("City") = drCl("City").ToString
            drInt("Postcode") = drCl("Postcode").ToString
        End If

        ' Interviews are counted per vacancy when the shortlist row has a JobNumber, and per
        ' client otherwise.
        Dim drs() As DataRow        'Find existing interviews for the job, or if  no jobid use client
        If Not String.IsNullOrEmpty(drCand.Item("JobNumber").ToString) Then 'Find existing interviews for the job
            drs = dsData.Tables("Interviews").Select(String.Format("VacancyId = '{0}'", drCand.Item("JobNumber").ToString))
        Else
            drs = dsData.Tables("Interviews").Select(String.Format("ClientId = '{0}'", drCand.Item("ClientId").ToString))
        End If

        ' The number is the count of matching rows plus one: if Select returns 2 rows, InterviewNo
        ' is 3.
        drInt("InterviewNo") = drs.Length + 1   'Set Interview no
        drInt.EndEdit()
        'Create interview window 
        Dim NewInt As NewInterview = New NewInterview(Datasource, CStr(drInt(0)))
        Dim dr As DialogResult
        NewInt.IsNewInterview = True
        dr = NewInt.ShowDialog

        'If ok clicked
        If dr = DialogResult.OK Then
            'Update candidates status record with interview no 
            drCand("InterviewNumber") = drInt.Item("InterviewNo").ToString
            drCand("Interview1") = NewInt.InterviewDate
            drCand("ToBeArranged") = False
            drCand.EndEdit()

            'Make journal entry
            Dim drJl As DataRow = Datasource.AddJournalEntry(RRdata.JournalEvent.Interview, CStr(drInt.Item(0)), drInt.Item("CandidateName").ToString, drInt.Item("Company").ToString)
            drJl("Value") = drInt("InterviewNo")
            drJl.EndEdit()

            RaiseEvent NewInterview(CStr(drInt.Item(0)))
        Else
            'User cancelled interview window
            If dr = DialogResult.Cancel Then
                drInt.Delete()
            End If
        End If
        NewInt.Dispose()

    End Sub

    ''' <summary>
    ''' Truncates to at most len characters: "abcdef" with 4 gives "abcd", while strings already
    ''' short enough are returned unchanged.
    ''' </summary>
    Private Function StringLimit(ByVal str As String, ByVal len As Integer) As String
        If str.Length <= len Then
            Return str
        Else
            Return str.Substring(0, len)
        End If
    End Function

    ''' <summary>
    ''' Doubles single quotes for SQL string literals, so it's becomes it''s. Nothing gives "" and
    ''' DBNull gives "" through ToString.
    ''' </summary>
    Private Function SqlEscape(ByVal value As Object) As String
        If value Is Nothing Then Return ""
        Return value.ToString.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Fills an interview email from a template and opens it in the E-Mailer form. The template's
    ''' name and its {Candidate} or {Client} marker decide whether the client or the candidate is
    ''' addressed. Word templates are handed to SendWordInterviewEmail instead. The interview must
    ''' have a ClientId, and both the client and the active candidate must be found.
    ''' </summary>
    Public Sub SendInterviewEmail(ByVal recipientType As Integer, ByVal interviewId As String, ByVal templateFile As String)
        Dim drInt As DataRow = dsData.Tables("Interviews").Rows.Find(interviewId)
        Dim drClient As DataRow
        Dim drCandidate As DataRow

        If drInt Is Nothing Then Exit Sub

        If drInt.Item("ClientId").ToString <> "" Then
            drClient = Datasource.FindContact(CStr(drInt.Item("ClientId")))
            drCandidate = Datasource.FindContact(Datasource.ActiveContact)

        Else        'No client
            MessageBox.Show("There is no client for this Interview")
            Exit Sub
        End If

        If drClient Is Nothing Or drCandidate Is Nothing Then
            MessageBox.Show("Client/Candidate not found")
            Exit Sub
        End If

        ' The extension test is case-sensitive and catches any extension beginning ".doc", such as
        ' ".docx".
        If IO.Path.GetExtension(templateFile).StartsWith(".doc") Then       ' Word Document Template
            Dim wordsender As New SendWordInterviewEmail(recipientType, drClient, drCandidate, drInt, interviewId, templateFile)
            wordsender.ShowEmail()
            Exit Sub
        End If

        Dim body As New System.Text.StringBuilder
        ' A name without an extension gets ".txt": "Confirm" is read as
        ' Templates\Interviews\Confirm.txt.
        If IO.Path.GetExtension(templateFile) = "" Then
            templateFile += ".txt"
        End If

        Dim EmailTemplate As String = RRdata.DataFiles.GetFileAsString("Templates\Interviews\" & templateFile)
        If String.IsNullOrEmpty(EmailTemplate) Then
            MessageBox.Show("Template file not found")
            Exit Sub
        End If


        body.Append(EmailTemplate)

        Dim recipientToAdd As Integer
        'Set recipientToAdd based on template file name
        If templateFile.Contains("{CandidateName}") Then
            recipientToAdd = 1
        Else
            recipientToAdd = 2
        End If

        ' {Candidate} in the body forces recipient 2, and {Client} forces 1; the marker itself is
        ' removed because Replace with Nothing deletes each occurrence. {Candidate} is tested
        ' first, so it wins when both appear.
        If body.ToString.Contains("{Candidate}") Then
            recipientToAdd = 2
            body.Replace("{Candidate}", Nothing)
            ' {Map} is expanded only when the client has a postcode, with spaces turned into %20;
            ' otherwise the tag stays in the text.
            If Not String.IsNullOrEmpty(drClient.Item("Postcode").ToString) Then 'expand with {Map} tag short link 
                body.Replace("{Map}", "http://maps." & CType(RSObjectModel.Application.Settings, Settings).GoogleMapRef & "/maps?q=" & drClient.Item("Postcode").ToString.Replace(" ", "%20"))
            End If
        ElseIf body.ToString.Contains("{Client}") Then
            recipientToAdd = 1
            body.Replace("{Client}", Nothing)
        End If

        body.Replace("{ClientJobTitle}", drClient.Item("JobTitle").ToString)
        body.Replace("{CandidateFirstName}", drCandidate.Item("FirstName").ToString)
        body.Replace("{ClientDisplayName}", drClient.Item("DisplayName").ToString)
        body.Replace("{ClientFirstName}", drClient.Item("FirstName").ToString)
        body.Replace("{ClientMobileTel}", drClient.Item("MobileTel").ToString)
        body.Replace("{ClientWorkTel}", drClient.Item("WorkTel").ToString)
        body.Replace("{ClientTitle}", drClient.Item("Title").ToString)
        body.Replace("{Company}", drClient.Item("Company").ToString)
        ' Date, time and weekday all come from the interview's InterviewDate, which must hold a
        ' date for CDate to succeed.
        body.Replace("{InterviewDate}", CDate(drInt("InterviewDate")).ToString("dd MMM yyyy"))
        body.Replace("{InterviewTime}", CDate(drInt("InterviewDate")).ToShortTimeString)
        body.Replace("{Day}", CDate(drInt("InterviewDate")).DayOfWeek.ToString)

        body.Replace("{ClientWebSite}", drClient("WebSite").ToString())

        body.Replace("{ClientFirstName}", drClient("FirstName").ToString())
        body.Replace("{CandidateRef}", drCandidate("CandidateRef").ToString())
        body.Replace("{CandidateName}", drCandidate("DisplayName").ToString())
        body.Replace("{Address1}", drInt("Address1").ToString())
        body.Replace("{Address2}", drInt("Address2").ToString())
        body.Replace("{Address3}", drInt("Address3").ToString())

        body.Replace("{Station}", drInt.Item("Station").ToString)
        body.Replace("{Consultant}", RRdata.sLogInName)
        ' {City} and {Postcode} are replaced only when the City column exists; otherwise the tags
        ' remain in the email.
        If dsData.Tables("Interviews").Columns.Contains("City") Then
            body.Replace("{City}", drInt.Item("City").ToString)
            body.Replace("{Postcode}", drInt.Item("Postcode").ToString)
        End If

        body.Replace("{CandidateTitle}", drCandidate.Item("Title").ToString)
        ' Defaults to the client's mobile number and is replaced by the interviewer contact's
        ' MobileTel when InterviewerId is set.
        Dim interviewerPhone As String = drClient.Item("MobileTel").ToString

        If dsData.Tables("Interviews").Columns.Contains("InterviewerId") Then
            body.Replace("{Interviewer}", drInt.Item("Interviewer").ToString)
            If Not String.IsNullOrEmpty(drInt.Item("InterviewerId").ToString) Then
                interviewerPhone = RSObjectModel.Application.DataService.DataServer.GetItem("Contacts", drInt.Item("InterviewerId").ToString, "MobileTel")
            End If
        End If

        body.Replace("{InterviewerMobileTel}", interviewerPhone)

        body.Replace("{Position}", drInt.Item("Job").ToString)
        body.Replace("{Notes}", GetInterviewNotes(drInt))

        emailer = CType(RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer", Datasource), Emailer2)

        emailer.Salutation = False

        With emailer
            .SetCallingDoc(RSObjectModel.Application.ActiveDocument)

            ' Only a lower-cased ".htm" extension selects the HTML body; ".html" and ".txt" go
            ' through AddBody.
            If IO.Path.GetExtension(templateFile).ToLower = ".htm" Then
                emailer.AddHTMLBody(body.ToString)
            Else
                emailer.AddBody(body.ToString)
            End If
            Dim drCandL As DataRow = dsData.Tables("CandidatesList2").Rows.Find(currentShortListId)

            ' Case 1 addresses the client with the candidate's name in the subject and can attach
            ' a candidate file. Case 2 addresses the candidate and logs the vacancy as a
            ' recipient.
            Select Case recipientToAdd
                Case 1      'Candidate to client
                    'Recipient as client
                    Try                        'Fix	Database maintenance crash out
                        emailer.MailSubject("Interview Confirmation - " & drInt("CandidateName").ToString & " - " & CDate(drInt("InterviewDate")).DayOfWeek.ToString & " " & CDate(drInt("InterviewDate")).ToString("d MMM, HH:mm"))
                        emailer.LogSubject("Email notification of interview of " & drInt.Item("CandidateName").ToString & " for position of " & drInt.Item("Job").ToString)

                        'Check if CV only, ed or other attachments exist on current candidate list entry 
                        Dim dtAttach As DataTable = RRdata.DataServer.SelectFromTable("Attachments", String.Format("(AttachmentType = 21 OR AttachmentType = 40) AND Id = '{0}'", SqlEscape(drInt("CandidateId"))))

                        If dtAttach.Rows.Count > 0 Then
                            Dim AttachPath As String = GetTempFile(CStr(dtAttach.Rows(0)("Ref")))
                            If Not AttachPath Is Nothing Then
                                emailer.AddLocalAttachment(AttachPath)
                                Datasource.AddToDeleteList(AttachPath)
                            End If
                        End If
                        dtAttach.Dispose()

                        emailer.Recipient(drInt.Item("ClientId").ToString)
                    Catch ex As Exception
                        MessageBox.Show("Cannot find client" & ex.ToString)
                    End Try

                Case 2  'Client 
                    emailer.Recipient(drInt("CandidateId").ToString)
                    emailer.MailSubject("Interview Confirmation - " & drClient.Item("Company").ToString & " - " & CDate(drInt("InterviewDate")).DayOfWeek.ToString & " " & CDate(drInt("InterviewDate")).ToString("d MMM, HH:mm"))
                    emailer.LogSubject("Email notification of interview at " & drClient.Item("Company").ToString & " for position of " & drInt.Item("Job").ToString)
                    emailer.LogRecipient(drInt("VacancyId").ToString, "Vacancy")
            End Select
            ' Notified is set once the emailer is filled, whichever recipient case ran, even if
            ' Case 1 hit its Catch.
            drInt("Notified") = True
            drInt.EndEdit()

        End With
    End Sub

    ''' <summary>
    ''' Returns the interview's own Notes when present. Otherwise, when the table has NotesId and
    ''' ConsolidatedNotes is on, it returns the Text of the Notes row named by the shortlist's
    ''' NotesId, loading it from the server if it is not local. It returns "" in every other case
    ''' and after any error.
    ''' </summary>
    Private Function GetInterviewNotes(ByVal drInt As DataRow) As String
        Dim query As String = "Select * From Notes where NotesId ='{0}'"
        Dim NotesTable As DataTable
        Try
            If Not String.IsNullOrEmpty(drInt("Notes").ToString) Then
                Return drInt("Notes").ToString
            End If
            Dim dt As DataTable = dsData.Tables("CandidatesList2")
            Dim drCand As DataRow = dt.Rows.Find(drInt.Item("CandidateStatusRecord").ToString)
            If dt.Columns.Contains("NotesId") And CType(RSObjectModel.Application.Settings, Settings).ConsolidatedNotes Then
                ' The server is queried only when the local Notes table lacks the row, so repeated
                ' calls reuse the merged copy.
                If dsData.Tables("Notes").Rows.Find(drCand.Item("NotesId").ToString) Is Nothing Then        'Get notes from server if not in local table
                    Cursor.Current = Cursors.WaitCursor
                    NotesTable = RRdata.DataServer.SQLQuery(String.Format(query, SqlEscape(drCand.Item("NotesId").ToString)))
                    ' Renaming the fetched table to "Notes" matches the name of the local table it
                    ' is merged into.
                    NotesTable.TableName = "Notes"
                    dsData.Tables("Notes").Merge(NotesTable)
                    NotesTable.Dispose()
                End If

                Dim nv As DataView = New DataView(dsData.Tables("Notes"))
                nv.RowFilter = String.Format("NotesId='{0}'", drCand.Item("NotesId").ToString)
                ' If neither the local table nor the server holds the NotesId, nv(0) throws; the
                ' Catch shows the error and the function returns "".
                Return nv(0).Item("Text").ToString
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Copies a file server entry to a temp file and registers the path for deletion. Nothing is
    ''' passed through when the copy yields no path.
    ''' </summary>
    Private Function GetTempFile(ByVal FileName As String) As String
        Dim path As String = RRdata.FileServer.ToTempFile(FileName)
        If path Is Nothing Then
            Return Nothing
        Else
            Datasource.AddToDeleteList(path)
            Return path
        End If
    End Function

    ''' <summary>
    ''' Opens the E-Mailer with the chosen CV attached and three subject choices, then adds the
    ''' client of each listed shortlist row as a recipient. Each listed shortlist row is marked
    ''' CVSent for today. Ids not found, and rows without a ClientId, are skipped with no change.
    ''' </summary>
    Public Sub EMailCV(ByVal AttachmentId As String, ByRef recipients As ArrayList)
        Dim emailer As Emailer2 = CType(RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer", Datasource), Emailer2)

        Dim doc As RSObjectModel.Document = RSObjectModel.Application.ActiveDocument
        Dim drJl As DataRow
        emailer.SetCallingDoc(doc)

        ' The handler removes itself on the first EmailerReady, so PerPerson is turned off only
        ' once per call.
        AddHandler emailer.EmailerReady, AddressOf OnEmailerReady        'Set perperson property to false so cv is not emailed to each client

        Dim AttachDR As DataRow = Datasource.AttachmentsTable.Rows.Find(AttachmentId)
        Dim drCand As DataRow = Datasource.FindContact(Datasource.ActiveContact)

        emailer.AddAttachment(AttachDR.Item("Ref").ToString, Datasource.ActiveContact, 0, "")

        emailer.AddSubjectItem("CV of " + drCand("DisplayName"))        'Facility in Options dlg to choose subject text when email merging
        emailer.AddSubjectItem("CV of Candidate " & Datasource.ActiveContact.ToString)
        emailer.AddSubjectItem("CV of Candidate")
        emailer.LogSubject("Sent CV of " & drCand("DisplayName").ToString)
        emailer.LogRecipient(drCand(0).ToString, "Candidate")
        Dim success As Boolean = True

        Dim pid As String
        ' Each element of recipients must be a String shortlist key, because pid is declared As
        ' String.
        For Each pid In recipients
            success = True
            drJl = dsData.Tables("CandidatesList2").Rows.Find(pid)
            If Not drJl Is Nothing Then
                If Not String.IsNullOrEmpty(drJl.Item("ClientId").ToString) Then
                    emailer.Recipient(CStr(drJl("ClientId")))
                    Dim VacancyRef As String
                    If Not String.IsNullOrEmpty(drJl.Item("JobNumber").ToString) Then       '  Recipient is agent in respect of a vacancy
                        emailer.LogRecipient(CStr(drJl("JobNumber")), "Vacancy")
                        VacancyRef = drJl("JobNumber").ToString
                        ' For a vacancy row, every attachment of type 5 on that vacancy is added
                        ' as a CC recipient, using its Ref and Text; a Nothing result from
                        ' AddRecipient is skipped.
                        Dim attSQL As String = String.Format("Select * From Attachments Where Id='{0}' AND AttachmentType=5", SqlEscape(drJl.Item("JobNumber")))
                        Dim dtAtt As DataTable = RRdata.DataServer.SQLQuery(attSQL)
                        If dtAtt.Rows.Count > 0 Then        'Get all attachments 
                            For Each drAtt As DataRow In dtAtt.Rows
                                Dim r As Recipient = emailer.RecipObj.AddRecipient(drAtt("Ref").ToString, drAtt("Text").ToString)
                                If r IsNot Nothing Then
                                    r.CCItem = True
                                End If
                            Next
                        End If
                    Else
                        VacancyRef = ""
                    End If

                    If success Then
                        ' The journal entry records the CV's Ref with quotes doubled, the day
                        ' number of the year (day 32 gives 32) and the vacancy reference, which is
                        ' "" for client-only rows.
                        Dim drJournal As DataRow = Datasource.AddJournalEntry(27, Datasource.ActiveContact.ToString(), drJl("ClientId").ToString, "")
                        drJournal.Item("Text") = AttachDR("Ref").ToString.Replace("'", "''")
                        drJournal.Item("Value") = Date.Today.DayOfYear
                        drJournal.Item("Type") = VacancyRef
                        drJournal.EndEdit()
                    End If

                    drJl.Item("CVSent") = True
                    drJl.Item("DateCVSent") = Date.Today
                    drJl.EndEdit()
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Unhooks itself before setting PerPerson, so later EmailerReady events from the same emailer
    ''' are not handled here.
    ''' </summary>
    Private Sub OnEmailerReady(ByVal emailer As Emailer2)
        RemoveHandler emailer.EmailerReady, AddressOf OnEmailerReady
        emailer.PerPerson = False 'Prevent send cv to each client in email merge 
    End Sub

    ''' <summary>
    ''' Records a placement for a shortlist row through the Placed dialog. The candidate's current
    ''' company is read first and kept as the former company. OK copies the start salary into the
    ''' Candidates row. The start date, AddToPlacements and SetClosed choices are then applied from
    ''' the dialog whatever its result. Errors are shown in a message box.
    ''' </summary>
    Public Sub Placed(ByVal ShortListId As String)
        Dim formerCompany As String = ""
        Dim drVac As DataRow = Nothing
        Dim drCandList As DataRow = dsData.Tables("CandidatesList2").Rows.Find(ShortListId)

        If Not drCandList Is Nothing Then
            Try
                Dim drCand As DataRow = Datasource.FindContact(drCandList.Item("ContactId").ToString)
                If Not drCand Is Nothing Then
                    formerCompany = drCand.Item("Company").ToString
                End If
                If drCandList.Item("JobNumber").ToString <> "" Then drVac = Datasource.FindVacancy(drCandList.Item("JobNumber").ToString)
                Dim VacancyId As String = ""
                If Not drVac Is Nothing Then VacancyId = CStr(drVac.Item(0))
                Dim dlg As New Placed(drCandList.Item("ContactId").ToString, VacancyId)

                ' Prefills the dialog only when the row already has a StartDate; a DBNull value is
                ' skipped.
                If Not drCandList.IsNull("StartDate") Then
                    dlg.StartDate = CDate(drCandList("StartDate"))
                End If

                Dim dr As DialogResult = dlg.ShowDialog

                If dr = DialogResult.OK Then
                    Dim salary As Integer = dlg.StartSalary

                    Dim drContCand As DataRow = dsData.Tables("Candidates").Rows.Find(drCandList.Item("ContactId").ToString)

                    If Not drContCand Is Nothing Then
                        drContCand("StartingSalary") = salary
                        drContCand("CurrentSalary") = salary
                        ' DateSalaryEntered is written only when that column exists in Candidates.
                        If dsData.Tables("Candidates").Columns.Contains("DateSalaryEntered") Then drContCand("DateSalaryEntered") = Date.Today
                        drContCand.EndEdit()
                    End If
                End If

                ' This write sits outside the OK branch, so the start date shown in the dialog is
                ' stored whichever way the dialog closed.
                drCandList.Item("StartDate") = dlg.StartDate
                drCandList.EndEdit()

                If dlg.AddToPlacements Then
                    AddToPlacements(ShortListId, formerCompany)
                End If
                If dlg.SetClosed Then
                    ' With a ProgressStage column, the vacancy's ProgressStage is set to the start
                    ' date formatted "dd MMM yyyy" along with Status = 1; without it, only Status
                    ' changes.
                    If Datasource.VacanciesTable.Columns.Contains("ProgressStage") Then
                        RRdata.DataSave.SQLNonQuery(String.Format("Update Vacancies Set Status = 1, ProgressStage='{1}' Where JobNumber = '{0}'", SqlEscape(drVac(0)), dlg.StartDate.ToString("dd MMM yyyy")))
                    Else
                        RRdata.DataSave.SQLNonQuery(String.Format("Update Vacancies Set Status = 1 Where JobNumber = '{0}'", SqlEscape(drVac(0))))
                    End If
                End If
                dlg.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Adds a Placements row built from the shortlist row, the vacancy if any, and the client's
    ''' address. It first asks for confirmation when the server already lists a placement for the
    ''' contact, then updates the contact and candidate records on the server and adds a placement
    ''' journal entry.
    ''' </summary>
    Private Sub AddToPlacements(ByVal ShortListId As String, ByVal formerCompany As String)
        'Adds to both Placements form and browse
        Dim drNew As DataRow
        Dim drVac As DataRow = Nothing
        Dim drCandList As DataRow = dsData.Tables("CandidatesList2").Rows.Find(ShortListId)
        Dim dtPlacements As DataTable = dsData.Tables("Placements")
        Dim dtResult As DataTable = RRdata.DataServer.SQLQuery(String.Format("SELECT PlacementId FROM Placements WHERE ContactId = '{0}'", SqlEscape(drCandList.Item("ContactId").ToString)))


        If dtResult.Rows.Count > 0 Then
            ' Answering No leaves every table unchanged; Yes adds another placement for the same
            ' contact.
            If MessageBox.Show(drCandList.Item("DisplayName") + " is already in the Placements list - Add again ?", "Candidate Placed", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
        End If

        dtResult.Dispose()

        Dim drCl As DataRow = Datasource.FindContact(drCandList.Item("ClientId").ToString)

        If drCandList.Item("JobNumber").ToString <> "" Then drVac = Datasource.FindVacancy(drCandList.Item("JobNumber").ToString)
        drNew = dtPlacements.NewRow()
        ' Item 0 receives a new string key from the application's Factory, as RecordOffer does for
        ' offers.
        drNew.Item(0) = RSObjectModel.Application.Factory.GetStringKey
        drNew.Item("RegDate") = Date.Now
        drNew.Item("CandFirstName") = Datasource.FindContact(CStr(drCandList.Item("ContactId"))).Item("FirstName").ToString
        drNew.Item("CandLastName") = Datasource.FindContact(CStr(drCandList.Item("ContactId"))).Item("LastName").ToString
        drNew.Item("DisplayName") = drCandList.Item("DisplayName")
        drNew.Item("ContactId") = drCandList.Item("ContactId")
        drNew.Item("Username") = RSObjectModel.Application.LoginName
        drNew.Item("DatePlaced") = Date.Today
        drNew.Item("ClientId") = drCandList("ClientId").ToString
        drNew.Item("ClientName") = drCandList("ClientName").ToString
        drNew.Item("Position") = drCandList("Position").ToString

        drNew.Item("Company") = drCandList("Company").ToString
        drNew.Item("InvoiceTotal") = 0.0
        drNew.Item("Fee") = ""
        drNew.Item("CandidateProvider") = ""

        If Not drCandList.IsNull("StartDate") Then drNew("StartDate") = CDate(drCandList("StartDate"))

        If dsData.Tables("Placements").Columns.Contains("FormerCompany") Then drNew.Item("FormerCompany") = formerCompany
        If dsData.Tables("Placements").Columns.Contains("NotesId") Then
            Dim ShortListRow As DataRow = dsData.Tables("CandidatesList2").Rows.Find(ShortListId)
            If Not ShortListRow Is Nothing Then
                drNew.Item("NotesId") = ShortListRow.Item("NotesId")
            End If
        End If

        If dsData.Tables("Placements").Columns.Contains("CandidateSource") Then
            ' The candidate source is read from the server's Contacts row, not from the local
            ' DataSet.
            drNew.Item("CandidateSource") = RSObjectModel.Application.DataService.DataServer.GetItem("Contacts", drCandList("ContactId").ToString, "ContactSource")
        End If

        If Not drVac Is Nothing Then
            drNew.Item("Location") = drVac.Item("Location").ToString
            drNew.Item("Discipline") = drVac.Item("Discipline").ToString
            drNew.Item("Sector") = drVac.Item("Sector").ToString
            drNew.Item("VacancyId") = drCandList.Item("JobNumber").ToString

            drNew.Item("RebatePeriod") = drVac("RebatePeriod")
            drNew.Item("JobType") = drVac("PermanentJob")

            If drVac("Benefits").ToString.Length > 100 Then
                drNew.Item("Benefits") = drVac("Benefits").ToString.Substring(0, 99)
            Else
                drNew.Item("Benefits") = drVac("Benefits").ToString
            End If

        End If

        If Not drCl Is Nothing Then        'Add contact clientdetails
            ' Sector comes from the client only when there is no vacancy; otherwise the vacancy's
            ' Sector set above is kept.
            If drVac Is Nothing Then drNew.Item("Sector") = drCl.Item("Sector").ToString
            drNew.Item("WorkAddress1") = drCl.Item("Address1").ToString
            drNew.Item("WorkAddress2") = drCl.Item("Address2").ToString
            drNew.Item("WorkAddress3") = drCl.Item("Address3").ToString
            drNew.Item("City") = drCl.Item("City").ToString
            drNew.Item("Postcode") = drCl.Item("Postcode").ToString
            drNew.Item("WorkTel") = drCl.Item("WorkTel").ToString
        End If
        drNew.EndEdit()

        ' The row is added after EndEdit, so it enters the table complete, in the Added state.
        dtPlacements.Rows.Add(drNew)
        RSObjectModel.Application.ShowStatus(Me, drCandList.Item("DisplayName") + " added to Placements list")
        ' The final log argument is the client's CompanyId, or "" when no client was found.
        Datasource.CreateLog(0, CStr(drCandList.Item("ContactId")), "Added to Placements List", "", 1, Date.Now, If(drCl Is Nothing, "", drCl("CompanyId").ToString))

        ' These two updates go straight to the server, not through the DataSet.
        RRdata.DataSave.SQLNonQuery(String.Format("Update Contacts Set ContactStatus = 'Placed' Where ContactId = '{0}'", SqlEscape(drCandList.Item("ContactId"))))
        RRdata.DataSave.SQLNonQuery(String.Format("Update Candidates Set Placed = 1 Where ContactId = '{0}'", SqlEscape(drCandList.Item("ContactId"))))

        Datasource.AddJournalEntry(RRdata.JournalEvent.Placement, CStr(drNew.Item(0)), drNew.Item("DisplayName").ToString, drNew.Item("Company").ToString)
    End Sub

    ''' <summary>
    ''' Undoes the constructor's subscription and drops the data references. Any later call that
    ''' reads dsData or Datasource fails.
    ''' </summary>
    Public Sub CloseDown()
        RemoveHandler Datasource.OnAddVacancyToClientList, AddressOf OnVacancyDragged
        dsData = Nothing
        Datasource = Nothing
        emailer = Nothing
        doc = Nothing
    End Sub

    ''' <summary>
    ''' Opens OfferDetails for the offer linked to shortlist row Id. If the offer is not in the
    ''' local Offers table, it is fetched from the server and merged. Nothing is shown when the row
    ''' or the offer cannot be found, and any error is reported in a message box.
    ''' </summary>
    Public Sub ShowOfferedRecord(ByVal Id As String)
        Try
            Dim drCand As DataRow = dsData.Tables("CandidatesList2").Rows.Find(Id)
            If drCand Is Nothing Then Exit Sub

            Dim drOff As DataRow = dsData.Tables("Offers").Rows.Find(drCand("OfferId").ToString)
            If drOff Is Nothing Then        ' Not present in local table so update server instead
                Cursor.Current = Cursors.WaitCursor

                Dim dt As DataTable = RSObjectModel.Application.DataService.DataServer.SelectFromTable("Offers", String.Format("OfferId = '{0}'", SqlEscape(drCand("OfferId").ToString)))

                If Not dt Is Nothing Then
                    ' The merge keeps local edits and ignores unknown columns, as in UpdateOffer;
                    ' the offer is then looked up again in the local table.
                    dsData.Merge(dt, True, MissingSchemaAction.Ignore)
                    drOff = dsData.Tables("Offers").Rows.Find(drCand("OfferId").ToString)        'Find the record on operating browse
                End If
            End If


            If Not drOff Is Nothing Then
                Dim dlg As New OfferDetails(Id)
                dlg.ShowDialog()


                dlg.Dispose()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try


    End Sub
End Class
