' Handles the toolbar, menu and context-menu commands of the shortlist view of a candidate-list
' form. These commands send job specs and client emails, print and summarise the shortlist, choose
' grid columns, copy contact numbers, and move candidates to and from named lists. Most commands
' read the selection from DataGridView1 and map each grid row to a record through BindingSource1
' by row index, so the grid and the binding source must stay in the same order. Before summaries,
' reports and refreshes, pending edits are committed through BindingSource1.EndEdit and
' ListControl.UpdateDataSet, so the shared dsData tables match the screen. The ContextMenuStrip1
' Opening handler fills mobileTel and workTel, which the copy items read later.
Imports MetaData
Imports Newtonsoft.Json
Imports RestSharp
Imports Syroot.KnownFolders

Partial Public Class ListCandidates3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Numbers of the contact found when ContextMenuStrip1 last opened. Both are reset to empty at
    ''' every opening, so a copy made after a failed lookup puts an empty string on the clipboard.
    ''' </summary>
    Private mobileTel As String
    Private workTel As String

    ''' <summary>
    ''' Anchor for the job-spec pick menu; ClearButtons also walks its items.
    ''' </summary>
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip

    ''' <summary>
    ''' Builds a pick menu of job-spec attachments from the Attachments table. Each file becomes a
    ''' ContextMenu1 item whose Tag holds the attachment Ref and whose click runs SendJobSpec. With
    ''' exactly one file, it is sent at once with no menu shown; with several, the menu appears at
    ''' (20, 20) relative to ToolStrip1.
    ''' </summary>
    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim jobSpecFiles As DataView
        jobSpecFiles = New DataView(dsData.Tables("Attachments"))
        ' Only these four attachment types are offered, and the filter covers the whole
        ' Attachments table rather than anything tied to the selected rows.
        jobSpecFiles.RowFilter = "AttachmentType=8 OR AttachmentType = 12 OR AttachmentType=19 OR AttachmentType=40"
        Dim jobSpecs As Integer
        jobSpecs = jobSpecFiles.Count
        If jobSpecs = 0 AndAlso jobSpecFiles.Count = 0 Then
            MessageBox.Show("There are no Job Spec files to send")
            Exit Sub
        End If
        ' Cleared first so items and Refs from an earlier run are not offered again alongside the
        ' new ones.
        ContextMenu1.MenuItems.Clear()
        For Each row As DataRowView In jobSpecFiles
            ContextMenu1.MenuItems.Add(row("Filename").ToString, AddressOf SendJobSpec).Tag = row("Ref").ToString
        Next
        Select Case ContextMenu1.MenuItems.Count
            Case 0
            Case 1
                ContextMenu1.MenuItems(0).PerformClick()
            Case Else
                ContextMenu1.Show(ToolStrip1, New Point(20, 20))
        End Select

    End Sub
    ''' <summary>
    ''' Click target of the generated menu items, reached by a user click or by PerformClick. The
    ''' ShortListId of every selected grid row goes into a list, which is passed with the Ref held
    ''' in the clicked item's Tag to ListControl.EmailJobSpec.
    ''' </summary>
    Private Sub SendJobSpec(ByVal sender As Object, ByVal e As System.EventArgs)
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim list As New ArrayList
        For Each row As DataGridViewRow In DataGridView1.SelectedRows
            ' The grid row index is used as a BindingSource1 position, which relies on the grid
            ' showing the binding source's rows in the same order.
            list.Add(BindingSource1.Item(row.Index)("ShortListId"))
        Next
        If list.Count > 0 Then ListControl.EmailJobSpec(list, sender.Tag)
    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ListControl.EmailClient()
    End Sub

    ''' <summary>
    ''' Prints the shortlist as a landscape report of CandidatesList2, titled with the company and
    ''' job title of the Vacancies row for ListControl.JobNumber. It exits silently when the
    ''' shortlist is empty or that vacancy row is not found. Any exception is shown in full in a
    ''' message box.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Try
            ListControl.UpdateDataSet()
            If BindingSource1.Count = 0 Then Exit Sub
            Dim row As DataRow = dsData.Tables("Vacancies").Rows.Find(ListControl.JobNumber)
            If row Is Nothing Then Exit Sub
            ' The Using block disposes the report when the preview closes, which is only correct
            ' because the preview is shown modally with ShowDialog.
            Using _report As New vbReport.ReportDocument
            With _report
                .DefaultPageSettings.Landscape = True
                .SubTitleRight = ""
                .FooterLeft = Date.Today.ToString("dd MMM yyyy")
                .Font = New Font("Ariel", 10)
                .SubTitleLeft = ""
                .AutoDiscover = False
                .DataSource = dsData.Tables("CandidatesList2")
            End With
            _report.Title = "Client Company: " + row("Company") + "        Position: " + row("JobTitle")
            With _report
                ' Candidate reads the DisplayName field and Interview reads Interview1; the other
                ' columns are added by name alone with a single number.
                .Columns.Add("Candidate", "DisplayName", 0)
                .Columns.Add("Interested", 180)
                .Columns.Add("CVReceived", 250)
                .Columns.Add("CVSent", 350)
                .Columns.Add("Interview", "Interview1", 420)
                .Columns.Add("Offered", 640)
                .Columns.Add("Rejected", 750)
                .Columns.Add("Accepted", 850)
            End With
            Using printPreview As New PrintPreviewDialog
            With printPreview
                .Document = _report
                .WindowState = FormWindowState.Maximized
                .ShowDialog()
            End With
            End Using
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Unchecks every ToolStripButton on ToolStrip1 except sender, compared by reference, so only
    ''' one button stays checked; items of other types are left alone.
    ''' </summary>
    Private Sub ClearButtons(ByRef sender As Object)
        For Each item As ToolStripItem In ToolStrip1.Items
            If item IsNot sender Then
                If TypeOf item Is ToolStripButton Then
                    CType(item, ToolStripButton).Checked = False
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens the Contact2 form for the candidate in the first selected row, titled with first and
    ''' last name and keyed by ContactId. The empty Catch means any failure, such as a null name,
    ''' leaves the command doing nothing.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            ' With several rows selected, only the row at SelectedRows(0) is opened.
            Dim index As Integer = DataGridView1.SelectedRows.Item(0).Index
            RRdata.DisplayForms.ShowForm(GetType(Contact2), BindingSource1.Item(index)("FirstName") + " " + BindingSource1.Item(index)("LastName"), BindingSource1.Item(index)("ContactId"), RRModule.Candidates)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' The mode is set to None before AutoResizeColumns, so widths fit the contents once and
        ' then stay user-resizable, unlike the Fill mode of the next command.
        Me.DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        DataGridView1.AutoResizeColumns()
        DataGridView1.Show()
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Me.DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        DataGridView1.Show()
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        If BindingSource1.Count = 0 Then Exit Sub
        ListControl.UpdateDataSet()
        ListControl.ShortSummary()
    End Sub

    ''' <summary>
    ''' EndEdit commits an edit still open in the current row into the table, so UpdateDataSet saves
    ''' it and the summary includes it.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        If BindingSource1.Count = 0 Then Exit Sub
        BindingSource1.EndEdit()
        ListControl.UpdateDataSet()
        ListControl.FullSummary()
    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        If BindingSource1.Count = 0 Then Exit Sub
        BindingSource1.EndEdit()
        ListControl.UpdateDataSet()
        ListControl.WordSummary()
    End Sub

    Private Sub ToClipboardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToClipboardToolStripMenuItem.Click
        If BindingSource1.Count = 0 Then Exit Sub
        BindingSource1.EndEdit()
        ListControl.UpdateDataSet()
        ' ShowDialog does not dispose a form, so the dialog is disposed explicitly after it
        ' closes.
        Dim dialog As New ShortSummary
        dialog.ShowDialog()
        dialog.Dispose()
    End Sub

    ''' <summary>
    ''' Collects the ShortListId of each selected row, as SendJobSpec does, and passes the list to
    ''' ListControl.EmailAttachedClients. Here EndEdit runs after the email rather than before it.
    ''' </summary>
    Private Sub EmailAttachedClientsToolStripMenuItem_Click(sender As Object, e As EventArgs)
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim list As New ArrayList
        For Each row As DataGridViewRow In DataGridView1.SelectedRows
            list.Add(BindingSource1.Item(row.Index)("ShortListId"))
        Next
        If list.Count > 0 Then ListControl.EmailAttachedClients(list)
        BindingSource1.EndEdit()
    End Sub

    Private Sub CandidatesPresentedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CandidatesPresentedToolStripMenuItem.Click
        If BindingSource1.Count = 0 Then Exit Sub
        BindingSource1.EndEdit()
        ListControl.UpdateDataSet()
        ListControl.CandidatesPresented()
    End Sub

    ''' <summary>
    ''' listOfColumns is built once, from the grid's current column visibility, and kept across
    ''' calls. SelectCols therefore edits the same dictionary each time, and its choices are read
    ''' back and applied after the dialog closes.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Dim column As DataGridViewColumn
        If listOfColumns Is Nothing Then
            listOfColumns = New Dictionary(Of String, Boolean)
            For Each column In DataGridView1.Columns
                listOfColumns.Add(column.Name, column.Visible)
            Next
        End If
        Dim dialog As New SelectCols(listOfColumns)
        dialog.Filename = "ShortlistColumns.txt"
        dialog.ShowDialog()
        dialog.Dispose()
        ' The dictionary is a reference type shared with SelectCols, so the visibility values read
        ' here are the ones the user set in the dialog.
        For Each pair As KeyValuePair(Of String, Boolean) In listOfColumns
            DataGridView1.Columns(pair.Key).Visible = pair.Value
        Next
        ' Keeps the candidate name as the leftmost column whenever it is shown.
        If DataGridView1.Columns("DisplayName").Visible Then DataGridView1.Columns("DisplayName").DisplayIndex = 0
        DataGridView1.Refresh()
    End Sub

    ''' <summary>
    ''' Acts only when CheckBox6 is checked and an Offers table is loaded. It finds the
    ''' CandidatesList2 row for the current shortlist record and shows its offer when OfferId is
    ''' set. A DBNull OfferId converts to an empty string, so such rows are skipped.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If CheckBox6.Checked AndAlso dsData.Tables.Contains("Offers") Then
            Dim row As DataRow = dsData.Tables("CandidatesList2").Rows.Find(BindingSource1.Current("ShortlistId").ToString)
            If row IsNot Nothing AndAlso Not String.IsNullOrEmpty(row("OfferId").ToString) Then
                ListControl.ShowOfferedRecord(row("ShortlistId").ToString)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds the ContactId of every selected row to an existing named list chosen in ListSelection.
    ''' The message reports the number of selected rows, not the number AddContactToList accepted;
    ''' ToolStripMenuItem11 counts the accepted ones.
    ''' </summary>
    Private Sub AddSelectedToNamedListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddSelectedToNamedListToolStripMenuItem.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim frmList As ListSelection = Nothing
        Dim lists As ListsModel = Nothing
        Try
            frmList = New ListSelection(OfficeObjectType.Contact)
            If frmList.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
            If String.IsNullOrEmpty(frmList.SelectedListId) Then Exit Sub
            If lists Is Nothing Then lists = New ListsModel
            lists.CurrentListId = frmList.SelectedListId
            lists.CurrentListName = frmList.SelectedListName
            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                ' DataGridView1.Rows(row.Index) is the same row as row itself.
                lists.AddContactToList(DataGridView1.Rows(row.Index).Cells("ContactId").Value.ToString, lists.CurrentListName, lists.CurrentListId)
            Next
            MessageBox.Show(DataGridView1.SelectedRows.Count.ToString + " items added to " + lists.CurrentListName)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' Exit Sub inside the Try still runs Finally, so the dialog is disposed on Cancel and
            ' on an empty selection as well.
            If frmList IsNot Nothing Then frmList.Dispose()
            If lists IsNot Nothing Then lists = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Saves pending edits and the CandidatesList2 table, then reloads the vacancy through
    ''' OnOpenVacancy(jobNumber) so the grid shows stored data. The wait cursor is restored in
    ''' Finally even when the save throws.
    ''' </summary>
    Private Sub RefreshShortListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshShortListToolStripMenuItem.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            ListControl.UpdateDataSet()
            Datasource.SaveTable("CandidatesList2")
            OnOpenVacancy(jobNumber)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a stamp at the top of the notes by way of the clipboard, replacing whatever the
    ''' clipboard held. The stamp is the date as dd MMM yyyy, the short time, the short user name
    ''' and a colon, followed by two line breaks. Select(0, 0) puts the caret at the start; after
    ''' Paste, the caret sits after the inserted text and is scrolled into view.
    ''' </summary>
    Private Sub InsertDateTimeAtTopToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertDateTimeAtTopToolStripMenuItem.Click
        RichTextBox1.Select(0, 0)
        Clipboard.SetDataObject(Date.Today.ToString("dd MMM yyyy") + " " + DateTime.Now.ToShortTimeString + " " + RRdata.sShortUser + ":" + Environment.NewLine + Environment.NewLine)
        RichTextBox1.Paste()
        ' Marked as changed so any code that checks Modified treats the notes as edited.
        RichTextBox1.Modified = True
        RichTextBox1.Select(RichTextBox1.SelectionStart, 0)
        RichTextBox1.ScrollToCaret()
    End Sub

    ''' <summary>
    ''' Same stamp and clipboard use as the insert-at-top command, but pasted at the current caret,
    ''' replacing any selected text.
    ''' </summary>
    Private Sub InsertDateTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertDateTimeToolStripMenuItem.Click
        Clipboard.SetDataObject(Date.Today.ToString("dd MMM yyyy") + " " + DateTime.Now.ToShortTimeString + " " + RRdata.sShortUser + ":" + Environment.NewLine + Environment.NewLine)
        RichTextBox1.Paste()
        RichTextBox1.Modified = True
    End Sub

    ''' <summary>
    ''' Fills the phone and sub-location items for the first selected row each time the menu opens.
    ''' The texts and stored numbers are blanked first, so values from a previous contact never
    ''' remain when nothing is selected or no Contacts row is found. Single quotes in the ContactId
    ''' are doubled to fit inside the SQL string literal.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Me.WorkNoToolStripMenuItem.Text = ""
        Me.MobileNoToolStripMenuItem.Text = ""
        Me.SubLocationToolStripMenuItem.Text = ""
        Me.mobileTel = ""
        Me.workTel = ""
        Me.ContextMenuStrip1.Refresh()
        Me.ContextMenuStrip1.Update()
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim contactid As String = DataGridView1.SelectedRows(0).Cells("ContactId").Value.ToString
        Dim dtable As DataTable =
          RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format("Select WorkTel, MobileTel, SubLocation From Contacts Where ContactId ='{0}'", contactid.Replace("'", "''")))
        If dtable.Rows.Count = 0 Then Exit Sub
        ' Items are read by position, matching the column order in the query: WorkTel, MobileTel,
        ' SubLocation.
        Me.WorkNoToolStripMenuItem.Text = "WorkTel: " + dtable.Rows(0).Item(0).ToString
        Me.MobileNoToolStripMenuItem.Text = "MobileTel: " + dtable.Rows(0).Item(1).ToString
        Me.SubLocationToolStripMenuItem.Text = "Sub Location: " + dtable.Rows(0).Item(2).ToString
        ' These copies back the copy-to-clipboard items, which hold the values found when the menu
        ' last opened.
        Me.mobileTel = dtable.Rows(0).Item(1).ToString
        Me.workTel = dtable.Rows(0).Item(0).ToString
        Me.ContextMenuStrip1.Refresh()
        ' Raises the Click of the candidate details item on every opening of the menu.
        Me.CandidateDetailsToolStripMenuItem.PerformClick()
        dtable.Dispose()
    End Sub

    ''' <summary>
    ''' Copies the mobile number found at the last menu opening, not one looked up now.
    ''' </summary>
    Private Sub MobileNoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MobileNoToolStripMenuItem.Click
        Clipboard.SetDataObject(Me.mobileTel)
    End Sub

    Private Sub WorkNoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WorkNoToolStripMenuItem.Click
        Clipboard.SetDataObject(Me.workTel)
    End Sub

    ''' <summary>
    ''' Opens the help document in Word through Office interop and makes Word visible for the user.
    ''' programFolder is joined with no separator added, so it must end with one. Any failure, such
    ''' as Word being absent or the file missing, is swallowed by the empty Catch.
    ''' </summary>
    Private Sub ShowHelpDocumentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowHelpDocumentToolStripMenuItem.Click

        Dim path As String
        ' The help document is read from the program folder.
        path = RRdata.programFolder + "EVRORO\RSClient"

        Dim wordApp As Microsoft.Office.Interop.Word.Application = Nothing
        Dim wordDoc As Microsoft.Office.Interop.Word.Document = Nothing

        path = path + "\Docs\RS Interview Emails.docx"
        Try
            wordApp = New Microsoft.Office.Interop.Word.ApplicationClass
            wordDoc = wordApp.Documents.Open(path)
            wordApp.Visible = True
        Catch
        Finally
            ' Clearing these references neither closes the document nor quits Word, so Word stays
            ' open with the document for the user.
            If wordApp IsNot Nothing Then
                wordApp = Nothing
            End If
            If wordDoc IsNot Nothing Then
                wordDoc = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected interview in DataGridView2 and logs the deletion against both the
    ''' vacancy and the candidate. When it is the only interview listed, the current shortlist row's
    ''' Interview1, Interviewer and InterviewNumber are cleared first. The log text reads as
    ''' "Interview for &lt;candidate&gt; at &lt;company&gt; Deleted", with "Position of &lt;job&gt;"
    ''' as detail.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If DataGridView2.SelectedRows.Count = 0 Then Exit Sub
        Dim row As DataGridViewRow
        Dim colRow As DataRowView
        If DataGridView2.Rows.Count = 1 Then
            Dim candListRow As DataRow = dsData.Tables("CandidatesList2").Rows.Find(BindingSource1.Current("ShortlistId"))
            If candListRow Is Nothing Then Exit Sub
            candListRow("Interview1") = DBNull.Value
            candListRow("Interviewer") = DBNull.Value
            candListRow("InterviewNumber") = DBNull.Value
            candListRow.EndEdit()
        End If
        row = DataGridView2.SelectedRows(0)
        colRow = BindingSource2.Item(row.Index)
        Datasource.CreateLog(OfficeObjectType.Vacancy, colRow("VacancyId").ToString, "Interview for " + colRow("CandidateName").ToString + " at " + colRow("Company").ToString + " Deleted", "Position of " + colRow("Job").ToString, Activity.Update, DateTime.Now, "")
        Datasource.CreateLog(OfficeObjectType.Contact, colRow("CandidateId").ToString, "Interview for " + colRow("CandidateName").ToString + " at " + colRow("Company").ToString + " Deleted", "Position of " + colRow("Job").ToString, Activity.Update, DateTime.Now, "")
        ' Delete only marks the row in the dataset; it is removed from storage when the dataset is
        ' next saved, for example by UpdateDataSet.
        colRow.Delete()
        colRow.EndEdit()
    End Sub

    ''' <summary>
    ''' Shows the notes linked to the current shortlist record, exiting when there is no current
    ''' record or its ShortlistId is empty. Blank notes are filtered out by the query, and single
    ''' quotes in the id are doubled.
    ''' </summary>
    Private Sub ShowConsolidatedNotesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowConsolidatedNotesToolStripMenuItem.Click
        'Consolidate all the notes for this candidate
        If BindingSource1.Current Is Nothing Then Exit Sub
        Dim listid As String = BindingSource1.Current("ShortlistId")
        If String.IsNullOrEmpty(listid) Then Exit Sub
        Dim sql As String = "SELECT Notes.Text FROM CandidatesList2 INNER JOIN Notes ON CandidatesList2.NotesId = Notes.NotesId Where ShortlistId='{0}' AND Text<>''"
        sql = String.Format(sql, listid.Replace("'", "''"))
        Dim dt As DataTable = RRdata.DataServer.SQLQuery(sql)
        ' Only the first returned row's text is shown.
        If dt.Rows.Count = 0 Then Exit Sub
        Dim dialog As New ShowNotes(dt.Rows(0)("Text").ToString)
        dialog.ShowDialog()
        dialog.Dispose()

    End Sub

    ''' <summary>
    ''' Creates a new Private named list for contacts, with a name typed into an InputBox, and adds
    ''' every selected row's ContactId to it. Cancelling the InputBox returns an empty string, which
    ''' ends the command.
    ''' </summary>
    Private Sub ToolStripMenuItem10_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem10.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim listName As String = InputBox("Please enter the name of the new Named List", "New List")
        If String.IsNullOrEmpty(listName) Then Exit Sub
        Dim model As ListsModel = Nothing
        Dim id As String
        model = New ListsModel
        Dim access As String = "Private"
        id = model.CreateList(listName, access, "", OfficeObjectType.Contact)
        ' An empty id from CreateList ends the command before any contact is added.
        If String.IsNullOrEmpty(id) Then Exit Sub
        For Each row As DataGridViewRow In DataGridView1.SelectedRows
            model.AddContactToList(DataGridView1.Rows(row.Index).Cells("ContactId").Value.ToString, model.CurrentListName, model.CurrentListId)
        Next
        MessageBox.Show(DataGridView1.SelectedRows.Count.ToString + " items added to " + model.CurrentListName)

    End Sub

    ''' <summary>
    ''' Adds the selected contacts to an existing named list, as the other add command does, but
    ''' counts only the calls where AddContactToList returns True. The message therefore reports the
    ''' contacts actually added.
    ''' </summary>
    Private Sub ToolStripMenuItem11_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem11.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim frmList As ListSelection = Nothing
        Dim lists As ListsModel
        Dim counter As Integer
        Try
            frmList = New ListSelection(OfficeObjectType.Contact)
            If frmList.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
            If String.IsNullOrEmpty(frmList.SelectedListId) Then Exit Sub
            lists = New ListsModel
            lists.CurrentListId = frmList.SelectedListId
            lists.CurrentListName = frmList.SelectedListName
            counter = 0
            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                If lists.AddContactToList(DataGridView1.Rows(row.Index).Cells("ContactId").Value.ToString, lists.CurrentListName, lists.CurrentListId) Then
                    counter = counter + 1
                End If
            Next
            MessageBox.Show(counter.ToString + " items added to " + lists.CurrentListName)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            If frmList IsNot Nothing Then frmList.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Imports candidates from a named list. After a list is picked, the ContactIds of its members
    ''' are fetched, leaving out contacts whose Embargoed is set to anything other than null or
    ''' 'false'. Each one is passed to ListControl.AddCandidate, then the refresh handler saves and
    ''' reloads the shortlist.
    ''' </summary>
    Private Sub ToolStripButton6_Click(sender As Object, e As EventArgs) Handles ToolStripButton6.Click
        Dim sql As String = "SELECT Contacts.ContactId FROM Contacts INNER JOIN Collections ON Contacts.ContactId = Collections.ObjectId Where (Contacts.Embargoed is null or Contacts.Embargoed='false') AND Collections.ListId = '{0}'"
        'Choose List from which to fetch candidates
        Dim ListDialog As ListSelection = Nothing
        Try
            Cursor.Current = Cursors.WaitCursor
            ListDialog = New ListSelection(OfficeObjectType.Contact)
            If ListDialog.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
            If String.IsNullOrEmpty(ListDialog.SelectedListId) Then Exit Sub
            'Get list of all the contactIds in this list
            Dim listTable As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sql, ListDialog.SelectedListId.Replace("'", "''")))
            ListDialog.Dispose()
            If listTable.Rows.Count = 0 Then Exit Sub
            Cursor.Current = Cursors.WaitCursor
            For Each row As DataRow In listTable.Rows
                ListControl.AddCandidate(row.Item(0).ToString)
            Next
            ' Calls the refresh handler directly; it does not use its sender or e arguments, so
            ' Nothing is passed.
            RefreshShortListToolStripMenuItem_Click(Me, Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
            If ListDialog IsNot Nothing Then ListDialog.Dispose()
        End Try

    End Sub

End Class
