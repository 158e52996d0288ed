' Picks up the JSON files left in the Sent subfolder of RSEmailerFolder and turns each into log
' rows, journal entries and contact email dates. It then saves once and deletes the processed
' files and their temporary content. Run starts a 20-second timer whose handler stops it and calls
' Process, so each Run gives one pass; Process can also be called directly. Each pass first
' empties the LogItems, LogsArchive and Contacts tables, so the single Save sees only rows built
' in that pass. CloseDown releases the data set and the component.
Imports System.IO
Imports System.Timers
Imports AlveRa.RSAddIn.Business
Imports Newtonsoft.Json

Public Class EMailLogger

    Private Datasource As BusinessComponent
    Private dsData As DataSet
    Private sentFolder As String
    ''' <summary>
    ''' Set in the constructor when settings row 238 exists; CreateLogs then sends batches of three
    ''' or more recipients to LogsArchive.
    ''' </summary>
    Private toLogsArchive As Boolean = False
    ''' <summary>
    ''' Paths are deleted only after Save returns. If Save throws, the outer Catch swallows it and
    ''' the files stay in the folder for a later pass.
    ''' </summary>
    Private filesToDelete As New List(Of String)

    Private WithEvents Timer1 As Timers.Timer

    Public Sub New()

        Datasource = New BusinessComponent
        dsData = Datasource.GetDataSet

        If dtSettings.Select.Count(Function(x) x("Id") = 238) > 0 Then
            toLogsArchive = True
            If Not dsData.Tables.Contains("LogsArchive") Then
                ' Cloned from LogItems so the archive has the same columns but no rows, and it is
                ' added only once per data set.
                Dim aTable As DataTable = dsData.Tables("LogItems").Clone
                aTable.TableName = "LogsArchive"
                dsData.Tables.Add(aTable)
            End If
        Else
            toLogsArchive = False
        End If

        Me.sentFolder = RSEmailerFolder & "\Sent"
        ' AutoReset keeps its default, but the handler stops the timer on its first Elapsed, so
        ' each Run leads to a single Process call.
        Timer1 = New Timers.Timer With {.Interval = 20000}
    End Sub

    Public Sub Run()
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Elapsed
        Timer1.Stop()
        Process()
    End Sub

    Public Sub Process()
        Try
            If Directory.Exists(sentFolder) = False Then
                Return
            End If

            Cursor.Current = Cursors.WaitCursor

            Dim di As New IO.DirectoryInfo(sentFolder)
            Dim diar1 = di.GetFiles
            ' An empty folder ends the pass before any table is cleared.
            If diar1.Length = 0 Then
                Exit Sub
            End If

            Dim sentFile As String
            Dim sentitem As EmailerDetails

            ' Each pass starts from empty tables, so only rows added in this pass are in the data
            ' set when Save runs.
            dsData.Tables("LogItems").Rows.Clear()
            If dsData.Tables.Contains("LogsArchive") Then
                dsData.Tables("LogsArchive").Rows.Clear()
            End If
            dsData.Tables("Contacts").Rows.Clear()

            For Each dra In diar1
                sentFile = dra.FullName
                If File.Exists(sentFile) Then
                    ' Every file in the folder is read as EmailerDetails JSON. One that fails to
                    ' parse throws to the outer Catch, which ends the pass silently without
                    ' saving.
                    sentitem = JsonConvert.DeserializeObject(Of EmailerDetails)(File.ReadAllText(sentFile))
                    filesToDelete.Add(sentFile)
                    ProcessFile(sentitem)
                    ' Body files and temp attachments are deleted right after logging, before
                    ' Save, while the JSON file waits in filesToDelete.
                    DeleteTempFiles(sentitem)
                End If
            Next

            Datasource.Save()

            'Delete the json files for sender email details
            For Each fi In filesToDelete
                If File.Exists(fi) Then
                    File.Delete(fi)
                End If
            Next
            filesToDelete.Clear()

        Catch ex As Exception
        Finally
            ' Also runs on the early Return and Exit Sub above, because they sit inside the Try.
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Runs the three steps in order for one file. An exception escaping a step is shown, and the
    ''' later steps and the summary message are skipped.
    ''' </summary>
    Public Sub ProcessFile(sentItem As EmailerDetails)

        Try
            'Step 1 Create logs for recipients Send = True
            CreateLogs(sentItem)

            'Step 2 create entry into journal
            CreateJournalRecords(sentItem)

            'Step 3 set Contacts records with last emailed date
            SetEmailDates(sentItem)

            Dim sentMsg = sentItem.EMailsSent.ToString

            If Not sentItem.Preview Then
                MessageBox.Show($"{sentMsg} EMails with subject <{sentItem.Subject}> sent via Outlook", "EMails Sent")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub SetEmailDates(details As EmailerDetails)
        Dim dt = dsData.Tables("Contacts")

        Dim largeCampaign As Boolean
        ' More than four recipients counts as a mail shot, counting unsent ones too. For example,
        ' 5 recipients set both DateEmailed and LastMailShot, while 4 set only DateEmailed.
        If details.Recipients.Count > 4 Then
            largeCampaign = True
        Else
            largeCampaign = False
        End If

        Dim dr As DataRow
        For Each item In details.Recipients
            If item.EmailSent = True Then
                ' Find relies on a primary key on Contacts. A contact not yet loaded gets a stub
                ' row with the id in its first column.
                dr = dt.Rows.Find(item.ContactId)
                If dr Is Nothing Then
                    dr = dt.NewRow
                    dr(0) = item.ContactId
                    dt.Rows.Add(dr)
                    ' AcceptChanges turns the stub into an unchanged row, so the date assignments
                    ' below leave it Modified rather than Added.
                    dr.AcceptChanges()
                End If
                dr("DateEmailed") = Date.Now
                If largeCampaign Then
                    dr("LastMailShot") = Date.Now
                End If
            End If
        Next

    End Sub

    Private Sub CreateLogs(ByRef details As EmailerDetails)
        Dim reccontent As String = String.Empty
        Dim logdataid As String = String.Empty
        Dim dt As DataTable = Nothing

        Try

            ' With archiving on, three or more recipients go to LogsArchive; otherwise rows go to
            ' LogItems.
            If toLogsArchive = True And details.Recipients.Count > 2 Then
                dt = dsData.Tables("LogsArchive")
            Else
                dt = dsData.Tables("LogItems")
            End If

            ' The plain-text body is stored once through SaveDirect, and its id is shared by every
            ' log row. It is stored only when the text is not blank and LogItems has a LogDataId
            ' column.
            If details.ContentTextFilePath IsNot Nothing Then
                If File.Exists(details.ContentTextFilePath) Then
                    reccontent = File.ReadAllText(details.ContentTextFilePath)
                    If Not String.IsNullOrEmpty(reccontent.Trim) Then
                        If dsData.Tables("LogItems").Columns.Contains("LogDataId") Then
                            logdataid = Datasource.SaveDirect(reccontent)
                        End If
                    End If
                End If
            End If

            ' Adds one row per recipient, including those with Send or EmailSent false.
            For Each recipient In details.Recipients
                Dim dr = dt.NewRow
                dr(0) = RSObjectModel.Application.Factory.GetStringKey
                dr("ItemId") = recipient.ContactId
                dr("LogDate") = Date.Now
                dr("Type") = 10
                dr("ShortUser") = RSObjectModel.Application.ShortUser
                dr("Icon") = 3
                dr("Highlight") = 0

                If String.IsNullOrEmpty(logdataid) Then
                    dr("HasLogData") = False
                Else
                    dr("HasLogData") = True
                    dr("LogDataId") = logdataid
                End If

                dr("UserId") = userId
                dr("Tag") = 0
                ' GDPR rows get a fixed subject. Other rows get the email subject cut to 500
                ' characters.
                If details.IsGDPR Then
                    dr("Subject") = "GDPR Consent Requested with template: "
                Else
                    dr("Subject") = Datasource.StringLimit(details.Subject, 500)
                End If
                dt.Rows.Add(dr)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub CreateJournalRecords(ByRef details As EmailerDetails)

        ' With no recipients, no GDPR, batch, spec or attachment journal entries are made.
        If details.Recipients.Count = 0 Then
            Exit Sub
        End If

        'Update contact record with requested consent for GDPRStatus
        Dim update As String = "Update Contacts Set GDPRStatus='Requested Consents' Where ContactId='{0}'"

        If details.IsGDPR Then
            For Each recipient In details.Recipients
                Datasource.InsertJournalEntry(40, recipient.ContactId, recipient.FirstName & " " & recipient.LastName, "GDPR Tab")
                ' Single quotes in the id are doubled before it is formatted into the SQL text,
                ' and a Nothing id becomes an empty string.
                DataSave.SQLNonQuery(String.Format(update, If(recipient.ContactId, "").Replace("'", "''")))
            Next
        End If

        ' One recipient gets a personal EmailSent entry. Two or more get a single batch entry
        ' whose Value counts recipients flagged EmailSent, so 3 sent out of 5 gives 3.
        If details.Recipients.Count = 1 Then
            Dim rec = details.Recipients(0)
            Datasource.InsertJournalEntry(RRdata.JournalEvent.EmailSent, rec.ContactId, rec.FirstName & " " & rec.LastName, 1)
        Else
            'Batch EMail
            Dim nEmailsSent As Integer = 0
            For Each rp In details.Recipients
                If rp.EmailSent Then nEmailsSent += 1
            Next

            Dim dr As DataRow = Datasource.AddJournalEntry(35, details.Subject, "", "")
            dr("Value") = nEmailsSent
            dr.EndEdit()
        End If

        'SpecsEmail check if journaled for all contacts
        Dim contactid As String
        ' The first Candidates recipient is the subject of the spec. Each Clients recipient marked
        ' to send is journaled against it, with an empty candidate id if there is none.
        If details.IsSpecEmail Then
            Dim journaliser As New Journaliser
            contactid = ""
            For Each rcp In details.Recipients
                If rcp.Descriptor = RRModule.Candidates Then
                    contactid = rcp.ContactId
                    Exit For
                End If
            Next
            For Each rcp In details.Recipients
                If rcp.Send And rcp.Descriptor = RRModule.Clients Then
                    Datasource.InsertJournalEntry(52, contactid, rcp.ContactId, details.LogSubject)
                End If
            Next
        End If

        'Add Attachment log CV supplied to recruiter
        If details.Attachments.Count = 0 Then
            Exit Sub
        End If

        ' The recruiter is the first client marked to send, and the supplier is the first
        ' candidate not sent to. Either stays empty when nothing matches.
        Dim recruiterId As String = ""
        For Each recr In details.Recipients
            If recr.Descriptor = RRModule.Clients And recr.Send = True Then
                recruiterId = recr.ContactId
                Exit For
            End If
        Next

        Dim supplierId As String = ""
        For Each suply In details.Recipients
            If suply.Descriptor = RRModule.Candidates And suply.Send = False Then
                supplierId = suply.ContactId
                Exit For
            End If
        Next

        For Each att In details.Attachments
            ' A JournalEvent of -1 marks an attachment that gets no journal entry.
            If att.JournalEvent <> -1 Then
                Datasource.AddJournalEntry(att.JournalEvent, supplierId, recruiterId, att.Filename)
            End If
        Next
    End Sub

    Private Sub DeleteTempFiles(ByRef details As EmailerDetails)
        If Not String.IsNullOrEmpty(details.ContentFilePath) Then
            If File.Exists(details.ContentFilePath) Then
                File.Delete(details.ContentFilePath)
            End If
        End If
        If Not String.IsNullOrEmpty(details.ContentTextFilePath) Then
            If File.Exists(details.ContentTextFilePath) Then
                File.Delete(details.ContentTextFilePath)
            End If
        End If

        If details.Attachments.Count = 0 Then Exit Sub

        For Each att In details.Attachments
            ' Only attachment paths containing "\Temp" are deleted, matched case-sensitively;
            ' other files are left alone.
            If att.Filename.Contains("\Temp") Then
                If File.Exists(att.Filename) Then
                    File.Delete(att.Filename)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The timer is not stopped here, so a pending Elapsed would still call Process.
    ''' </summary>
    Public Sub CloseDown()
        dsData.Dispose()
        Datasource = Nothing
    End Sub

End Class
