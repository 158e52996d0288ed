' Takes the rows selected in the results grid and passes them on to other parts of the
' application: e-mailer forms, named contact or company lists, a vacancy long list, bulk log
' items, company owner changes and soft deletion through SQL updates. Most actions get a row's
' data by looking up BindingSource1.Item at the grid row's index, so they rely on the grid and the
' binding source having the same row order. Each action first checks which table is shown, through
' Controller.ActiveSearch.SearchTable or BindingSource1.DataMember, and then writes. Filter
' helpers build or strip BindingSource1.Filter expressions. Two buttons move the selection forward
' or back by the page size held in NumericUpDown1.
Imports VB = Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports ExcelDataReader
Imports Syroot.KnownFolders
Imports CVXtractorService

Partial Public Class SearchResults2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs only for a Contacts search that has at least one selected row. If ActiveSearch is
    ''' Nothing, it returns without a message. Each selected contact with a usable address is handed
    ''' to the mailer form's AddRecipient.
    ''' </summary>
    Public Sub ExportToRSOutlookMailer()
        If Controller.ActiveSearch IsNot Nothing Then
            If Controller.ActiveSearch.SearchTable <> "Contacts" Then
                MessageBox.Show("You can only export Contacts to the E-Mailer")
                Exit Sub
            End If
            If DataGridView1.SelectedRows.Count = 0 Then
                MessageBox.Show("You must select the contacts to send to the E-Mailer")
                Exit Sub
            End If

            Try
                Dim aForm As Emailer3 = DirectCast(RRDATA.DisplayForms.ShowForm(GetType(Emailer3), "E-Mailer"), Emailer3)
                Dim drv As DataRowView
                For Each oRow As DataGridViewRow In DataGridView1.SelectedRows
                    ' The grid row index is used as the position in BindingSource1, which assumes
                    ' the grid is bound to that source without any reordering of its own.
                    drv = DirectCast(BindingSource1.Item(oRow.Index), DataRowView)
                    If Not String.IsNullOrEmpty(drv("Email").ToString.Trim) Then
                        ' Addresses containing '?' or '!' are skipped without notice, so the
                        ' mailer can receive fewer recipients than were selected.
                        If Not (drv("Email").ToString.Contains("?") Or drv("Email").ToString.Contains("!")) Then
                            aForm.AddRecipient(drv("ContactId").ToString, drv("DisplayName").ToString,
                                               drv("FirstName").ToString, drv("LastName").ToString, drv("Email").ToString)
                        End If

                    End If
                Next
            Catch ex As Exception
                ' A failure on any row ends the loop at that row. Recipients added before it stay
                ' on the mailer form.
                MessageBox.Show("Error transfering contacts")
            End Try


        End If

    End Sub


    ''' <summary>
    ''' Companies searches are passed to AddCompanyToExistingList. Contacts searches pick a target
    ''' list and send each selected ContactId to Model.AddContactToList.
    ''' </summary>
    Public Sub OutputToExistingList()
        Dim oRow As DataGridViewRow
        Dim count As Integer
        If Controller.ActiveSearch IsNot Nothing Then
            If Controller.ActiveSearch.SearchTable = "Companies" Then
                AddCompanyToExistingList()
                Exit Sub
            End If
            If Controller.ActiveSearch.SearchTable <> "Contacts" Then
                MessageBox.Show("Named lists are for Contacts or Companies only")
                Exit Sub
            End If

            Dim lSelect As ListSelection = Nothing
            ' With no selection it returns without a message, unlike the mailer export.
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            If DataGridView1.Columns.Contains("ContactId") = False Then
                MessageBox.Show("You need to have a ContactId column in the search results to output to a list")
                Exit Sub
            End If

            Try
                lSelect = New ListSelection(2) 'load Lists starting with Contact lists
                If lSelect.ShowDialog() = DialogResult.Cancel Then
                    Exit Sub
                End If

                ' If the dialog closes with something other than Cancel but no list was chosen,
                ' the method also stops here and adds nothing.
                If String.IsNullOrEmpty(lSelect.SelectedListId) Then Exit Sub
                ' Model is created on first use and then reused. The chosen list id and name are
                ' stored on it before the loop and stay there afterwards.
                If Model Is Nothing Then Model = New ListsModel
                Model.CurrentListId = lSelect.SelectedListId
                Model.CurrentListName = lSelect.SelectedListName
                count = 0
                For Each oRow In DataGridView1.SelectedRows
                    ' Only calls that return True are counted. For example, 5 selected rows with 2
                    ' False results report "3 items added to" the list.
                    If Model.AddContactToList(DataGridView1.Rows(oRow.Index).Cells("ContactId").Value.ToString, Model.CurrentListName, Model.CurrentListId) Then
                        count += 1
                    End If

                Next
                MessageBox.Show(count.ToString & " items added to " & Model.CurrentListName)

            Catch ex As Exception
                ' Shows the full exception text. The Finally block disposes the dialog on every
                ' path out of the Try, including the early Exit Sub returns.
                MessageBox.Show(ex.ToString)
            Finally
                If lSelect IsNot Nothing Then lSelect.Dispose()

            End Try


        End If

    End Sub

    ''' <summary>
    ''' Follows the contact path but uses CompanyId and list type 4. It checks the search table
    ''' again, so a direct call on a non-company search does nothing.
    ''' </summary>
    Private Sub AddCompanyToExistingList()
        Dim oRow As DataGridViewRow
        Dim count As Integer
        If Controller.ActiveSearch Is Nothing OrElse Controller.ActiveSearch.SearchTable <> "Companies" Then
            Exit Sub
        End If


        Dim lSelect As ListSelection = Nothing
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        If DataGridView1.Columns.Contains("CompanyId") = False Then
            MessageBox.Show("You need to have a CompanyId column in the search results to output to a list")
            Exit Sub
        End If

        Try
            lSelect = New ListSelection(4) 'Load Lists starting with Company lists
            If lSelect.ShowDialog() = DialogResult.Cancel Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(lSelect.SelectedListId) Then Exit Sub
            If Model Is Nothing Then Model = New ListsModel
            Model.CurrentListId = lSelect.SelectedListId
            Model.CurrentListName = lSelect.SelectedListName
            count = 0
            For Each oRow In DataGridView1.SelectedRows
                If Model.AddCompanyToList(DataGridView1.Rows(oRow.Index).Cells("CompanyId").Value.ToString, Model.CurrentListName, Model.CurrentListId) Then
                    count += 1
                End If

            Next
            MessageBox.Show(count.ToString & " items added to " & Model.CurrentListName)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            If lSelect IsNot Nothing Then lSelect.Dispose()

        End Try



    End Sub

    ''' <summary>
    ''' Needs a Contacts search, a selection and a current vacancy that Datasource.FindVacancy can
    ''' find. Only then does AddCandidatesToTable write any rows.
    ''' </summary>
    Public Sub AddToLongList()
        If Controller.ActiveSearch IsNot Nothing Then
            If Controller.ActiveSearch.SearchTable <> "Contacts" Then
                MessageBox.Show("You can only export Contacts to a Long List")
                Exit Sub
            End If
            If DataGridView1.SelectedRows.Count = 0 Then
                MessageBox.Show("You must select the candidates to send to the Long List")
                Exit Sub
            End If
            ' An empty vacancy value means no vacancy has been placed on the ribbon yet.
            If String.IsNullOrEmpty(Controller.CurrentVacancy.ToString) Then
                MessageBox.Show("Please drag a Vacancy into the ribbon to receive the Long List")
                Exit Sub
            End If
            ' The returned row is used only to confirm that the vacancy exists.
            Dim oRow As DataRow = Datasource.FindVacancy(Controller.CurrentVacancy)
            If oRow Is Nothing Then
                MessageBox.Show("Vacancy Not found")
                Exit Sub
            End If
            AddCandidatesToTable()
            MessageBox.Show("Selected candidates sent to the Long List")
        End If
    End Sub

    ''' <summary>
    ''' Adds one Collections row per selected contact, then saves the whole Collections table once
    ''' after the loop rather than once per row.
    ''' </summary>
    Private Sub AddCandidatesToTable()
        Dim newRow As DataRow
        Dim drv As DataRowView
        Dim table As DataTable = dsData.Tables("Collections")
        For Each oRow As DataGridViewRow In DataGridView1.SelectedRows
            drv = DirectCast(BindingSource1.Item(oRow.Index), DataRowView)
            newRow = table.NewRow
            ' Column 0 is filled by position with a new string key from the application factory.
            newRow(0) = RSObjectModel.Application.Factory.GetStringKey
            newRow("ObjectId") = drv("ContactId").ToString
            ' ItemType 3 and ListId set to the vacancy tie the row to that vacancy's long list.
            ' DeleteSelected removes only ItemType 0 collection rows, so it leaves these rows in
            ' place.
            newRow("ItemType") = 3
            newRow("ListId") = Controller.CurrentVacancy
            newRow("RegDate") = Date.Now
            newRow("IsLocked") = False
            newRow("ListName") = "From Search"
            newRow("Username") = RSObjectModel.Application.LoginName
            newRow.EndEdit()
            table.Rows.Add(newRow)
        Next
        Datasource.SaveTable("Collections")
    End Sub

    ''' <summary>
    ''' Shared by two menu items. It adds each selected ContactId to ignoreNewsletterList and never
    ''' removes entries from it.
    ''' </summary>
    Private Sub IgnoreNewsletterSettingOnEMailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IgnoreNewsletterSettingOnEMailToolStripMenuItem.Click,
        IgnoreNewsletterSettingOnEMailingToolStripMenuItem.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim drv As DataRowView
        For Each oRow As DataGridViewRow In DataGridView1.SelectedRows
            drv = DirectCast(BindingSource1.Item(oRow.Index), DataRowView)
            ignoreNewsletterList.Add(drv("ContactId").ToString)
        Next
    End Sub

    ''' <summary>
    ''' Works only when Contacts are bound and rows are selected. It opens Emailer2 as a GDPR
    ''' mailshot, with no callbacks, and gives it this form as SearchMailObj.
    ''' </summary>
    Public Sub EmailGDPR()
        Dim aForm As Emailer2
        Dim toAdd As String

        If BindingSource1.DataMember = "Contacts" Then
            If BindingSource1.Count <> 0 AndAlso DataGridView1.SelectedRows.Count <> 0 Then
                Try
                    Dim rowCount As Integer = DataGridView1.SelectedRows.Count
                    aForm = DirectCast(RRDATA.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer"), Emailer2)

                    aForm.CreateCallBacks = False
                    aForm.IsMailShot = True
                    aForm.SearchMailObj = Me
                    aForm.IsGDPR = True
                    Dim rows As DataRow()
                    rows = RRDATA.dtSettings.Select("Id=185") 'get saved subject
                    ' If the settings row is missing, the fixed default subject is used instead.
                    If rows.Length > 0 Then
                        aForm.MailSubject(rows(0)("StrValue2").ToString)
                    Else
                        aForm.MailSubject("GDPR Consent Request")
                    End If


                    Cursor.Current = Cursors.WaitCursor
                    Dim oRec As Recipient
                    For Each oRow As DataGridViewRow In DataGridView1.SelectedRows
                        ' BindingSource1.Item returns Object, so the column lookups here and below
                        ' are late-bound.
                        toAdd = BindingSource1.Item(oRow.Index)("Email").ToString.Trim
                        If Not String.IsNullOrEmpty(toAdd) Then
                            If Not (toAdd.Contains("?") Or toAdd.Contains("!")) AndAlso toAdd.Contains("@") Then
                                ' The second argument is read from column 1 by position, not by
                                ' name, so it depends on the column order of the Contacts table.
                                ' The returned recipient is then given its job title, mobile
                                ' number and postcode.
                                oRec = aForm.Recipient(BindingSource1.Item(oRow.Index)("ContactId").ToString, BindingSource1.Item(oRow.Index)(1), BindingSource1.Item(oRow.Index)("DisplayName").ToString, toAdd)
                                oRec.JobTitle = BindingSource1.Item(oRow.Index)("JobTitle").ToString
                                oRec.Mobile = BindingSource1.Item(oRow.Index)("MobileTel").ToString
                                oRec.Postcode = BindingSource1.Item(oRow.Index)("Postcode").ToString
                            End If
                        End If

                    Next
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                Finally
                    Cursor.Current = Cursors.Default
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Adds or removes a clause that keeps only contacts with an empty or null GDPRStatus. If no
    ''' filter exists, ticking sets the clause alone. If one exists, ticking wraps it, so
    ''' "Owner='A'" becomes "(Owner='A') AND (GDPRStatus ='' OR GDPRStatus is null)".
    ''' </summary>
    Public Sub GDPRStatusFilter(ticked As Boolean)
        If String.Equals(BindingSource1.DataMember, "Contacts") Then
            If String.IsNullOrEmpty(BindingSource1.Filter) Then
                If ticked Then
                    BindingSource1.Filter = "GDPRStatus ='' OR GDPRStatus is null"
                End If
            Else
                If ticked Then
                    BindingSource1.Filter = "(" & BindingSource1.Filter & ") AND (GDPRStatus ='' OR GDPRStatus is null)"
                Else
                    ' Unticking clears the filter only when it is exactly the bare clause.
                    ' Otherwise it cuts out the AND part and leaves the wrapped text, for example
                    ' "(Owner='A') ". Unticking with no filter changes nothing.
                    BindingSource1.Filter = If(BindingSource1.Filter = "GDPRStatus ='' OR GDPRStatus is null", "", BindingSource1.Filter.Replace("AND (GDPRStatus ='' OR GDPRStatus is null)", ""))
                End If
            End If
        End If
    End Sub

    Private Sub SetFilterForContactsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetFilterForContactsToolStripMenuItem.Click, SetFiltersForContactsToolStripMenuItem.Click
        If BindingSource1.DataMember = "Contacts" Then
            ' The old filter is removed before the dialog opens, so it stays removed even if the
            ' user cancels.
            BindingSource1.RemoveFilter()
            Dim frm As SecondarySearch = Nothing
            Try
                frm = New SecondarySearch
                If frm.ShowDialog() = DialogResult.Cancel Then
                    Exit Sub
                End If
                ' A bad expression from the dialog throws here and is reported by the Catch. The
                ' grid is then left unfiltered.
                BindingSource1.Filter = frm.FilterString

            Catch ex As Exception
                MessageBox.Show("Filter caused an error - please check filter script")
            Finally
                If frm IsNot Nothing Then frm.Dispose()
            End Try
        End If

    End Sub

    Private Sub ClearFiltersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearFiltersToolStripMenuItem.Click, ClearFiltersToolStripMenuItem1.Click
        BindingSource1.RemoveFilter()
    End Sub

    Private Sub DataGridView1_KeyUp(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyUp
        ' The nonzero count converts to True. Replaying the click handler lets keyboard row
        ' changes trigger the same handling as a mouse click.
        If DataGridView1.SelectedRows.Count Then
            DataGridView1_Click(Me, Nothing)
        End If
    End Sub

    Private Sub DataGridView1_MouseEnter(sender As Object, e As EventArgs) Handles DataGridView1.MouseEnter
        ' Gives the grid focus as soon as the pointer enters it, so keys and the mouse wheel go to
        ' the grid without a click first.
        DataGridView1.Select()

    End Sub

    ''' <summary>
    ''' Only administrators may use it, and only when Companies are bound. The chosen user becomes
    ''' the local Owner and is written to the database for each selected company.
    ''' </summary>
    Public Sub ChangeCompanyUser()
        Dim updateString As String = "Update Companies Set Owner ='{0}' where CompanyId='{1}'"
        'also updates owner of clients of the company
        Dim updateClientsString As String = "UPDATE Contacts SET UserName = '{0}' FROM Companies INNER JOIN 
                                         Contacts ON Companies.CompanyId = Contacts.CompanyId 
                                         Where Companies.CompanyId='{1}'"
        If Not RSObjectModel.Application.Settings.IsAdministrator Then
            MessageBox.Show("You do not have permission to change users in this way")
            Exit Sub
        End If
        If String.Equals(BindingSource1.DataMember, "Companies") Then
            If DataGridView1.SelectedRows.Count Then
                Dim user As UsersExplorer = New UsersExplorer
                If user.ShowDialog = DialogResult.Cancel Then
                    user.Dispose()
                    Exit Sub
                End If
                Dim aUser As String = user.SelectedUser
                user.Dispose()
                Dim companyId As String
                Dim count As Integer = 0
                ' Single quotes are doubled for the SQL string literals. A Nothing user becomes an
                ' empty string in the SQL.
                Dim sqlUser As String = If(aUser, "").Replace("'", "''")
                Try
                    Cursor.Current = Cursors.WaitCursor
                    For Each oRow As DataGridViewRow In DataGridView1.SelectedRows
                        BindingSource1.Item(oRow.Index)("Owner") = aUser
                        companyId = BindingSource1.Item(oRow.Index)("CompanyId").ToString

                        RRDATA.DataSave.SQLNonQuery(String.Format(updateString, sqlUser, companyId.Replace("'", "''")))
                        ' The second statement sets UserName on every contact whose CompanyId
                        ' matches the company, by joining Contacts to Companies.
                        RRDATA.DataSave.SQLNonQuery(String.Format(updateClientsString, sqlUser, companyId.Replace("'", "''")))

                        count += 1
                    Next
                    ' Commits the local Owner edits. The database rows were already updated one by
                    ' one inside the loop.
                    BindingSource1.EndEdit()
                    MessageBox.Show(count.ToString & " Companies and associated Clients updated")
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                Finally
                    Cursor.Current = Cursors.Default
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then soft-deletes contacts or companies in the database. The matching
    ''' rows are taken out of the local table only after all selected rows are processed.
    ''' </summary>
    Public Sub DeleteSelected()
        Dim prevId As String
        Dim prevCompId As String
        ' Rows are gathered first because removing them inside the loop would shift the
        ' BindingSource positions that oRow.Index points to.
        Dim rowsToDelete As New List(Of DataRow)
        If DataGridView1.SelectedRows.Count Then
            If DialogResult.No = MessageBox.Show("Are you sure you want to delete the selected items?", "Delete Items", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) Then
                Exit Sub
            End If
            Try
                Cursor.Current = Cursors.WaitCursor
                ' If the search table is neither Contacts nor Companies, no SQL runs and
                ' rowsToDelete stays empty.
                If String.Equals(Controller.ActiveSearch.SearchTable, "Contacts") Then

                    Dim jId As String
                    For Each oRow As DataGridViewRow In DataGridView1.SelectedRows
                        prevId = BindingSource1.Item(oRow.Index)("ContactId").ToString
                        Dim sqlId As String = prevId.Replace("'", "''")
                        ' The journal entry is created first. Its returned event id is then used
                        ' to store the contact's Descriptor as the entry's Value. CInt needs that
                        ' Descriptor to be numeric.
                        jId = Datasource.InsertJournalEntry(DataItemTypes.Contact, prevId, BindingSource1.Item(oRow.Index)("DisplayName").ToString,
                                                            BindingSource1.Item(oRow.Index)("LastName").ToString)
                        RRDATA.DataSave.SQLNonQuery(String.Format("Update Journal Set Value={0} where EventId='{1}'", CInt(BindingSource1.Item(oRow.Index)("Descriptor")), If(jId, "").Replace("'", "''")))
                        Datasource.CreateLog(rrLogcategory.Log, prevId, "Deleted", "", 1, Date.Now, "")
                        ' The contact is kept in the database with Descriptor set to 99, and only
                        ' its ItemType 0 collection rows are deleted.
                        RRDATA.DataSave.SQLNonQuery(String.Format("Update Contacts Set Descriptor=99 Where ContactId='{0}'", sqlId))
                        RRDATA.DataSave.SQLNonQuery(String.Format("Delete From Collections Where ItemType=0 AND ObjectId='{0}'", sqlId))
                        Dim dr As DataRowView = BindingSource1.Item(oRow.Index)
                        rowsToDelete.Add(dr.Row)
                    Next

                ElseIf String.Equals(Controller.ActiveSearch.SearchTable, "Companies") Then
                    For Each oRow As DataGridViewRow In DataGridView1.SelectedRows
                        prevCompId = BindingSource1.Item(oRow.Index)("CompanyId").ToString
                        Datasource.CreateLog(rrLogcategory.Company, prevCompId, "Company Deleted", "", 1, Date.Now, "")
                        Datasource.InsertJournalEntry(JournalEvents.DeletedCompany, prevCompId, "", BindingSource1.Item(oRow.Index)("CompanyName").ToString)
                        ' Companies are marked by setting Accesslist to 'X' rather than being
                        ' deleted.
                        RRDATA.DataSave.SQLNonQuery(String.Format("Update Companies Set Accesslist='X' Where CompanyId='{0}'", prevCompId.Replace("'", "''")))
                        Dim dr As DataRowView = BindingSource1.Item(oRow.Index)
                        rowsToDelete.Add(dr.Row)
                    Next
                End If

                ' DataRowCollection.Remove acts like Delete followed by AcceptChanges. The rows
                ' disappear from the local table, and a later save of that table has no pending
                ' deletes for them.
                Dim dtSave As DataTable = dsData.Tables(BindingSource1.DataMember)
                If rowsToDelete.Count > 0 Then
                    For Each row As DataRow In rowsToDelete
                        dtSave.Rows.Remove(row)
                    Next
                End If

            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            Finally
                Cursor.Current = Cursors.Default
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Opens the paging panel to 90 pixels, resets the paging counters, clears the selection and
    ''' sets the page size to 5.
    ''' </summary>
    Public Sub SelectRows()
        SplitContainer1.SplitterDistance = 90
        prevIndex = 0
        prevCount = 0
        DataGridView1.ClearSelection()
        NumericUpDown1.Value = 5
    End Sub

    ''' <summary>
    ''' Selects the next page after the current selection. For example, with rows 10 to 14 selected
    ''' and a page size of 5, endRow is 20, rows 15 to 19 are selected and row 11 is scrolled to the
    ''' top. With no selection, the first page is selected instead.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If DataGridView1.Rows.Count = 0 Then Exit Sub
        If DataGridView1.SelectedRows.Count = 0 Then
            InitSelection()
            DataGridView1.FirstDisplayedScrollingRowIndex = 0
            Exit Sub
        End If
        Dim count As Integer = DataGridView1.SelectedRows.Count

        ' Sentinel value larger than any expected row index, so the first selected row always
        ' replaces it.
        Dim startRow As Integer = 10000000

        For Each oRow As DataGridViewRow In DataGridView1.SelectedRows
            If oRow.Index < startRow Then startRow = oRow.Index
        Next
        Dim endRow As Integer = startRow + count + NumericUpDown1.Value
        ' Clamped to the row count. For example, with 20 rows and rows 15 to 19 selected, endRow
        ' becomes 20, the loop does not run and the selection is left empty.
        If endRow > DataGridView1.Rows.Count Then endRow = DataGridView1.Rows.Count
        DataGridView1.ClearSelection()
        For i As Integer = startRow + count To endRow - 1
            DataGridView1.Rows(i).Selected = True
        Next
        ' Scrolls so that four rows above the new page stay visible, where the grid allows it.
        Dim scope As Integer = startRow + count - 4
        If scope < 0 Then scope = 0
        DataGridView1.FirstDisplayedScrollingRowIndex = scope
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        ' Hides the paging panel by collapsing the splitter.
        SplitContainer1.SplitterDistance = 0
    End Sub

    ''' <summary>
    ''' Selects the page that comes before the earliest selected row. For example, with startRow 15
    ''' and a page size of 5, rows 10 to 14 are selected and row 6 is scrolled to the top.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If DataGridView1.Rows.Count = 0 Then Exit Sub
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        Dim startRow As Integer = 10000000

        For Each oRow As DataGridViewRow In DataGridView1.SelectedRows
            If oRow.Index < startRow Then startRow = oRow.Index
        Next

        DataGridView1.ClearSelection()

        ' Near the top, every row above startRow is selected. For example, startRow 4 with a page
        ' size of 5 selects rows 0 to 3, and startRow 6 selects rows 0 to 5. With startRow 0
        ' nothing is selected.
        If startRow - 1 <= NumericUpDown1.Value Then
            For i As Integer = 0 To startRow - 1
                If i >= 0 Then DataGridView1.Rows(i).Selected = True
            Next
            DataGridView1.FirstDisplayedScrollingRowIndex = 0
            Exit Sub
        End If

        Dim prevStart As Integer = startRow - NumericUpDown1.Value

        For i As Integer = prevStart To prevStart + NumericUpDown1.Value - 1
            If i >= 0 Then DataGridView1.Rows(i).Selected = True
        Next
        Dim scope As Integer = prevStart - 4
        If scope < 0 Then scope = 0
        DataGridView1.FirstDisplayedScrollingRowIndex = scope

    End Sub

    ''' <summary>
    ''' Sets ImportKey on the selected rows in the binding source only. It does not save. The
    ''' 30-character limit is stated in the prompt but not checked here, and cancelling the InputBox
    ''' returns an empty string, which ends the method.
    ''' </summary>
    Private Sub SetImportKeyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetImportKeyToolStripMenuItem.Click,
        SetImportKeyToolStripMenuItem1.Click
        If DataGridView1.Rows.Count = 0 Then Exit Sub
        If BindingSource1.DataMember <> "Contacts" Then Exit Sub
        Dim newIkey As String = InputBox("Input value to be set in ImportKey - max of 30 characters")
        If String.IsNullOrEmpty(newIkey) Then Exit Sub
        For Each oRow As DataGridViewRow In DataGridView1.SelectedRows
            BindingSource1.Item(oRow.Index)("ImportKey") = newIkey
        Next
        BindingSource1.EndEdit()
        MessageBox.Show("ImportKey value set - close tab and Save changes")
    End Sub

    ''' <summary>
    ''' Selects the first page of rows. If the page size is larger than the row count, it is lowered
    ''' to the row count, and a page size of 0 leaves the selection unchanged.
    ''' </summary>
    Private Sub InitSelection()
        If NumericUpDown1.Value > 0 Then
            DataGridView1.ClearSelection()
            If NumericUpDown1.Value > DataGridView1.Rows.Count Then NumericUpDown1.Value = DataGridView1.Rows.Count

            For i As Integer = 0 To NumericUpDown1.Value - 1
                DataGridView1.Rows(i).Selected = True
            Next
        End If
    End Sub

    ''' <summary>
    ''' Works only for selected Contacts. The dialog supplies a subject and optional log data. The
    ''' data is saved once, and its id is shared by every log row created below.
    ''' </summary>
    Public Sub BulkLogs()
        If DataGridView1.SelectedRows.Count <> 0 AndAlso String.Equals(BindingSource1.DataMember, "Contacts") Then
            Dim logControl As LogItemBasic = New LogItemBasic
            ' When LogItems has no LogDataId column, the data panel is disabled, and the same
            ' check below stops any log data from being saved.
            If dsData.Tables("LogItems").Columns.Contains("LogDataId") = False Then logControl.DisableDataPanel()
            If logControl.ShowDialog = DialogResult.Cancel Then logControl.Dispose() : Exit Sub
            Dim logMessage As String = logControl.Subject
            Dim logData As String = logControl.LogData
            logControl.Dispose()
            Dim logDataId As String = String.Empty
            If dsData.Tables("LogItems").Columns.Contains("LogDataId") And Not String.IsNullOrEmpty(logData) Then logDataId = Datasource.SaveDirect(logData)
            Dim contactId As String
            Dim newRow As DataRow
            For Each oRow As DataGridViewRow In DataGridView1.SelectedRows
                contactId = BindingSource1.Item(oRow.Index)("ContactId").ToString
                ' Each contact gets a new log record with its id, the shared subject and icon 1.
                ' LogItems is saved once after the loop.
                newRow = Datasource.CreateLogRecord()
                newRow("ItemId") = contactId
                newRow("Subject") = logMessage
                newRow("Icon") = 1
                If Not String.IsNullOrEmpty(logDataId) Then
                    newRow("HasLogData") = True
                    newRow("LogDataId") = logDataId
                End If
            Next
            Datasource.SaveTable("LogItems")
            MessageBox.Show("Bulk logs created")
        End If
    End Sub


End Class
