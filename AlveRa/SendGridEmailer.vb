' Builds and posts SendGrid mail-send requests for a list of contacts, then records each contact
' that was sent in the LogItems and Journal tables. A constructor loads the API key from the
' Services table and fills EmailItem1 with subject, sender, template and GDPR details, and sets
' the credentials flag that Send checks. Callers add contacts with AddRecipients and then call
' Send. Send repeatedly calls GetPersonalisation and ToSendGrid, then Logging. JSON is written
' with single quotes that are swapped to double quotes at the end, so real apostrophes travel as
' "!!" until then.
Imports SendGrid.Helpers.Mail
Imports SendGrid
Imports Newtonsoft.Json
Imports System.Text
Public Class SendGridEmailer
    Dim SendGridAPI As String = Nothing
    Dim credentials As Boolean
    Dim Recips As New Recipients(Nothing)
    ''' <summary>
    ''' Lower-cased addresses already put into a request, so the same address in any letter case is
    ''' sent only once across batches.
    ''' </summary>
    Dim emailAddrs As New List(Of String)
    Dim EmailItem1 As New EmailItem
    ''' <summary>
    ''' Running total shown in the success message; it counts addresses added to a request, whether
    ''' or not SendGrid accepted them.
    ''' </summary>
    Dim emailsSent As Integer = 0

    ''' <summary>
    ''' Uses the settings dialog for message details; credentials ends False if the key is missing,
    ''' the dialog is cancelled or GDPR details are incomplete.
    ''' </summary>
    Public Sub New()
        credentials = GetCredentials()
        If credentials Then
            credentials = GetDetails()
        End If
    End Sub
    ''' <summary>
    ''' Takes the message details as parameters instead of showing the dialog; senderEmail is stored
    ''' without the "''" to "!!" mapping that GetDetails applies.
    ''' </summary>
    Public Sub New(ByVal subj As String, ByVal file As String, ByVal fileId As String, senderEmail As String)
        credentials = GetCredentials()
        EmailItem1.Subject = subj
        EmailItem1.FromAddress = senderEmail
        EmailItem1.ContentFile = fileId
        EmailItem1.TemplateName = file
        EmailItem1.IsGDPR = True
        ' The GDPR variable is not used afterwards; the check reads GotGDPRCredentials from
        ' EmailItem1.
        Dim GDPR As New GetGDPRCredentials(EmailItem1)
        If Not EmailItem1.GotGDPRCredentials Then
            MessageBox.Show("GDPR credentials not present or incomplete")
            credentials = False
        End If
    End Sub

    Function GetCredentials() As Boolean
        ' Only the first row with ServiceType 39 is used, and its ConnectionString is taken as the
        ' API key.
        Dim creds() As DataRow = RSObjectModel.Application.CustomTables.Tables("Services").Select("ServiceType=39")
        If creds.Length = 0 Then
            MessageBox.Show("There is no Services record for the SendGrid Add In")
            Return False
        Else
            SendGridAPI = creds(0).Item("ConnectionString").ToString
            If String.IsNullOrEmpty(SendGridAPI) Then
                MessageBox.Show("The Services record must have a SendGrid API key")
                Return False
            End If
            Return True
        End If
    End Function
    Private Function GetDetails() As Boolean
        Dim SG As New SendGridSettings
        If SG.ShowDialog = DialogResult.Cancel Then
            SG.Dispose()
            Return False
        Else
            EmailItem1.Subject = SG.Subject
            ' A doubled apostrophe becomes "!!", which the final swap in GetPersonalisation turns
            ' into one apostrophe: "o''neil@x" becomes "o!!neil@x" and then "o'neil@x".
            EmailItem1.FromAddress = SG.FromAddress.Replace("''", "!!")
            EmailItem1.ContentFile = SG.TemplateId
            EmailItem1.TemplateName = SG.TemplateName
            EmailItem1.IsGDPR = True
            Dim GDPR As New GetGDPRCredentials(EmailItem1)
            If Not EmailItem1.GotGDPRCredentials Then
                MessageBox.Show("GDPR credentials not present or incomplete")
                SG.Dispose()
                Return False
            End If
            SG.Dispose()
            Return True
        End If
    End Function
    Public Sub AddRecipients(ByVal contactId As String, email As String, ByVal title As String,
                             ByVal displayName As String, ByVal firstName As String, ByVal lastName As String)
        ' Bad input is dropped silently. "!" is refused because "!!" is the apostrophe marker, and
        ' quotes and slashes would break the hand-built JSON.
        If String.IsNullOrEmpty(email.Trim) Then Exit Sub
        If email.Contains("!") Or email.Contains("?") Then Exit Sub
        If Not email.Contains("@") Then Exit Sub
        If email.Contains("""") Then Exit Sub
        If email.Contains("/") Or email.Contains("\") Then Exit Sub
        If Not NameCheck(displayName) Then Exit Sub
        If Not NameCheck(firstName) Then Exit Sub
        If Not NameCheck(lastName) Then Exit Sub
        If Not NameCheck(title) Then Exit Sub

        Recips.IsGDPR = True
        ' The address's own apostrophes are stored as "!!" here, so they come back as apostrophes
        ' in the request body.
        Dim r As Recipient = Recips.UnKnownRecipient(email.Trim.Replace("'", "!!"))
        r.Title = title
        r.ItemId = contactId
        r.ItemName = displayName
        r.FirstName = firstName
        r.LastName = lastName
        ' Leaves the recipient unsent so the next GetPersonalisation call includes it.
        r.EmailSent = False
    End Sub
    Public Function Send() As Boolean
        If credentials = False Then
            MessageBox.Show("You cannot send E-Mails until the credentials are present")
            Return False
        End If

        If Recips.RecipientsList.Count = 0 Then
            MessageBox.Show("There are no valid E-Mail recipients")
            Return False
        End If

        ' GetPersonalisation returns Nothing on error, "" when nothing is left to send, and
        ' otherwise a request body. One call takes every unsent recipient, so after an accepted
        ' post the next pass normally returns "" and ends in Logging. Example: three recipients
        ' with one duplicate give one post of two, then "Success - 2".
        Dim personalised As String = Nothing
        Do
            personalised = GetPersonalisation()
            If personalised Is Nothing Then
                MessageBox.Show("There was an error in the data")
                Return False
            End If

            If String.IsNullOrEmpty(personalised) Then
                Logging()
                MessageBox.Show("Success - " + emailsSent.ToString + " Emails received by SendGrid and will be sent shortly")
                Return True
            End If

        Loop Until ToSendGrid(personalised) = False

        MessageBox.Show("Failed - Emails NOT sent.")
        Return False

    End Function
    ''' <summary>
    ''' Returns True only when the response status name is "Accepted" (HTTP 202). A null response,
    ''' any other status, or an exception gives False.
    ''' </summary>
    Function ToSendGrid(ByVal personalised As String) As Boolean
        Try
            ' Parsing checks that the built text is valid JSON; the parsed object's ToString is
            ' what gets posted.
            Dim requestJson = JsonConvert.DeserializeObject(Of Object)(personalised)
            Cursor.Current = Cursors.WaitCursor
            ' The host comes from the SendGridHost app setting, and the async call is waited on
            ' synchronously with .Result.
            Dim client As Object = New SendGridClient(SendGridAPI, System.Configuration.ConfigurationManager.AppSettings("SendGridHost"))
            Dim Response As SendGrid.Response = Task.Run(Async Function() Await client.RequestAsync(method:=SendGrid.BaseClient.Method.POST, requestBody:=requestJson.ToString, urlPath:="mail/send")).Result

            If Response Is Nothing Then Return False

            If String.Equals(Response.StatusCode.ToString.ToLower, "accepted") Then
                Return True
            End If

            Return False

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
        Return False
    End Function
    Private Function GetPersonalisation() As String
        Dim sb As New StringBuilder
        Dim ctr As Integer = 0
        Try

            sb.Append("{'personalizations':[")

            ' A duplicate is skipped without setting EmailSent, so later calls skip it again and
            ' can still return "".
            For Each r In Recips.RecipientsList
                If Not r.EmailSent Then
                    Dim s As String = r.EmailAddr.Trim
                    If emailAddrs.Contains(s.ToLower) Then Continue For
                    sb.Append("{'to':[{'email':'" + r.EmailAddr.Trim.Replace(",", "") + "'}],")
                    ' Links is rebuilt three times per recipient. Index 0 is the accept link, 1
                    ' decline and 2 unsubscribe.
                    sb.Append("'substitutions':{'%id%':'" & r.ItemId & "','%name%':'" & r.ItemName.Replace("'", "") _
                        & "','[Title]':'" & r.Title.ToString _
                        & "','[LastName]':'" & r.LastName.Replace("'", "").Replace(":", "") _
                    & "','[FirstName]':'" & r.FirstName.ToString.Replace("'", "") _
                    & "','[DisplayName]':'" & r.ItemName.ToString _
                        & "','%AcceptLink%':'" & Links(0) _
                        & "','%DeclineLink%':'" & Links(1) _
                        & "','%UnsubscribeLink%':'" & Links(2) _
                        & "','%company%':'" & EmailItem1.CompanyName.ToString & "'}")
                    sb.Append("},")

                    emailAddrs.Add(r.EmailAddr.Trim.ToLower)
                    ctr += 1
                    emailsSent += 1
                    r.EmailSent = True
                End If
            Next

            ' An empty string tells Send that nothing remains.
            If ctr = 0 Then Return ""

            ' The body ends in "}," after the last recipient; adding "###" and replacing ",###"
            ' with "]," closes the personalizations array, giving "}],".
            sb.Append("###")
            sb.Replace(",###", "],")

            sb.Append("'from':{'email':'" & EmailItem1.FromAddress & "'},")
            sb.Append("'subject':'" & EmailItem1.Subject.Replace("'", "!!") & "',")
            sb.Append("'template_id':'" & EmailItem1.ContentFile & "'")
            sb.Append("}")

            ' Order matters: all single quotes become double quotes first, and only then does "!!"
            ' become a real apostrophe; reversing these would turn restored apostrophes into
            ' double quotes.
            sb.Replace("'", """")
            sb.Replace("!!", "'")

            Return sb.ToString

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Rejects characters that would break the single-quoted JSON or its later quote swap.
    ''' </summary>
    Private Function NameCheck(name As String) As Boolean
        If name.Contains("'") Then Return False
        If name.Contains("""") Then Return False
        If name.Contains("/") Or name.Contains("\") Then Return False
        Return True
    End Function
    Private Function Links() As List(Of String)
        Dim l As New List(Of String)
        ' Both constructors set IsGDPR to True, so the full three-link list is what gets built.
        If Not EmailItem1.IsGDPR Then
            l.Add("")
            l.Add("")
            Return l
        End If
        ' Applies a default consent domain when EmailItem1 has none.
        If String.IsNullOrEmpty(EmailItem1.Domain) Then
            EmailItem1.Domain = "https://www.mailer-consent.example"
        End If
        ' A null company name is escaped as an empty string.
        l.Add(String.Format("{0}/{1}.html?site={2}&company={3}", EmailItem1.Domain, EmailItem1.AcceptUrl, EmailItem1.SiteCode, Uri.EscapeDataString(If(EmailItem1.CompanyName, ""))))
        l.Add(String.Format("{0}/{1}.html?site={2}&company={3}", EmailItem1.Domain, EmailItem1.DeclineUrl, EmailItem1.SiteCode, Uri.EscapeDataString(If(EmailItem1.CompanyName, ""))))
        l.Add(String.Format("{0}/{1}.html?site={2}&company={3}", EmailItem1.Domain, EmailItem1.UnsubscribeUrl, EmailItem1.SiteCode, Uri.EscapeDataString(If(EmailItem1.CompanyName, ""))))
        Return l
    End Function
    Private Sub Logging()
        Dim Tbls As New ArrayList
        Tbls.Add("LogItems")
        Tbls.Add("Journal")
        Dim ds As DataSet = RRdata.DataProperties.GetSubDataSet(Tbls)
        Dim dtLogs As DataTable = ds.Tables("LogItems")
        Dim dtJournal As DataTable = ds.Tables("Journal")
        Try

            Dim dr, drj As DataRow

            Dim ctr As Integer = 0
            ' The first six characters of a new key serve as a batch number stored in each Journal
            ' row's Value, and the UPDATE below selects this batch's contacts by it.
            Dim value As Integer = RSObjectModel.Application.Factory.GetStringkey.substring(0, 6)

            For Each r As Recipient In Recips.RecipientsList
                ' Addresses containing an apostrophe are not logged, even if sent.
                If Not r.EmailAddr.Contains("'") Then
                    If r.EmailSent Then
                        dr = dtLogs.NewRow
                        dr(0) = RSObjectModel.Application.Factory.GetStringkey
                        dr(1) = r.ItemId
                        dr("LogDate") = Date.Now
                        dr("Subject") = EmailItem1.Subject + " (via SendGrid using template " + EmailItem1.TemplateName + ")"
                        dr("Type") = 0
                        dr("ShortUser") = RSObjectModel.Application.ShortUser
                        dr("Icon") = 3
                        dr("HasLogData") = False
                        dtLogs.Rows.Add(dr)

                        drj = dtJournal.NewRow
                        drj(0) = RSObjectModel.Application.Factory.GetStringkey
                        drj("Username") = RSObjectModel.Application.LoginName
                        drj("EventDate") = Date.Now
                        drj("Event") = 40
                        drj("EntityId") = r.ItemId
                        drj("Text") = r.ItemName
                        drj("Name") = r.ItemName
                        drj("Value") = value ' batchId
                        drj("Type") = "SendGrid"
                        dtJournal.Rows.Add(drj)

                        ctr += 1
                    End If
                End If
            Next
            ' Saves and updates only when at least one row was added. The Contacts update joins on
            ' Journal rows with Event 40 and this batch's Value, and stamps LastMailShot to the
            ' minute with seconds set to 00.
            If ctr > 0 Then
                RRdata.DataSave.SaveData(ds.GetChanges)
                ds.Dispose()
                Dim sc As String = "UPDATE Contacts SET GDPRStatus = 'Requested Consents', LastMailShot = '{0}' FROM Contacts INNER JOIN
                         Journal ON Contacts.ContactId = Journal.EntityId Where Event=40 and Value={1}"
                RRdata.DataSave.SQLNonQuery(String.Format(sc, Date.Now.ToString("yyyy-MM-ddTHH:mm:00"), value))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

End Class
