''' <summary>
''' Builds an HTML email body listing a client contact's open vacancies and each candidate's
''' progress. New captures the active document's business component and data set. ProcessVacancies
''' filters vacancies, finds the contact for the greeting, queries candidates per job and passes
''' each through GetCandidateStatus into a VacancyStatusListing. Call New, then ProcessVacancies,
''' then Close; Close clears the data source, so ProcessVacancies cannot run afterwards.
''' </summary>
Public Class EmailJobsSummary
    Private clientId As String
    Private Datasource As BusinessComponent
    Private dsData As DataSet
    Sub New(Id As String)
        clientId = Id
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = Datasource.GetDataSet
    End Sub

    Function ProcessVacancies() As String

        ' Only open vacancies (Status=0) for this contact qualify; with none, vbNullString is
        ' returned before any HTML is built.
        Dim vacs = Datasource.VacanciesTable.Select($"Status=0 AND ContactId='{clientId}'")
        If vacs.Length = 0 Then
            Return vbNullString
        End If
        ' Rows.Find searches the ContactsTable primary key, so clientId must be that key; a
        ' missing contact also yields vbNullString.
        Dim client = Datasource.ContactsTable.Rows.Find(clientId)
        If client Is Nothing Then Return vbNullString
        Dim htmlList As New VacancyStatusListing(client("FirstName").ToString)
        Dim candList = dsData.Tables("CandidatesList2")
        Dim checkCandidate As New GetCandidateStatus
        For Each vacancy As DataRow In vacs
            If CInt(vacancy("Status")) > 0 Then Continue For
            ' Candidates are fetched by the vacancy's first column, with single quotes doubled; a
            ' vacancy with no candidate rows gets no heading.
            Dim dt = RRdata.DataServer.SQLQuery($"Select * From CandidatesList2 Where JobNumber='{vacancy(0).ToString.Replace("'", "''")}'")
            If dt.Rows.Count = 0 Then Continue For
            htmlList.AddHeading(vacancy("JobTitle").ToString)
            Dim str As String = Nothing
            htmlList.StartNumberedList()
            ' Candidates for whom CandidateStatus returns Nothing are omitted, so a heading can
            ' sit over an empty list.
            For Each candidate As DataRow In dt.Rows
                str = checkCandidate.CandidateStatus(candidate)
                If str IsNot Nothing Then htmlList.AddLine(str)
            Next
            htmlList.EndNumberedList()
            htmlList.AddBreak()
        Next
        Return htmlList.GetList()
    End Function

    Sub Close()
        Datasource = Nothing
        dsData.Dispose()
    End Sub
End Class

Public Class GetCandidateStatus
    Sub New()

    End Sub

    ''' <summary>
    ''' Flags are tested in fixed priority: NotInterested, Rejected and Withdrawn drop the
    ''' candidate; OnHold, Accepted, Offered and ToBeArranged return labels; interviews are checked
    ''' only after that. Null flags are written back as False into the caller's row. A row with
    ''' Offered and OnHold both True reads On Hold.
    ''' </summary>
    Function CandidateStatus(dr As DataRow) As String
        Dim candidateName As String = dr("DisplayName").ToString
        If dr.IsNull("NotInterested") Then dr("NotInterested") = False
        If CBool(dr("NotInterested")) Then Return vbNullString
        If dr.IsNull("Rejected") Then dr("Rejected") = False
        If CBool(dr("Rejected")) Then Return vbNullString
        If dr.IsNull("Withdrawn") Then dr("Withdrawn") = False
        If CBool(dr("Withdrawn")) Then Return vbNullString
        If dr.IsNull("OnHold") Then dr("OnHold") = False
        If CBool(dr("OnHold")) Then Return $"{candidateName} On Hold"
        If dr.IsNull("Accepted") Then dr("Accepted") = False
        If CBool(dr("Accepted")) Then Return $"{candidateName} - Accepted Offer"
        If dr.IsNull("Offered") Then dr("Offered") = False
        If CBool(dr("Offered")) Then Return $"{candidateName} - Offered"
        If dr.IsNull("ToBeArranged") Then dr("ToBeArranged") = False
        If CBool(dr("ToBeArranged")) Then Return $"{candidateName} - Interview to be arranged"
        ' Interviews come newest first and only the first row is used.
        Dim str = "Select * from Interviews where VacancyId='{0}' AND CandidateId='{1}' Order by InterviewDate DESC"
        Dim tblInt = RRdata.DataServer.SQLQuery(String.Format(str, dr("JobNumber").ToString.Replace("'", "''"), dr("ContactId").ToString.Replace("'", "''")))
        If tblInt.Rows.Count = 0 Then
            ' With no interview, CVSent True shows DateCVSent as day, short month and year;
            ' otherwise Awaiting CV.
            If dr.IsNull("CVSent") Then dr("CVSent") = False
            If CBool(dr("CVSent")) Then Return $"{candidateName} - CV sent {CDate(dr("DateCVSent")).ToString("dd MMM yyyy")}"
            Return $"{candidateName} - Awaiting CV"
        Else
            ' Only the date part is compared, so any interview held today reads "today".
            Dim offset = Date.Compare(CDate(tblInt(0)("InterviewDate")).Date, Date.Today)
            If offset < 0 Then Return $"{candidateName} - Interviewed on {CDate(tblInt(0)("InterviewDate")).ToString("dd MMM yyyy")}"
            If offset = 0 Then Return $"{candidateName} - Interviewing today"
            If offset > 0 Then Return $"{candidateName} - Interview pending - {CDate(tblInt(0)("InterviewDate")).ToString("dd MMM yyyy")}"
        End If
        Return $"{candidateName} In progress"
    End Function
End Class

Public Class VacancyStatusListing
    Private htmlList As System.Text.StringBuilder
    Private header As String
    Sub New(firstName As String)
        htmlList = New System.Text.StringBuilder
        header = "<html><body><br><font face=""calibri""><font size=""4"">Hi "
        htmlList.Append(header)
        htmlList.Append(firstName + "</font><br>")
    End Sub

    Sub AddHeading(text As String)
        htmlList.Append($"<br><span style=""text-decoration: underline;""><h3>{text}</h3></span>")
    End Sub
    Sub StartNumberedList()
        htmlList.Append("<ol>")
    End Sub

    Sub EndNumberedList()
        htmlList.Append("</ol>")
    End Sub

    Sub AddLine(text As String)
        htmlList.Append($"<font size=""3""><li>{text}</li></font>")
    End Sub

    ''' <summary>
    ''' Closing tags are appended on each call, so call it once, last.
    ''' </summary>
    Function GetList() As String
        htmlList.Append("</body></html>")
        Return htmlList.ToString()
    End Function

    Sub AddBreak()
        htmlList.Append("</br>")
    End Sub
End Class
