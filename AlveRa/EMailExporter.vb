' Collects attachments and recipients into one shared EmailerDetails object, then writes it as
' JSON to a file named by a fresh factory key in the EMail subfolder of RSEmailerFolder. Callers
' set the properties and call the attachment and recipient methods before CreateJsonFile, because
' the properties are copied into Details only when the file is written. Recipients and attachments
' keep accumulating on the same instance, since Details is never cleared. CreateJsonFile also
' writes a one-line GDPR credentials file when credentials come back.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports AlveRa.RSAddIn.Business
Imports Newtonsoft.Json
Imports AlveRa.RSAddIn

Public Class EMailExporter

    ''' <summary>
    ''' Shared accumulator that every recipient and attachment method appends to and CreateJsonFile
    ''' serializes, so a second export from the same instance still carries the earlier entries.
    ''' </summary>
    Private Details As New EmailerDetails

    ' the approach is to create file in Json format read by Outlook process to send the emails
    ' logger process will write logs for all emails sent.

    Public Property Account As String
    Public Property Preview As Boolean
    Public Property SendAs As String
    Public Property Subject As String
    Public Property ContentFilePath As String
    Public Property ContentTextFilePath As String
    Public Property UserContentOnSend As Boolean = False
    Public Property IsGDPR As Boolean
    Public Property IsSpecEmail As Boolean

    ''' <summary>
    ''' Copies each attachment field by field; JournalEvent travels with it so the logger can
    ''' journal the file later, skipping -1.
    ''' </summary>
    Public Sub Attachments(ByVal attachments As List(Of EmailAttachment))
        For Each att In attachments
            Dim l As New AlveRa.RSAddIn.Attachment With {
                .Filename = att.Filename,
                .TempFile = att.TempFile,
                .CandidateId = att.CandidateId,
                .JournalEvent = att.JournalEvent
            }
            Details.Attachments.Add(l)
        Next
    End Sub

    ''' <summary>
    ''' Takes ContactId from recip.ContactId, whereas EMailerRecipients takes it from ItemId.
    ''' </summary>
    Public Sub LiteRecipients(recipients As BindingList(Of Recipient))
        For Each recip As Recipient In recipients
            Dim r As New AlveRa.RSAddIn.Recipient With {
                .ContactId = recip.ContactId,
                .FirstName = recip.FirstName,
                .LastName = recip.LastName,
                .Email = recip.EmailAddr,
                .Send = recip.Send,
                .Descriptor = recip.Descriptor
            }

            ' A recipient whose TypeValue is above zero stays in the list but is never sent to.
            ' For example, TypeValue 1 gives Send = False whatever recip.Send was.
            If recip.TypeValue > 0 Then
                r.Send = False
            End If

            Details.Recipients.Add(r)
        Next
    End Sub

    ''' <summary>
    ''' Maps ItemId to ContactId and keeps the caller's Send flag unchanged.
    ''' </summary>
    Public Sub EMailerRecipients(ByVal recipients As BindingList(Of Recipient))
        For Each recip In recipients
            Dim r As New AlveRa.RSAddIn.Recipient With {
                .ContactId = recip.ItemId,
                .FirstName = recip.FirstName,
                .LastName = recip.LastName,
                .Email = recip.EmailAddr,
                .Send = recip.Send,
                .Descriptor = recip.Descriptor
            }

            Details.Recipients.Add(r)
        Next

    End Sub

    ''' <summary>
    ''' The added recipient is always marked to send and not yet sent, with an empty title.
    ''' </summary>
    Public Sub AddRecipient(contactId As String, firstName As String, LastName As String, email As String, descriptor As Integer)
        Dim r As New AlveRa.RSAddIn.Recipient

        r.ContactId = contactId
        r.FirstName = firstName
        r.LastName = LastName
        r.Email = email
        r.Descriptor = descriptor
        r.EmailSent = False
        r.Send = True
        r.Title = ""

        Details.Recipients.Add(r)
    End Sub

    Public Function CreateJsonFile() As Boolean
        Try
            With Details
                .Preview = Preview
                .SendAs = SendAs
                .Subject = Subject
                .ContentFilePath = ContentFilePath
                .ContentTextFilePath = ContentTextFilePath
                .Account = Account
                .UserContentOnSend = UserContentOnSend
                .IsGDPR = IsGDPR
                .IsSpecEmail = IsSpecEmail
            End With

            ' Supply-room mode turns DeleteOnSend on; otherwise it keeps whatever value Details
            ' already had.
            If CType(RSObjectModel.Application.Settings, Settings).IsSupplyRoom Then
                Details.DeleteOnSend = True
            End If

            ' Settings row 241 supplies the per-minute send rate from IntValue1, and without that
            ' row EmailsPerMin is left as is. The Count test keeps First from throwing when no row
            ' matches.
            If dtSettings.Select.Count(Function(p) p("Id") = 241) > 0 Then
                Dim r = dtSettings.Select.First(Function(p) p("Id") = 241)
                If r IsNot Nothing Then
                    Details.EmailsPerMin = r("IntValue1")
                End If
            End If


            Dim json As String = JsonConvert.SerializeObject(Details)
            ' Each call takes a new key from the factory and uses it as the JSON file name.
            Dim guid As String = RSObjectModel.Application.Factory.GetStringKey
            ' Write the string to a file.
            File.WriteAllText(RSEmailerFolder & $"\EMail\{guid}.json", json)
            File.SetAttributes(RSEmailerFolder & $"\EMail\{guid}.json", FileAttributes.Normal)

            'Create the CRM extracted GDPR Credentials
            Dim GCred As New GetGDPRCredentials
            Dim Gdetails As EmailItem = GCred.GetCredentials
            If Gdetails IsNot Nothing Then
                With Gdetails
                    Dim sb As New StringBuilder
                    ' Builds one comma-joined line with five values in fixed order: site code,
                    ' company, domain, accept URL and decline URL.
                    sb.Append(.SiteCode & "," & .CompanyName & "," & .Domain &
                        "," & .AcceptUrl & "," & .DeclineUrl)

                    ' WriteAllText replaces any earlier Details.txt on every export.
                    File.WriteAllText(RSEmailerFolder & "\GDPR\Details.txt", sb.ToString)
                End With
            End If

            ' Preview exports finish without a confirmation box.
            If Not Preview Then
                MessageBox.Show("EMails sent to Outlook for sending")
            End If

            Return True
        Catch ex As Exception
            ' Any failure, folder I/O included, is shown in full and reported as False. If it
            ' happens after the JSON write, that file already exists.
            MessageBox.Show(ex.ToString)
            Return False
        End Try
    End Function

End Class
