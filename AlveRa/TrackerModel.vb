' Builds a timeline of tracker cards for one contact and keeps them in one shared list. GetData
' clears that list and stores the id, then adds the registration card from GetStatus. It then
' appends CV, interview, shortlist and longlist cards, in that order, each from its own query.
' GetStatus saves the applicant name in a field that GetCVsSent copies into its cards, so
' GetStatus must run first. Each step reports exceptions in a message box and resets the cursor
' instead of throwing, and cards stay in query order rather than date order.
Imports vb = Microsoft.VisualBasic
Imports System.Net.Http.Headers

Public Class TrackerModel    
    Public Enum APPEvent
        Candidate = 0
        CVSent = 1
        Longlisted = 2
        Shortlisted = 3
        Interviews = 4
    End Enum

    ''' <summary>
    ''' The same instance is returned by ApplicantDataList and GetData, so a caller holding it sees
    ''' it cleared and refilled by the next GetData call.
    ''' </summary>
    Private ApplicantData As List(Of Applicant)
    ''' <summary>
    ''' Set by GetData and copied into every CV card as its ContactId.
    ''' </summary>
    Private contactId As String
    ''' <summary>
    ''' Written by GetName and GetStatus; GetCVsSent reads it, so CV cards carry whichever name was
    ''' stored last.
    ''' </summary>
    Private applicantName As String
    Private vacDetails As String

    Public Sub New()
        ApplicantData = New List(Of Applicant)
    End Sub

    ''' <summary>
    ''' Hands out the live list rather than a copy, so callers can change the model's contents.
    ''' </summary>
    Public ReadOnly Property ApplicantDataList As List(Of Applicant)
        Get
            Return ApplicantData
        End Get
    End Property

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. O'Neil
    ''' becomes O''Neil; a Nothing value becomes an empty string through Convert.ToString.
    ''' </summary>
    Private Shared Function SqlText(value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    Public Function GetName(Id As String) As String
        ' Also overwrites the shared applicantName field, not just returning the name.
        applicantName = RRdata.DataServer.GetItem("Contacts", Id, "DisplayName")
        Return applicantName
    End Function

    Public Function GetData(Id As String) As List(Of Applicant)
        ' The list is cleared before the id is checked, so an empty id leaves it empty and returns
        ' Nothing.
        ApplicantData.Clear()
        contactId = Id
        Try
            If String.IsNullOrEmpty(Id) Then Return Nothing

            Dim lData As Applicant = GetStatus(Id)
            ' With no matching contact the method stops here, so no other card types are loaded.
            If lData Is Nothing Then Return Nothing
            ApplicantData.Add(lData)

            ' The order of these calls sets the order of cards in the list.
            GetCVsSent(Id)

            GetInterviews(Id)

            GetShortlisted(Id)

            GetLonglisted(Id)

            Return ApplicantData

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        ' Reached only after an exception has been shown.
        Return Nothing
    End Function

    Private Function GetStatus(Id As String) As Applicant
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim sSQL As String = $"select DisplayName, RegDate, JobTitle, Sector, ContactStatus, Username, Type, Email, Descriptor From Contacts where ContactId='{SqlText(Id)}'"
            Dim lODT = RRdata.DataServer.SQLQuery(sSQL)
            ' An unknown id yields Nothing, which makes GetData return Nothing.
            If lODT.Rows.Count = 0 Then Return Nothing
            Dim lRow As DataRow = lODT.Rows(0)
            applicantName = lRow("DisplayName").ToString
            ' Descriptor is assigned the raw column object, not its string form.
            Dim lData As New Applicant With {.TrackerEvent = Applicant.APPEvent.Candidate, .ApplicantName = applicantName, .ApplicantEmail = lRow("Email").ToString, .Descriptor = lRow("Descriptor")}
            lData.Header = "Entered"
            lData.EventDate = lRow("RegDate")
            lData.Line1 = lRow("Type").ToString & " - Sector " & lRow("Sector").ToString
            lData.Line2 = "Status: " & lRow("ContactStatus").ToString
            lData.Banner = "Green"
            lData.Footer = lRow("JobTitle").ToString
            lODT.Dispose()
            Return lData
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return Nothing
    End Function

    Private Sub GetCVsSent(Id As String)
        Try
            Cursor.Current = Cursors.WaitCursor

            ' Event 9 rows become spec CV cards and Event 27 rows become vacancy CV cards. In each
            ' journal row, Name holds the client contact id and Type holds the job number.
            Dim sSQL As String = $"Select * From Journal Where (Event=9 OR Event=27) AND EntityId='{SqlText(Id)}'"
            Dim lODT = RRdata.DataServer.SQLQuery(sSQL)

            If lODT.Rows.Count > 0 Then
                For Each ljRow As DataRow In lODT.Rows
                    Dim sSQL2 As String = $"Select Descriptor, DisplayName, Email, Company From Contacts Where ContactId='{SqlText(ljRow("Name"))}'"
                    Dim lwODT = RRdata.DataServer.SQLQuery(sSQL2)
                    ' A journal row whose client contact is not found adds no card at all.
                    If lwODT.Rows.Count <> 0 Then
                        Dim cName As String = lwODT.Rows(0)("DisplayName").ToString
                        Dim cCompany As String = lwODT.Rows(0)("Company").ToString
                        Dim lData As New Applicant With {.TrackerEvent = Applicant.APPEvent.CVSent, .EventDate = ljRow("EventDate"), .ClientId = ljRow("Name").ToString, .ClientEmail = lwODT.Rows(0)("Email").ToString,
                                            .Company = cCompany, .ClientName = cName, .ContactId = contactId, .ApplicantName = applicantName, .Descriptor = lwODT.Rows(0)("Descriptor")}

                        ' Only 9 and 27 can arrive here because of the WHERE clause.
                        Select Case CInt(ljRow("Event"))

                            Case 9
                                lData.Tag = 9
                                lData.Header = "Spec CV sent"
                                lData.Line1 = cCompany
                                lData.Line2 = "Client: " & cName
                                lData.Banner = "Red"
                                lData.JobNumber = String.Empty
                                lData.Position = String.Empty

                            Case 27

                                ' An empty job number gives an "unknown Client" card with Tag 0
                                ' and no vacancy lookup.
                                If Not String.IsNullOrEmpty(ljRow("Type").ToString) Then

                                    sSQL2 = $"Select Company, JobTitle From Vacancies where JobNumber = '{SqlText(ljRow("Type"))}'"
                                    Dim vODT = RRdata.DataServer.SQLQuery(sSQL2)
                                    ' When the job number matches no vacancy, Tag, Header, Line1,
                                    ' JobNumber and Position stay unset, but the card still gets a
                                    ' Blue banner and a Line2.
                                    If vODT.Rows.Count > 0 Then
                                        lData.Tag = 27
                                        lData.Header = "CV to: " & vODT.Rows(0)("Company").ToString
                                        lData.Line1 = "Position: " & vODT.Rows(0)("JobTitle").ToString
                                        lData.JobNumber = ljRow("Type").ToString
                                        lData.Position = vODT.Rows(0)("JobTitle").ToString
                                    End If
                                    lData.Banner = "Blue"
                                    lData.Line2 = "Client: " & cName
                                Else
                                    lData.Header = "CV to unknown Client"
                                    lData.Banner = "Red"
                                    lData.Tag = 0
                                End If
                        End Select

                        ApplicantData.Add(lData)
                    End If
                Next
                lODT.Dispose()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub GetInterviews(Id As String)
        Dim idt As DataTable = Nothing
        Try
            Dim sSQL As String = $"Select * from Interviews Where CandidateId='{SqlText(Id)}'"

            idt = RRdata.DataServer.SQLQuery(sSQL)
            ' Returning inside Try still runs Finally, so the table is disposed.
            If idt.Rows.Count = 0 Then Return

            For Each iRow As DataRow In idt.Rows
                ' Rows without an interview date are skipped.
                If Not iRow.IsNull("InterviewDate") Then
                    Dim lData As New Applicant With {.TrackerEvent = Applicant.APPEvent.Interviews, .EventDate = iRow("InterviewDate")}
                    lData.Header = "Interview at " & iRow("Company").ToString
                    lData.Line1 = "Position of " & iRow("Job").ToString
                    lData.Line2 = "Client: " & iRow("ClientName").ToString
                    lData.Footer = "Status: " & iRow("Status").ToString
                    lData.Banner = "Blue"
                    ApplicantData.Add(lData)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
            idt?.Dispose()
        End Try
    End Sub

    Private Sub GetShortlisted(id As String)
        Dim cdt As DataTable = Nothing
        Try
            Dim sSQL As String = $"Select * from CandidatesList2 Where ContactId='{SqlText(id)}'"

            cdt = RRdata.DataServer.SQLQuery(sSQL)
            If cdt.Rows.Count = 0 Then Return

            For Each cnRow As DataRow In cdt.Rows
                ' Rows without a RegDate produce no card.
                If Not cnRow.IsNull("RegDate") Then
                    Dim lData As New Applicant With {.TrackerEvent = Applicant.APPEvent.Shortlisted, .EventDate = cnRow("RegDate")}
                    lData.Header = "Shortlisted at " & cnRow("Company").ToString
                    lData.Line1 = "Position of " & cnRow("Position").ToString
                    lData.Line2 = "Client: " & cnRow("ClientName").ToString
                    lData.Banner = "Green"
                    lData.JobNumber = cnRow("JobNumber").ToString
                    lData.Company = cnRow("Company").ToString

                    ' Null flags are set to False in this local row so the CBool calls below do
                    ' not fail on DBNull.
                    If cnRow.IsNull("Rejected") Then cnRow("Rejected") = False
                    If cnRow.IsNull("RejectedOffer") Then cnRow("RejectedOffer") = False
                    If cnRow.IsNull("Withdrawn") Then cnRow("Withdrawn") = False
                    If cnRow.IsNull("Offered") Then cnRow("Offered") = False
                    If cnRow.IsNull("Accepted") Then cnRow("Accepted") = False

                    ' Rejection outranks withdrawal, which outranks an offer. Accepted is checked
                    ' on its own line and replaces any footer but keeps the banner. For example,
                    ' Rejected and Accepted both True gives footer "Accepted offer" with a Red
                    ' banner.
                    If CBool(cnRow("Rejected")) Or CBool(cnRow("RejectedOffer")) Then
                        lData.Footer = ("Rejected/Rejected offer")
                        lData.Banner = "Red"
                    ElseIf CBool(cnRow("Withdrawn")) Then
                        lData.Footer = ("Withdrawn")
                        lData.Banner = "Red"
                    ElseIf CBool(cnRow("Offered")) Then
                        lData.Footer = ("Offered")
                    End If
                    If CBool(cnRow("Accepted")) Then lData.Footer = ("Accepted offer")
                    ApplicantData.Add(lData)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
            cdt?.Dispose()
        End Try
    End Sub

    Private Sub GetLonglisted(Id As String)
        Dim cdt As DataTable = Nothing
        Try
            ' Joins each collection entry for this contact to its vacancy through ListId =
            ' JobNumber, keeping only ItemType 3.
            Dim sSQL As String = $"SELECT Collections.RegDate, Vacancies.Company, Vacancies.JobTitle, Vacancies.DisplayName, Collections.ListName,Vacancies.JobNumber
                                                FROM   Collections INNER JOIN Vacancies ON Collections.ListId = Vacancies.JobNumber
                                                WHERE (Collections.ObjectId = '{SqlText(Id)}') AND (Collections.ItemType = 3)"
            cdt = RRdata.DataServer.SQLQuery(sSQL)
            If cdt.Rows.Count = 0 Then Return

            For Each cnRow As DataRow In cdt.Rows
                If Not cnRow.IsNull("RegDate") Then
                    Dim lData As New Applicant With {.TrackerEvent = Applicant.APPEvent.Longlisted, .EventDate = cnRow("RegDate")}
                    lData.Header = "Longlisted at " & cnRow("Company").ToString
                    lData.Line1 = "Position of " & cnRow("JobTitle").ToString
                    lData.Line2 = "Client: " & cnRow("DisplayName").ToString
                    lData.Banner = "Green"
                    ' The footer shows the name of the list the contact sits on.
                    lData.Footer = cnRow("ListName").ToString
                    lData.JobNumber = cnRow("JobNumber").ToString
                    lData.Company = cnRow("Company").ToString
                    ApplicantData.Add(lData)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
            cdt?.Dispose()
        End Try
    End Sub

End Class
