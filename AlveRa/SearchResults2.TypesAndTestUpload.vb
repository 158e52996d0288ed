' Declares a delegate and two enums for the SearchResults2 form, plus an async routine that posts
' CSV contact data to an import service. The routine builds one multipart form holding the
' account, group and source ids, an overwrite flag, optional notification fields taken from the
' current user's row, and the CSV text as a file part. It sends the form with a "Token"
' Authorization header, shows the outcome in a message box and returns whether the status was OK
' or Accepted.
#Region "Imports directives"
Imports System.Text
Imports System.Net.Http
Imports System.Net.Http.Headers
#End Region

Partial Public Class SearchResults2
    Inherits System.Windows.Forms.Form

    Public Delegate Sub AttachmentLabelEventHandler(ByVal key As String, ByVal text As String)

    Public Enum SearchState
        Unchanged
        Added
        Updated
        Deleted
    End Enum

    Public Enum SaveOptions
        Save
        SaveAsToDesktop
        SaveAsToVacancy
        SaveToLocalFile
    End Enum

#Region "Upload Query for test bed"
    Private Async Function UploadContacts2(ByVal data As String, ByVal apiKey As String, ByVal accountId As Integer, ByVal groupId As Integer, ByVal sourceId As Integer, ByVal notify As Boolean) As Task(Of Boolean)

        Dim uploadUri = New Uri(System.Configuration.ConfigurationManager.AppSettings("EShotHost") & "/ContactImports/Upload")
        Dim Email = String.Empty
        ' If the current user is not found, Email stays empty, and that alone turns off the
        ' notification fields below.
        Dim user = RRdata.dtUsers.Rows.Find(RRdata.userId)

        Dim OverwriteExistingDataWithImport As Boolean = True
        Dim sent As Boolean = False

        If user IsNot Nothing Then
            Email = user("Email").ToString
        End If


        Using MPFD = New MultipartFormDataContent()
            MPFD.Headers.ContentType.MediaType = "multipart/form-data"

            Dim SubaccountId As New StringContent(accountId.ToString)
            Dim GroupIds As New StringContent(groupId.ToString)
            Dim SourceIdContent As New StringContent(sourceId.ToString)
            ' Boolean.ToString yields "True"; the flag is fixed to True here, so every import asks
            ' to overwrite existing data.
            Dim Overwrite As New StringContent(OverwriteExistingDataWithImport.ToString)

            With MPFD
                .Add(SubaccountId, "SubaccountId")
                .Add(GroupIds, "GroupIds")
                .Add(SourceIdContent, "SourceId")
                .Add(Overwrite, "OverwriteExistingDataWithImport")
            End With

            ' Notification fields go in only when notify is set and an email was found.
            If notify = True And Not String.IsNullOrEmpty(Email) Then
                Dim emailContent As New StringContent(Email)
                Dim notificationContent As New StringContent("true")
                MPFD.Add(emailContent, "NotificationEmailAddress")
                MPFD.Add(notificationContent, "EnableEmailNotifications")
            End If

            ' Encoding.UTF8 keeps non-ASCII characters in data intact when they reach the service.
            Dim byteData = New ByteArrayContent(Encoding.UTF8.GetBytes(data))
            byteData.Headers.ContentType = New MediaTypeHeaderValue("text/csv")

            ' The service receives the CSV under the field name FileImport with the file name
            ' File.csv.
            MPFD.Add(byteData, "FileImport", "File.csv")
            Dim bearer As String = "Token " + apiKey


            Using client As HttpClient = New HttpClient()
                Dim requestJob As New HttpRequestMessage(HttpMethod.Post, uploadUri)

                requestJob.Headers.Add("Authorization", bearer)
                requestJob.Content = MPFD

                Dim responseJob = Await client.SendAsync(requestJob)

                ' Statuses are compared by enum name: 200 becomes "ok" after lowercasing, 202
                ' matches "Accepted" exactly. Any other success code, such as 201 "Created", takes
                ' the Not Sent branch.
                If String.Equals(responseJob.StatusCode.ToString.ToLower, "ok") Or String.Equals(responseJob.StatusCode.ToString, "Accepted") Then
                    MessageBox.Show("Uploaded " + responseJob.ReasonPhrase)
                    sent = True
                Else
                    MessageBox.Show("Not Sent: " + responseJob.ReasonPhrase)
                End If
                requestJob.Dispose()
            End Using


        End Using

        ' True only after an OK or Accepted reply; an exception from SendAsync is not caught here
        ' and reaches the awaiting caller.
        Return sent

    End Function

#End Region

End Class
