' Builds the current login's candidate board from Collections rows of ItemType 5 joined to
' Contacts, turning each row into an OrganiserEntity with display lines, a star-rating banner and
' a column chosen by GetOrgEvent. GetCandidates fills the shared CandidateData list and then
' CreateColumnHeaders adds placeholder cards for empty columns. AddCandidate, RemoveCandidate and
' the update methods keep that list and the Collections and Contacts tables in step, each scoped
' by Application.LoginName and built as SQL text escaped through SqlText. SendText normalises a
' card's mobile number, shows a text dialog and logs what was sent. Failures are shown in a
' message box and swallowed, and the wait cursor is put back in Finally blocks.
Imports RSObjectModel


Public Class OrganiserModel
    ''' <summary>
    ''' Created only when a log entry is first written, by UpdateContactStatus or SendText, and
    ''' dropped again by CloseDown.
    ''' </summary>
    Private Datasource As BusinessComponent
    ''' <summary>
    ''' The one list behind CandidateList, holding real cards and placeholders; the index arguments
    ''' of UpdateCollectionsStatus and SendText are positions in it.
    ''' </summary>
    Private CandidateData As New List(Of OrganiserEntity)
    
    Private contactId As String

    Public Sub New()


    End Sub

    ''' <summary>
    ''' Keep this in the same order as OrganiserEntity.OrgEvent, because ItemEvent is assigned from
    ''' these values. UnAssigned is also the result for "placed" and for any status text that is not
    ''' recognised.
    ''' </summary>
    Public Enum OrgEvent
        Finishing
        Onboarding
        Available
        PlacedNotStarted
        UnAssigned
    End Enum

#Region "Properties"
    ''' <summary>
    ''' Returns the live list, so a caller that changes it changes the model's state.
    ''' </summary>
    Public ReadOnly Property CandidateList As List(Of OrganiserEntity)
        Get
            Return CandidateData
        End Get
    End Property

#End Region

#Region "Candidate Selection"
    ''' <summary>
    ''' Here the column comes from Collections.Status, whereas AddCandidate uses
    ''' Contacts.ContactStatus. The same list object is returned on success and on failure.
    ''' </summary>
    Public Function GetCandidates() As List(Of OrganiserEntity)
        Dim str As String = $"SELECT Contacts.ContactId, Contacts.DisplayName, Contacts.FirstName, Contacts.LastName, Contacts.MobileTel, Contacts.ContactStatus, 
                                            Contacts.Company, Contacts.JobTitle, Contacts.Descriptor,Contacts.StarRating, Collections.Status
                                            FROM Collections 
                                            INNER JOIN Contacts ON Collections.ObjectId = Contacts.ContactId
			                                Where ItemType=5 and Collections.Username='{SqlText(Application.LoginName)}'"

        ' Cleared before querying; if a row throws part way through, the cards added so far are
        ' kept and no placeholders are created.
        CandidateData.Clear()


        Try
            Cursor.Current = Cursors.WaitCursor

            Dim dt As DataTable
            dt = RRdata.DataServer.SQLQuery(str)

            For Each dr As DataRow In dt.Rows
                ' Null Status and StarRating are replaced so that ToString gives "" and SetBanner
                ' gets 0, which maps to "Blue".
                If dr.IsNull("Status") Then dr("Status") = String.Empty
                If dr.IsNull("StarRating") Then dr("StarRating") = 0

                Dim orgEntity As OrganiserEntity
                orgEntity = New OrganiserEntity
                orgEntity.CandidateName = dr("DisplayName").ToString
                orgEntity.LastName = dr("LastName").ToString
                orgEntity.FirstName = dr("FirstName").ToString
                orgEntity.ContactId = dr("ContactId").ToString
                orgEntity.Descriptor = CInt(dr("Descriptor"))
                orgEntity.MobileTel = dr("MobileTel").ToString
                orgEntity.Company = dr("Company").ToString
                orgEntity.Position = dr("JobTitle").ToString

                orgEntity.Header = dr("DisplayName").ToString
                orgEntity.Line1 = dr("Company").ToString
                orgEntity.Line2 = dr("JobTitle").ToString
                orgEntity.Line3 = dr("ContactStatus").ToString
                ' StarRating 2 gives "Orange"; a null rating, set to 0 above, gives "Blue".
                orgEntity.Banner = SetBanner(dr("StarRating"))
                ' When the setting checked in GetOrgEvent is present, this costs one extra
                ' Contracts2 query per row.
                orgEntity.ItemEvent = GetOrgEvent(orgEntity.ContactId, dr("Status").ToString)

                CandidateData.Add(orgEntity)
            Next

            ' Runs only after every row has loaded, so the placeholders describe the finished
            ' list.
            CreateColumnHeaders()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

        Return CandidateData

    End Function

    ''' <summary>
    ''' Adds a placeholder for each of PlacedNotStarted, Finishing, Onboarding and Available that
    ''' has no card; UnAssigned never gets one. A second call adds nothing, because the placeholders
    ''' satisfy Find themselves.
    ''' </summary>
    Public Sub CreateColumnHeaders()
        If CandidateData.Find(Function(x) x.ItemEvent = OrgEvent.PlacedNotStarted) Is Nothing Then CreateDummyItem(OrgEvent.PlacedNotStarted)
        If CandidateData.Find(Function(x) x.ItemEvent = OrgEvent.Finishing) Is Nothing Then CreateDummyItem(OrgEvent.Finishing)
        If CandidateData.Find(Function(x) x.ItemEvent = OrgEvent.Onboarding) Is Nothing Then CreateDummyItem(OrgEvent.Onboarding)
        If CandidateData.Find(Function(x) x.ItemEvent = OrgEvent.Available) Is Nothing Then CreateDummyItem(OrgEvent.Available)
    End Sub

    ''' <summary>
    ''' Placeholders leave ContactId as Nothing and carry the member name, e.g. "Finishing", in
    ''' Line3 and Status. "Yellow" is never returned by SetBanner, so it only appears on
    ''' placeholders.
    ''' </summary>
    Private Sub CreateDummyItem(ev As OrganiserModel.OrgEvent)

        Dim newItem = New OrganiserEntity With {
            .CandidateName = "No Name",
            .Header = "No Candidates",
            .Line1 = String.Empty,
            .Line2 = String.Empty,
            .Line3 = ev.ToString,
            .Banner = "Yellow",
            .ItemEvent = ev,
            .Status = ev.ToString
            }
        CandidateData.Add(newItem)
    End Sub

    ''' <summary>
    ''' Cards in Finishing stay there only if their contact has a contract for this login ending
    ''' after today; the rest become Available. Each OperativeId found is passed to AddCandidate,
    ''' which adds only contacts not already on the board.
    ''' </summary>
    Private Sub GetFinishers()
        ' The date goes in as yyyy-MM-dd text, and endDate is compared against that literal in
        ' SQL.
        Dim today = Date.Today.ToString("yyyy-MM-dd")
        Dim candidateFilter As List(Of OrganiserEntity)
        Try
            Cursor.Current = Cursors.WaitCursor

            ' A new list holding the same card objects, so SetAvailable changes the cards on the
            ' board.
            candidateFilter = CandidateData.FindAll(Function(x) x.ItemEvent.ToString.ToLower = "finishing")
            ' If there are no contracts that end in the future set to available.
            Dim str As String
            str = $"Select * From Contracts2 where endDate>'{today}' AND Username='{SqlText(Application.LoginName)}'"
            Dim dtf As DataTable = RRdata.DataServer.SQLQuery(str)

            ' With no contracts ending after today, every Finishing card moves to Available.
            If dtf.Rows.Count = 0 Then
                SetAvailable(candidateFilter)
                Exit Sub
            End If

            'Remove those who have not finished
            For Each dr As DataRow In dtf.Rows
                ' Remove from finishing list
                Dim candidateRemove = candidateFilter.Find(Function(x) x.ContactId = dr("OperativeId").ToString)
                If Not candidateRemove Is Nothing Then
                    candidateFilter.Remove(candidateRemove)
                End If

                ' Add to onbarding.
                AddCandidate(dr("OperativeId").ToString)

            Next

            SetAvailable(candidateFilter)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Finds each card again in CandidateData by ContactId and sets the first match to Available.
    ''' </summary>
    Private Sub SetAvailable(ByVal finishers As List(Of OrganiserEntity))
        Dim candidateSet As OrganiserEntity
        For Each candidate In finishers
            candidateSet = CandidateData.Find(Function(x) x.ContactId = candidate.ContactId)
            candidateSet.ItemEvent = OrgEvent.Available
        Next
    End Sub
#End Region

#Region "Add / Remove"
    ''' <summary>
    ''' Does nothing if the contact already has a card or the contact row is missing. Otherwise it
    ''' appends the card and then inserts a Collections row whose Status is the chosen member's
    ''' name.
    ''' </summary>
    Public Sub AddCandidate(contactId As String)
        Dim candidateToMove As OrganiserEntity
        candidateToMove = CandidateData.Find(Function(x) x.ContactId = contactId)

        If candidateToMove Is Nothing Then
            Try
                Cursor.Current = Cursors.WaitCursor

                Dim strContact As String
                strContact = $"Select DisplayName, FirstName, LastName, MobileTel, Company, JobTitle, ContactStatus, Descriptor, StarRating From Contacts Where ContactId='{SqlText(contactId)}'"
                Dim dt As DataTable = RRdata.DataServer.SQLQuery(strContact)

                If dt.Rows.Count = 0 Then Exit Sub

                Dim dr As DataRow = dt.Rows(0)
                ' Same null handling as in GetCandidates, so the banner falls back to "Blue".
                If dr.IsNull("StarRating") Then dr("StarRating") = 0

                candidateToMove = New OrganiserEntity With {
                    .Header = dr("DisplayName").ToString,
                    .CandidateName = dr("DisplayName").ToString,
                    .LastName = dr("LastName").ToString,
                    .FirstName = dr("FirstName").ToString,
                    .Descriptor = CInt(dr("Descriptor")),
                    .ContactId = contactId,
                    .MobileTel = dr("MobileTel").ToString,
                    .Company = dr("Company").ToString,
                    .Line1 = dr("Company").ToString,
                    .Position = dr("JobTitle").ToString,
                    .Line2 = dr("JobTitle").ToString,
                    .Line3 = dr("ContactStatus").ToString,
                    .ItemEvent = GetOrgEvent(contactId, dr("ContactStatus").ToString),
                    .Banner = SetBanner(dr("StarRating"))
                    }

                ' Added to memory before the insert runs; if the insert fails, the card stays on
                ' screen but is not stored.
                CandidateData.Add(candidateToMove)

                Dim today = Date.Today.ToString("yyyy-MM-dd")
                ' Storing the member name, e.g. "PlacedNotStarted", lets GetOrgEvent's lowercase
                ' match return the same member when the board reloads.
                Dim strInsert As String = $"Insert Into Collections (ListItemId, ObjectId, Username, ItemType, RegDate, Status) Values('{Application.Factory.GetStringKey}', '{SqlText(contactId)}','{SqlText(Application.LoginName)}',5,'{today}', '{candidateToMove.ItemEvent}')"
                RRdata.DataSave.SQLNonQuery(strInsert)

            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            Finally
                Cursor.Current = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Matches status without regard to case: "PlacedNotStarted" gives PlacedNotStarted, while
    ''' "Placed", "" or unknown text gives UnAssigned. Before the match, CheckFinishing may replace
    ''' the text with "Finishing".
    ''' </summary>
    Public Function GetOrgEvent(contactId As String, status As String) As OrganiserModel.OrgEvent
        Dim onboardService As DataRow() = RRdata.dtSettings.Select()
        ' The contract check runs only if any settings row has Id 258.
        If onboardService.Where(Function(p) p("Id") = 258).Count > 0 Then
            ' Class set, is candidate in the process of onboarding.
            status = CheckFinishing(contactId, status)
        End If

        Select Case status.ToLower
            Case "onboarding"
                Return OrgEvent.Onboarding
            Case "available"
                Return OrgEvent.Available
            Case "placed"
                Return OrgEvent.UnAssigned
            Case "placednotstarted"
                Return OrgEvent.PlacedNotStarted
            Case "finishing"
                Return OrgEvent.Finishing
            Case Else
                Return OrgEvent.UnAssigned
        End Select

    End Function

    ''' <summary>
    ''' 1 is Red, 2 Orange and 3 Green; every other value, 0 included, is Blue. Callers pass the raw
    ''' StarRating field, which is converted to Integer on the call.
    ''' </summary>
    Private Function SetBanner(ByVal starRating As Integer) As String
        Select Case starRating
            Case 1
                Return "Red"
            Case 2
                Return "Orange"
            Case 3
                Return "Green"
            Case Else
                Return "Blue"
        End Select
    End Function

    ''' <summary>
    ''' Looks only at this login's contract with the latest StartDate. No contract gives Available;
    ''' a start after today gives PlacedNotStarted; otherwise an end after today gives Finishing,
    ''' else UnAssigned. For example, a contract that started last month and ends next month gives
    ''' Finishing.
    ''' </summary>
    Private Function CheckPlaced(contactId As String) As OrganiserModel.OrgEvent
        Dim str As String
        str = $"Select top 1 * From Contracts2 where OperativeId='{SqlText(contactId)}' AND Username='{SqlText(Application.LoginName)}' Order by StartDate DESC"
        Dim dt As DataTable = RRdata.DataServer.SQLQuery(str)

        If dt.Rows.Count = 0 Then
            Return OrgEvent.Available
        End If

        Dim dr As DataRow = dt.Rows(0)
        If CDate(dr("StartDate")) > Date.Today Then
            Return OrgEvent.PlacedNotStarted
        ElseIf CDate(dr("EndDate")) > Date.Today Then
            Return OrgEvent.Finishing
        End If
        Return OrgEvent.UnAssigned
    End Function

    ''' <summary>
    ''' Text that is already "finishing" is returned as it is. Otherwise the contract with the
    ''' latest EndDate decides: an end after today turns the text into "Finishing", even when the
    ''' contract has not started yet. No contract, or a query error, leaves the text unchanged.
    ''' </summary>
    Private Function CheckFinishing(ByVal contactId As String, ByVal status As String) As String

        If String.Equals(status.ToLower, "finishing") Then Return status

        Dim str As String
        str = $"Select top 1 * From Contracts2 where OperativeId='{SqlText(contactId)}' AND Username='{SqlText(Application.LoginName)}' Order by EndDate DESC"

        Try
            Cursor.Current = Cursors.WaitCursor

            Dim dt As DataTable
            dt = RRdata.DataServer.SQLQuery(str)
            If dt.Rows.Count = 0 Then Return status
            ' An EndDate of tomorrow gives "Finishing"; an EndDate of today is not later than
            ' today, so status is kept.
            If CDate(dt.Rows(0)("EndDate")) > Date.Today Then Return "Finishing" Else Return status
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return status
    End Function

#End Region

#Region "View"

    ''' <summary>
    ''' Only the stored row changes; the card's Status and ItemEvent in CandidateData are left as
    ''' they were. An index out of range is caught and shown like any other error.
    ''' </summary>
    Public Sub UpdateCollectionsStatus(index As Integer, status As String)
        Try
            Cursor.Current = Cursors.WaitCursor
            ' index is a position in CandidateList, placeholders included. The update is
            ' limited to the current login.
            Dim sqlUpdate = $"Update Collections Set Status='{SqlText(status)}' Where ObjectId= '{SqlText(CandidateData(index).ContactId)}' AND ItemType=5 AND Username='{SqlText(Application.LoginName)}'"
            RRdata.DataSave.SQLNonQuery(sqlUpdate)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Runs as two separate updates and then a log write; if a later step fails, the earlier ones
    ''' stay applied.
    ''' </summary>
    Public Sub UpdateContactStatus(ByVal contactId As String, ByVal status As String)
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim sqlUpdate = $"Update Contacts Set ContactStatus='{SqlText(status)}' Where ContactId='{SqlText(contactId)}'"
            RRdata.DataSave.SQLNonQuery(sqlUpdate)

            Dim dateToday = Date.Today.ToString("yyyy-MM-dd")
            Dim sqlDate = $"Update Contacts Set DateStatusChanged = '{dateToday}' Where ContactId='{SqlText(contactId)}'"
            RRdata.DataSave.SQLNonQuery(sqlDate)

            If Datasource Is Nothing Then Datasource = New BusinessComponent

            Datasource.CreateLog(LogType.Candidate, contactId, "Status changed to " & status, "", 1, Date.Now, "")

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Public Sub RemoveCandidate(ByVal contactId As String)
        Dim str As String
        ' This is limited to the current login, so the contact leaves only this user's board.
        ' The contact is also taken out of CandidateData.
        str = $"Delete From Collections Where ItemType=5 AND ObjectId='{SqlText(contactId)}' AND Username='{SqlText(Application.LoginName)}'"
        RRdata.DataSave.SQLNonQuery(str)
        ' RemoveAll drops every card with this ContactId, not just the first.
        CandidateData.RemoveAll(Function(x) x.ContactId = contactId)
    End Sub

    ''' <summary>
    ''' Picks the card by index, and shows no dialog when the number cannot be normalised. When
    ''' RRdata.SMS is set, the dialog gets "number|display name|first name"; otherwise it gets the
    ''' number alone.
    ''' </summary>
    Public Sub SendText(contactId As String, index As Integer)
        Dim mobileTel As Object = MobileTelConditioning(CandidateData.Item(index).MobileTel)
        If Not mobileTel Is Nothing Then
            Dim log As String = String.Empty

            Dim objSMS
            If Not RRdata.SMS Is Nothing Then
                objSMS = Application.Factory.GetQuickText(mobileTel + "|" + CandidateData.Item(index).CandidateName + "|" + CandidateData.Item(index).FirstName)
            Else
                objSMS = Application.Factory.GetQuickText(mobileTel)
            End If

            If CInt(objSMS.ShowDialog) = DialogResult.OK Then
                If Datasource Is Nothing Then Datasource = New BusinessComponent
                log = objSMS.GetText
                ' Nothing is logged for an empty message.
                If log <> "" Then Datasource.CreateLog(LogType.Candidate, CandidateData.Item(index).ContactId, "Mobile Text sent: " & log, log & Chr(13) + Chr(10) + RemoveSpaces(CandidateData.Item(index).MobileTel), ContactMethod.Mobile, Date.Now, "")
            End If
            ' The dialog is disposed whether or not the user pressed OK.
            objSMS.Dispose()
        End If
    End Sub

#End Region

#Region "Close"
    ''' <summary>
    ''' After this the list is empty, and the next log write creates a new BusinessComponent.
    ''' </summary>
    Public Sub CloseDown()
        CandidateData.Clear()
        If Not Datasource Is Nothing Then Datasource = Nothing
    End Sub
#End Region

#Region "Textmesssage"
    ''' <summary>
    ''' Every character except digits is removed first, and then a prefix decides the form. For
    ''' example, "07700 900123" becomes "07700900123" and then "447700900123"; "0044 1234 567890"
    ''' becomes "441234567890"; "7700900123" becomes "447700900123". If nothing is left, or the
    ''' check in MobileTelCheck fails, the result is Nothing.
    ''' </summary>
    Private Function MobileTelConditioning(rawNumber As String) As String
        Dim str As String = rawNumber.Trim
        rawNumber = New String(str.Where(Function(c) Char.IsDigit(c)).ToArray)


        If String.IsNullOrEmpty(rawNumber) Then
            Return Nothing
        ElseIf Not IsNumeric(rawNumber) Then     ' Has a symbol.
            Return Nothing
        ElseIf rawNumber.StartsWith("00") Then
            ' Overseas.  Valid if long enough
            Return MobileTelCheck(rawNumber.Substring(2))
        ElseIf rawNumber.StartsWith("0") Then
            ' UK 07 number.  Convert to 447
            Return MobileTelCheck("44" + rawNumber.Substring(1))
        ElseIf rawNumber.StartsWith("+") Then
            Return MobileTelCheck(rawNumber.Substring(1))
        ElseIf rawNumber.StartsWith("7") Then
            ' UK number missing 0 e.g. 712345678
            Return MobileTelCheck("44" + rawNumber)
        ElseIf rawNumber.StartsWith("44") Then
            ' Valid number.
            Return MobileTelCheck(rawNumber)
        Else
            Return MobileTelCheck(rawNumber)
        End If

    End Function

    ''' <summary>
    ''' The length rule applies only when a services row has ServiceType 23: fewer than 12 digits
    ''' gives Nothing, so "4477009001" is rejected while "447700900123" passes. Without that row,
    ''' any number is returned unchanged.
    ''' </summary>
    Private Function MobileTelCheck(number As String) As String
        Dim objServices = RRdata.dtServices.Select()
        If objServices.Where(Function(p) p("ServiceType") = 23).Count > 0 Then
            ' c3Data is set so we are checking valid numbers .
            If number.Length < 12 Then Return Nothing
            Return number
        End If
        Return number
    End Function

    ''' <summary>
    ''' Keeps only the digits, so "07700 900-123" becomes "07700900123". Empty or whitespace-only
    ''' input gives "".
    ''' </summary>
    Private Function RemoveSpaces(input As String) As String
        Try
            If String.IsNullOrEmpty(input.Trim) Then Return ""
            Return New String(input.ToArray.Where(Function(c) Char.IsDigit(c)).ToArray)
        Catch ex As Exception
            MessageBox.Show("DalroNor " & ex.ToString())
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Doubles each single quote so that the value can sit inside a '...' SQL literal: "O'Neil"
    ''' becomes "O''Neil". Nothing becomes "".
    ''' </summary>
    Private Function SqlText(value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function
#End Region

End Class
