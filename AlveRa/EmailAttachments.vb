''' <summary>
''' Keeps the list of EmailAttachment objects for an outgoing email and turns them into journal
''' entries after sending. Files added through AddAttachment are first copied out of the file server
''' into a temporary file and flagged TempFile, so DeleteFile and DeleteAllTempFiles remove them
''' from disk; files added through AddLocalAttachment are only listed. Once recipients are marked as
''' sent, CreateAttachmentJournals or CreateAttachedJournalRecords write journal entries from each
''' attachment's JournalEvent, CandidateId and VacancyId. Errors in the bulk methods are shown in a
''' message box instead of being raised.
''' </summary>
Public Class EmailAttachments

    ''' <summary>
    ''' AttachedFiles hands out this same list instance, so changes made through it are seen by
    ''' every method here.
    ''' </summary>
    Private attachmentList As New List(Of EmailAttachment)
    Public ReadOnly Property AttachedFiles As List(Of EmailAttachment)
        Get
            Return attachmentList
        End Get
    End Property
    ''' <summary>
    ''' The file is used in place and not flagged TempFile, so this class never deletes it from
    ''' disk.
    ''' </summary>
    Public Function AddLocalAttachment(filename As String) As EmailAttachment
        Dim attachment As New EmailAttachment(filename)
        attachmentList.Add(attachment)
        Return attachment
    End Function

    ''' <summary>
    ''' Returns Nothing and adds nothing when the file server yields no temporary copy.
    ''' </summary>
    Public Function AddAttachment(filename As String) As EmailAttachment
        Dim tempFile As String = GetTempFile(filename)
        If String.IsNullOrEmpty(tempFile) Then Return Nothing
        Dim attachment As New EmailAttachment(tempFile)
        attachmentList.Add(attachment)
        attachment.TempFile = True
        Return attachment
    End Function

    ''' <summary>
    ''' An empty result from ToTempFile is turned into Nothing, so callers only need one check.
    ''' </summary>
    Private Function GetTempFile(FileName As String) As String
        Dim temp As String = RRdata.FileServer.ToTempFile(FileName)
        If String.IsNullOrEmpty(temp) Then Return Nothing
        Return temp

    End Function

    ''' <summary>
    ''' The comparison is exact and case-sensitive; an empty list gives False.
    ''' </summary>
    Public Function IsContactIdPresent(Id As String) As Boolean
        For Each file In attachmentList
            If String.Equals(file.CandidateId, Id) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Only temporary copies are deleted from disk, but the entry is removed from the list either
    ''' way.
    ''' </summary>
    Public Sub DeleteFile(attached As EmailAttachment)

        If attached.TempFile Then
            System.IO.File.Delete(attached.Filename)
        End If
        attachmentList.Remove(attached)

    End Sub

    ''' <summary>
    ''' Deletes the temporary files from disk but leaves their entries in the list; a failing delete
    ''' stops the remaining ones and is reported in a message box.
    ''' </summary>
    Public Sub DeleteAllTempFiles()
        Try
            If attachmentList.Count = 0 Then Return
            Dim files As New List(Of String)
            Dim attached As EmailAttachment
            For Each attached In attachmentList
                If attached.TempFile Then
                    files.Add(attached.Filename)
                End If
            Next
            For Each filename In files
                System.IO.File.Delete(filename)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Entries are added to the email item's own Journaliser and not saved here. One entry is made
    ''' per sent recipient with TypeValue 0 per attachment with a positive JournalEvent, e.g. two
    ''' such recipients and three attachments, one with event 0, give four entries.
    ''' </summary>
    Public Sub CreateAttachmentJournals(ByRef EmailItem1 As EmailItem)

        Dim journalItem As Journaliser = EmailItem1.JournalObj
        Dim journalObj As Journal
        Dim dt As DataTable = Nothing
        Dim isSpecSent As Boolean = False

        Try
            For Each recipient In EmailItem1.RecipientObj.RecipientsList
                If recipient.EmailSent And recipient.TypeValue = 0 Then

                    For Each attached As EmailAttachment In attachmentList
                        If attached.JournalEvent > 0 Then
                            journalObj = journalItem.NewJournalEntry(attached.JournalEvent)
                            ' Only the file name is logged, without its folder.
                            journalObj.Text = System.IO.Path.GetFileName(attached.Filename)
                            journalObj.EntityId = attached.CandidateId
                            journalObj.Name = recipient.ItemId
                            journalObj.Type = attached.VacancyId
                            ' Value holds the day of the year, e.g. 32 for 1 February.
                            journalObj.Value = Date.Today.DayOfYear

                            ' An event 9 entry suppresses the event 52 entries written below.
                            If attached.JournalEvent = 9 Then
                                isSpecSent = True
                            End If

                        End If
                    Next
                End If
            Next
            Dim CId As String = String.Empty
            ' Falls back for a spec email with no event 9 attachment: each sent TypeValue 0
            ' recipient gets an event 52 entry whose entity is the first Candidate recipient not
            ' flagged EmailItem, or an empty id if there is none.
            If Not isSpecSent And EmailItem1.IsSpecEmail Then

                For Each recipient In EmailItem1.RecipientObj.RecipientsList
                    If String.Equals(recipient.ItemType, "Candidate") And Not recipient.EmailItem Then
                        CId = recipient.ItemId
                        Exit For
                    End If
                Next
                For Each recipient In EmailItem1.RecipientObj.RecipientsList
                    If recipient.EmailSent And recipient.TypeValue = 0 Then
                        journalObj = journalItem.NewJournalEntry(52)
                        journalObj.Text = EmailItem1.LogSubject
                        journalObj.EntityId = CId
                        journalObj.Name = recipient.ItemId
                        journalObj.Type = String.Empty
                        journalObj.Value = Date.Today.DayOfYear
                    End If
                Next
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            If dt IsNot Nothing Then
                dt.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Unlike CreateAttachmentJournals, this uses its own Journaliser, logs the full file path and
    ''' saves the entries itself.
    ''' </summary>
    Public Sub CreateAttachedJournalRecords(RecipObj As Recipients3)

        Dim JournalObj As New Journaliser()
        Dim journal As Journal
        Try
            For Each recipient In RecipObj.RecipientsList
                If recipient.EmailSent And recipient.TypeValue = 0 Then
                    For Each attached As EmailAttachment In attachmentList
                        If attached.JournalEvent > 0 Then
                            journal = JournalObj.NewJournalEntry(attached.JournalEvent)
                            journal.Text = attached.Filename
                            journal.EntityId = attached.CandidateId
                            journal.Name = recipient.ItemId
                            journal.Type = attached.VacancyId
                            journal.Value = Date.Today.DayOfYear
                        End If
                    Next
                End If
            Next
            ' Clear runs only after a successful Save; an exception skips both.
            JournalObj.Save()
            JournalObj.Clear()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

End Class
