' Builds an interview-confirmation e-mail in Outlook from a Word template. The constructor only
' keeps the recipient choice and the client, candidate and interview rows; ShowEmail does the rest
' in one pass. It copies the template to a temporary file, creates the mail, and sets the
' recipient and subject by recipient type. It then inserts the template into the mail's Word
' editor and replaces each field whose text, less its first and last characters, is a key of the
' values dictionary. The interview row is marked Notified once the mail is shown, and the
' temporary files are deleted whatever happens.
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Word = Microsoft.Office.Interop.Word

''' <summary>
''' Interview e-mail from a Word template in Templates\Interviews. The template's «fields» take
''' the names of the text templates' {placeholders}; the mail opens in Outlook addressed to the
''' client (recipient type 1, with the candidate's CV attached) or the candidate (2).
''' </summary>
Public Class SendWordInterviewEmail
    ''' <summary>
    ''' 1 sends to the client with the candidate's CV attached; any other value sends to the
    ''' candidate.
    ''' </summary>
    Private recipientType As Integer
    Private drClient, drCandidate, drInterview As DataRow
    Private templateFile As String

    Public Sub New(ByVal recipientType As Integer, ByVal drClient As DataRow, ByVal drCandidate As DataRow, ByVal drInterview As DataRow, ByVal interviewId As String, ByVal templateFile As String)
        Me.recipientType = recipientType
        Me.drClient = drClient
        Me.drCandidate = drCandidate
        Me.drInterview = drInterview
        Me.templateFile = templateFile
    End Sub

    Public Sub ShowEmail()
        ' The check sits before the Try, so a missing template ends here with a message and
        ' nothing to delete.
        Dim tempFile As String = RRdata.FileServer.ToTempFile("Templates\Interviews\" & templateFile)
        If tempFile Is Nothing Then
            MessageBox.Show("Template file not found")
            Return
        End If
        ' Declared outside the Try so the Finally block can delete the CV copy; it stays Nothing
        ' for candidate mail or when no CV row exists.
        Dim cvFile As String = Nothing
        Try
            ' CDate throws on a null or non-date value, which the Catch shows in a message box
            ' before any mail is created.
            Dim interviewDate As Date = CDate(drInterview("InterviewDate"))
            Dim objItem As Outlook.MailItem = CType(New Outlook.Application().CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)
            If recipientType = 1 Then
                objItem.Recipients.Add(drClient("Email").ToString)
                ' "d MMM, HH:mm" gives the day without a leading zero, the abbreviated month and
                ' 24-hour time, so the subject ends like "Monday 3 Mar, 14:30"; DayOfWeek.ToString
                ' gives the enum name whatever the culture.
                objItem.Subject = "Interview Confirmation - " & drInterview("CandidateName").ToString & " - " & interviewDate.DayOfWeek.ToString & " " & interviewDate.ToString("d MMM, HH:mm")
                ' Takes the rows of attachment type 21 or 40 for the candidate; single quotes in
                ' the id are doubled so the filter stays valid, and only the first matching row is
                ' attached.
                Dim dt As DataTable = RRdata.DataServer.SelectFromTable("Attachments", String.Format("(AttachmentType = 21 OR AttachmentType = 40) AND Id = '{0}'", drInterview("CandidateId").ToString.Replace("'", "''")))
                If dt.Rows.Count > 0 Then cvFile = RRdata.FileServer.ToTempFile(dt.Rows(0)("Ref").ToString)
                If cvFile IsNot Nothing Then objItem.Attachments.Add(cvFile)
            Else
                objItem.Recipients.Add(drCandidate("Email").ToString)
                objItem.Subject = "Interview Confirmation - " & drClient("Company").ToString & " - " & interviewDate.DayOfWeek.ToString & " " & interviewDate.ToString("d MMM, HH:mm")
            End If

            ' Keys are the names the template's fields carry. Item turns an absent column into "",
            ' so one template works with rows from tables that lack some columns.
            Dim values As New Dictionary(Of String, String) From {
                {"ClientDisplayName", Item(drClient, "DisplayName")}, {"ClientFirstName", Item(drClient, "FirstName")}, {"ClientTitle", Item(drClient, "Title")},
                {"ClientJobTitle", Item(drClient, "JobTitle")}, {"ClientMobileTel", Item(drClient, "MobileTel")}, {"ClientWorkTel", Item(drClient, "WorkTel")},
                {"ClientWebSite", Item(drClient, "WebSite")}, {"Company", Item(drClient, "Company")},
                {"CandidateName", Item(drCandidate, "DisplayName")}, {"CandidateFirstName", Item(drCandidate, "FirstName")},
                {"CandidateTitle", Item(drCandidate, "Title")}, {"CandidateRef", Item(drCandidate, "CandidateRef")},
                {"InterviewDate", interviewDate.ToString("dd MMM yyyy")}, {"InterviewTime", interviewDate.ToShortTimeString}, {"Day", interviewDate.DayOfWeek.ToString},
                {"Address1", Item(drInterview, "Address1")}, {"Address2", Item(drInterview, "Address2")}, {"Address3", Item(drInterview, "Address3")},
                {"City", Item(drInterview, "City")}, {"Postcode", Item(drInterview, "Postcode")}, {"Station", Item(drInterview, "Station")},
                {"Interviewer", Item(drInterview, "Interviewer")}, {"Position", Item(drInterview, "Job")}, {"Notes", Item(drInterview, "Notes")},
                {"Consultant", RRdata.sLogInName}}

            ' The inspector's WordEditor is the mail body as a Word document; the template's
            ' content is inserted at the current selection.
            Dim wordDoc As Word.Document = CType(objItem.GetInspector.WordEditor, Word.Document)
            wordDoc.Activate()
            wordDoc.Application.Selection.Range.InsertFile(tempFile)
            ' The fields are copied to a list first because typing over a field removes it from
            ' wordDoc.Fields, which would disturb a live enumeration.
            For Each fld As Word.Field In wordDoc.Fields.Cast(Of Word.Field).ToList()
                fld.Select()
                Dim sel As Word.Selection = wordDoc.Application.Selection
                ' A normal selection of three or more characters is taken as «Name»; the Substring
                ' drops the first and last characters, so «Company» yields the key Company. Fields
                ' whose key isn't in the dictionary keep their text.
                If sel.Type = Word.WdSelectionType.wdSelectionNormal AndAlso sel.Text.Length >= 3 Then
                    Dim key As String = sel.Text.Substring(1, sel.Text.Length - 2)
                    If values.ContainsKey(key) Then sel.TypeText(If(String.IsNullOrEmpty(values(key)), " ", values(key)))
                End If
            Next
            objItem.BodyFormat = Outlook.OlBodyFormat.olFormatHTML
            objItem.Display()
            ' Set only after Display, so a failure above leaves the interview not notified;
            ' EndEdit ends the row's edit, and nothing here writes it to the data server.
            drInterview("Notified") = True
            drInterview.EndEdit()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' Runs on success and on failure; the CV copy is deleted only when one was made.
            IO.File.Delete(tempFile)
            If cvFile IsNot Nothing Then IO.File.Delete(cvFile)
        End Try
    End Sub

    ' A column the table lacks gives "".
    Private Shared Function Item(row As DataRow, column As String) As String
        If row.Table.Columns.Contains(column) Then Return row(column).ToString
        Return ""
    End Function

End Class
