' Adds export and row-marking actions to the search results form, working on the form's shared
' dsData set and the grid bound through BindingSource1. ExportToXML fills dsData with records
' related to the active search's rows, calls GetLogData for log detail, writes the set as XML and
' then clears the tables it filled. ExportOutlookCSV writes the selected grid rows as
' comma-separated lines, and ExportCallList queues them as HotLists rows in memory. The menu
' handlers set Check1, Check2 or StarRating on selected rows, and the candidate handlers also
' record Check1 decisions in candidateStatus keyed by the row's first column.
Imports System.Text
Imports System.IO
Imports System.Web.UI
Imports System.Collections.Generic
Imports DevExpress.Utils.Win.Hook
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports System.ComponentModel

Partial Public Class SearchResults2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only when the user record's AllowExport field is true. Each search kind first empties
    ''' the dsData tables of the other kinds, so the file holds this kind's rows plus what the loop
    ''' merges in. If the save dialog is cancelled nothing is written, but the cleanup and the
    ''' JournalExport call below still run.
    ''' </summary>
    Public Sub ExportToXML(ByVal logText As Object)
        ' Don't export unless specifically told to
        If Not CType(RSObjectModel.Application.Factory.GetUserRecord(), DataRow)("AllowExport") Then
            MessageBox.Show("You do not have permission to export contacts")
            Return
        End If

        ' The Return at the null check below is inside the Try, so the Finally still restores the
        ' default cursor.
        Cursor.Current = Cursors.WaitCursor
        Try
            If Controller.ActiveSearch Is Nothing Then
                Return
            End If

            ' Transfer contacts
            Select Case Controller.ActiveSearch.SearchFor
                ' Only contact rows whose column 1 equals 1 are followed up here; the Candidates
                ' branch uses the same table with the value 2. Each Merge adds the fetched rows to
                ' the dsData table of the same name, matching existing rows by primary key where
                ' the table has one.
                Case "Clients"
                    dsData.Tables("Vacancies").Clear()
                    dsData.Tables("Companies").Clear()
                    dsData.Tables("Addresses").Clear()
                    Dim dRow As DataRow
                    For Each dRow In Datasource.ContactsTable.Rows
                        ' A deleted row's current values cannot be read, so such rows are skipped
                        ' before any column is touched.
                        If dRow.RowState = DataRowState.Deleted Or dRow.RowState = DataRowState.Detached Then Continue For
                        If dRow.Item(1) = 1 Then
                            ' The filter is built per row from column 0: an id of C17 gives
                            ' "ContactId = 'C17' AND (Type = 3 or Type = 4)".
                            dsData.Merge(RRdata.DataServer.SelectFromTable("DiaryTable", String.Format("ContactId = '{0}' AND (Type = 3 or Type = 4)", dRow.Item(0))))
                            dsData.Merge(RRdata.DataServer.SelectFromTable("LogItems", String.Format("ItemId = '{0}'", dRow.Item(0))))
                            dsData.Merge(RRdata.DataServer.SelectFromTable("Attachments", String.Format("Id = '{0}'", dRow.Item(0))))
                        End If
                    Next

                Case "Candidates"
                    dsData.Tables("Vacancies").Clear()
                    dsData.Tables("Companies").Clear()
                    dsData.Tables("Addresses").Clear()
                    Dim dRow As DataRow
                    For Each dRow In Datasource.ContactsTable.Rows
                        If dRow.RowState = DataRowState.Deleted Or dRow.RowState = DataRowState.Detached Then Continue For
                        If dRow.Item(1) = 2 Then
                            dsData.Merge(RRdata.DataServer.SelectFromTable("Candidates", String.Format("ContactId = '{0}'", dRow.Item(0))))
                            dsData.Merge(RRdata.DataServer.SelectFromTable("LogItems", String.Format("ItemId = '{0}'", dRow.Item(0))))
                            dsData.Merge(RRdata.DataServer.SelectFromTable("Attachments", String.Format("Id = '{0}'", dRow.Item(0))))
                        End If
                    Next

                ' Companies is not cleared because the companies themselves are the export.
                ' Addresses is emptied here and then refilled for each company by the loop.
                Case "Companies"
                    dsData.Tables("Contacts").Clear()

                    dsData.Tables("Vacancies").Clear()
                    dsData.Tables("Addresses").Clear()

                    Dim dRow As DataRow
                    For Each dRow In Datasource.CompaniesTable.Rows
                        If dRow.RowState = DataRowState.Deleted Or dRow.RowState = DataRowState.Detached Then Continue For
                        dsData.Merge(RRdata.DataServer.SelectFromTable("LogItems", String.Format("ItemId = '{0}'", dRow.Item(0))))
                        ' Only this filter trims the id, so padded key values still match the
                        ' address rows.
                        dsData.Merge(RRdata.DataServer.SelectFromTable("Addresses", String.Format("ContactId = '{0}'", dRow.Item(0).ToString.Trim)))
                        dsData.Merge(RRdata.DataServer.SelectFromTable("Attachments", String.Format("Id = '{0}'", dRow.Item(0))))
                    Next

                ' Vacancies keeps its own table and adds only log items and attachments for each
                ' vacancy.
                Case "Vacancies"
                    dsData.Tables("Contacts").Clear()
                    dsData.Tables("Companies").Clear()
                    dsData.Tables("Addresses").Clear()

                    Dim dRow As DataRow
                    For Each dRow In Datasource.VacanciesTable.Rows
                        If dRow.RowState = DataRowState.Deleted Or dRow.RowState = DataRowState.Detached Then Continue For
                        dsData.Merge(RRdata.DataServer.SelectFromTable("LogItems", String.Format("ItemId = '{0}'", dRow.Item(0))))
                        dsData.Merge(RRdata.DataServer.SelectFromTable("Attachments", String.Format("Id = '{0}'", dRow.Item(0))))
                    Next
            End Select

            ' Log detail is fetched only when some branch merged at least one LogItems row.
            If dsData.Tables("LogItems").Rows.Count > 0 Then GetLogData()

            SaveFileDialog1.InitialDirectory = RRdata.sMyDocs
            SaveFileDialog1.Filter = "xml files (*.xml)|*.xml|All files (*.*)|*.*"
            SaveFileDialog1.RestoreDirectory = True
            SaveFileDialog1.Title = "Export Data"
            SaveFileDialog1.AddExtension = True

            Dim saveTo As String
            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                saveTo = SaveFileDialog1.FileName
            Else
                saveTo = Nothing
            End If
            SaveFileDialog1.Dispose()

            If saveTo IsNot Nothing Then
                ' IgnoreSchema writes data elements only, with no inline XSD, so whatever reads
                ' the file needs its own schema.
                dsData.WriteXml(saveTo, XmlWriteMode.IgnoreSchema)
            End If

            ' Clears the tables this export filled, by search kind and then the shared log and
            ' address tables. The search's own table and the tables emptied at the start stay as
            ' they are.
            Select Case Controller.ActiveSearch.SearchFor
                Case "Clients"
                    dsData.Tables("DiaryTable").Clear()
                Case "Candidates"
                    dsData.Tables("Candidates").Clear()
            End Select
            dsData.Tables("LogItems").Clear()
            dsData.Tables("LogDataIndex").Clear()
            dsData.Tables("LogData").Clear()
            dsData.Tables("Addresses").Clear()

            JournalExport("Export to XML file")

        Catch exc As System.Exception
            ' Any failure, including a failed fetch or write, is shown with the full exception
            ' text.
            MessageBox.Show("Export Data " & exc.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Handles two layouts of LogItems. If it has a LogDataId column, each item flagged HasLogData
    ''' fetches its one LogData row directly. Otherwise the links come through LogDataIndex, which
    ''' maps LogItemId to LogDataId.
    ''' </summary>
    Private Sub GetLogData()
        If dsData.Tables("LogItems").Columns.Contains("LogDataId") Then
            For Each dRow As DataRow In dsData.Tables("LogItems").Rows
                ' HasLogData must be non-null; a DBNull here makes CBool throw, and ExportToXML's
                ' handler reports it.
                If CBool(dRow("HasLogData")) Then
                    dsData.Merge(RRdata.DataServer.SQLQuery(String.Format("Select * from LogData Where LogDataId = '{0}'", dRow.Item("LogDataId").ToString.Replace("'", "''"))))
                End If
            Next
        Else
            ' Clone copies the schema with no rows, so tempTab is an empty buffer for one item's
            ' index rows at a time.
            Dim tempTab As DataTable = dsData.Tables("LogDataIndex").Clone
            For Each dRow As DataRow In dsData.Tables("LogItems").Rows
                tempTab.Merge(RRdata.DataServer.SelectFromTable("LogDataIndex", String.Format("LogItemId = '{0}'", dRow.Item(0))))
                dsData.Tables("LogDataIndex").Merge(tempTab)
                For Each dr As DataRow In tempTab.Rows
                    dsData.Merge(RRdata.DataServer.SelectFromTable("LogData", String.Format("LogDataId = '{0}'", dr.Item("LogDataId"))))
                Next
                ' Emptied after each item so the inner loop on the next pass sees only that item's
                ' index rows, not every earlier one again.
                tempTab.Clear()
            Next
            tempTab.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Writes a header and then one line of 13 fields for each selected grid row. Values are not
    ''' quoted, so commas inside them become spaces to keep the field count: "Smith, Jones" is
    ''' written as "Smith  Jones". County goes under the Business State heading.
    ''' </summary>
    Public Sub ExportOutlookCSV(ByVal logText As String)     ' Select Contact VW for export to Outlook
        Dim dFormat = "FirstName,LastName,Company,Job Title, Business Street,Business Street2,Business Street3,Business City,Business State,Business PostalCode,E-mail,Business Phone,Mobile Phone"

        Try
            ' Checks run in order: a selection, then the Contacts data member, then the
            ' AllowExport permission.
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

            If BindingSource1.DataMember <> "Contacts" Then
                MessageBox.Show("You can only export Clients or Candidates")
                Return
            End If

            ' Don't export unless specifically told to
            If Not CType(RSObjectModel.Application.Factory.GetUserRecord(), DataRow)("AllowExport") Then
                MessageBox.Show("You do not have permission to export contacts")
                Return
            End If

            Dim aRow As DataRowView
            Dim sb As New StringBuilder

            ' A Nothing result ends the export before any file is created.
            Dim saveTo As String = GetFile()

            If saveTo Is Nothing Then
                Exit Sub
            End If
            Dim swOutlook As New StreamWriter(saveTo)
            swOutlook.WriteLine(dFormat)
            For Each dr As DataGridViewRow In DataGridView1.SelectedRows()
                ' The grid row's Index is used as a position in BindingSource1, which relies on
                ' the grid showing the binding source's items in the same order.
                aRow = CType(BindingSource1.Item(dr.Index), System.Data.DataRowView)
                sb.Length = 0

                sb.Append(aRow("FirstName").ToString.Trim.Replace(",", " ") & ",")
                sb.Append(aRow("LastName").ToString.Trim.Replace(",", " ") & ",")
                sb.Append(aRow("Company").ToString.Trim.Replace(",", " ") & ",")
                sb.Append(aRow("JobTitle").ToString.Trim.Replace(",", " ") & ",")
                sb.Append(aRow("Address1").ToString.Trim.Replace(",", " ") & ",")
                sb.Append(aRow("Address2").ToString.Trim.Replace(",", " ") & ",")
                sb.Append(aRow("Address3").ToString.Trim.Replace(",", " ") & ",")
                sb.Append(aRow("City").ToString.Trim.Replace(",", " ") & ",")
                sb.Append(aRow("County").ToString.Trim.Replace(",", " ") & ",")
                sb.Append(aRow("Postcode").ToString.Trim.Replace(",", " ") & ",")
                sb.Append(aRow("Email").ToString.Trim.Replace(",", " ") & ",")
                sb.Append(aRow("WorkTel").ToString.Trim.Replace(",", " ") & ",")
                ' The last field is not trimmed, unlike the twelve before it.
                sb.Append(aRow("MobileTel").ToString.Replace(",", " "))

                swOutlook.WriteLine(sb.ToString)
            Next
            swOutlook.Flush()
            swOutlook.Close()

            ' The journal entry is written before MailListFinish is called with the caller's
            ' logText.
            JournalExport("Export to Outlook CSV")     ' Save export info to the log

            MailListFinish(logText)

            ' Leave export file
            MessageBox.Show("Contacts exported to " & SaveFileDialog1.FileName)
        Catch exc As Exception
            MessageBox.Show("Export to Outlook CSV " & exc.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds one HotLists row to dsData for each selected grid row, with a new string key, the bound
    ''' item's first column, the login name, the user id, type 2 and a blank description. The rows
    ''' exist only in dsData until saved, as the closing message tells the user. Nothing is done
    ''' without an active search or a selection.
    ''' </summary>
    Public Sub ExportCallList()
        If Controller.ActiveSearch IsNot Nothing Then
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            Dim newRow As DataRow
            Dim cnt As Integer = 0
            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                ' Add to database
                newRow = dsData.Tables("HotLists").NewRow
                newRow(0) = CType(RSObjectModel.Application.Factory, Factory).GetStringKey
                newRow(1) = BindingSource1(row.Index)(0)
                newRow(2) = RSObjectModel.Application.LoginName
                newRow(3) = RRdata.userId
                newRow(4) = 2                ' For now, callList only is a type 2
                newRow(5) = ""               ' Description
                dsData.Tables("HotLists").Rows.Add(newRow)
                cnt += 1
            Next
            MessageBox.Show(cnt.ToString & " Contacts sent to Call List - Save changes on tab close to keep the list")

        End If
    End Sub
#Region "Process Candidate Applications"
    ' The selected rows' bound items, taken before any is marked: each mark re-sorts the list
    ' (sorted by Check1), so a row index read after a mark may point at another item.
    Private Function SelectedItems() As List(Of DataRowView)
        ' ToList reads every index now; a lazily evaluated query would read them during the
        ' marking loop, after the list had re-sorted.
        Return DataGridView1.SelectedRows.Cast(Of DataGridViewRow).Select(Function(rw) CType(BindingSource1.Item(rw.Index), DataRowView)).ToList()
    End Function

    ' Accepted
    Public Sub CandidateAcceptedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CandidateAcceptedToolStripMenuItem.Click
        ' Marks each selected candidate as accepted in Check1 and sets its candidateStatus entry
        ' to True, replacing any earlier decision for the same key. EndEdit commits the pending
        ' edit on the current item, and Refresh repaints the grid.
        If Controller.ActiveSearch Is Nothing Then Exit Sub
        If DataGridView1.SelectedRows.Count = 0 Or Controller.ActiveSearch.SearchFor <> "Candidates" Then Exit Sub
        For Each drv As DataRowView In SelectedItems()
            drv("Check1") = True
            If candidateStatus.ContainsKey(drv(0)) Then
                candidateStatus.Item(drv(0)) = True
            Else
                candidateStatus.Add(drv(0), True)
            End If
        Next
        BindingSource1.EndEdit()
        DataGridView1.Refresh()
    End Sub

    ' Rejected
    Public Sub CandidateRejectedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CandidateRejectedToolStripMenuItem.Click
        ' Same as the accepted handler, but stores False in both Check1 and candidateStatus.
        If Controller.ActiveSearch Is Nothing Then Exit Sub
        If DataGridView1.SelectedRows.Count = 0 Or Controller.ActiveSearch.SearchFor <> "Candidates" Then Exit Sub
        For Each drv As DataRowView In SelectedItems()
            drv("Check1") = False
            If candidateStatus.ContainsKey(drv(0)) Then
                candidateStatus.Item(drv(0)) = False
            Else
                candidateStatus.Add(drv(0), False)
            End If
        Next
        BindingSource1.EndEdit()
        DataGridView1.Refresh()

    End Sub

    ' Put on hold
    Public Sub CandidateOnHoldToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CandidateOnHoldToolStripMenuItem.Click
        ' On hold is the third state: Check1 becomes DBNull and the key leaves candidateStatus.
        ' The dictionary therefore holds only accepted or rejected decisions, and a missing key
        ' means on hold or undecided.
        If Controller.ActiveSearch Is Nothing Then Exit Sub
        If DataGridView1.SelectedRows.Count = 0 Or Controller.ActiveSearch.SearchFor <> "Candidates" Then Exit Sub
        For Each drv As DataRowView In SelectedItems()
            drv("Check1") = DBNull.Value
            If candidateStatus.ContainsKey(drv(0)) Then
                candidateStatus.Remove(drv(0))
            End If
        Next
        BindingSource1.EndEdit()
        DataGridView1.Refresh()
    End Sub

    ''' <summary>
    ''' Turns status markers on and loads dvStatus from the client status menu source, then repaints
    ''' so the grid picks up both values.
    ''' </summary>
    Private Sub OnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnToolStripMenuItem.Click
        statusMarkers = True
        dvStatus = RRdata.menuSource.ClientStatus()
        DataGridView1.Refresh()
    End Sub

    ''' <summary>
    ''' Clears both the flag and dvStatus, so nothing keeps the earlier status view.
    ''' </summary>
    Private Sub OffToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OffToolStripMenuItem.Click
        statusMarkers = False
        dvStatus = Nothing
        DataGridView1.Refresh()
    End Sub

    ''' <summary>
    ''' Sorting Check1 descending puts accepted rows before rejected ones. Any exception from
    ''' setting the sort is discarded, leaving the current order in place.
    ''' </summary>
    Public Sub SortByAcceptedRejectedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SortByAcceptedRejectedToolStripMenuItem.Click
        Try
            If Controller.ActiveSearch Is Nothing Then Exit Sub
            BindingSource1.Sort = "Check1 DESC"
        Catch exc As Exception

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' For contact rows whose IsHomeAddress is true, blanks Company and JobTitle. Rows with a null
    ''' flag are skipped, and the method does nothing when the column is absent.
    ''' </summary>
    Public Sub ClearCompanyInfo()
        If BindingSource1.DataMember <> "Contacts" Then Exit Sub        ' Can only clear contact company info
        If Not Datasource.ContactsTable.Columns.Contains("IsHomeAddress") Then Exit Sub
        For Each dr As DataRowView In BindingSource1
            If dr.Row.IsNull("IsHomeAddress") Then Continue For
            If CBool(dr.Item("IsHomeAddress")) Then
                dr.Item("Company") = ""
                dr.Item("JobTitle") = ""
                dr.EndEdit()
                ' AcceptChanges marks the blanked values as original, so the row is not reported
                ' as modified and the blanks are not treated as edits to save.
                dr.Row.AcceptChanges()
            End If
        Next
    End Sub

    ' Show URL for selected row
    Private Sub ShowURLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowURLToolStripMenuItem.Click, ShowURLToolStripMenuItem1.Click
        ' Uses only the first selected row, and skips it when WebSite is empty.
        Try

            If Controller.ActiveSearch Is Nothing Then Exit Sub
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

            Dim rowIndex As Integer = DataGridView1.SelectedRows(0).Index
            If BindingSource1.Item(rowIndex)("WebSite").ToString = "" Then Exit Sub
            Dim webForm As New Browser
            webForm.Page(BindingSource1.Item(rowIndex)("WebSite").ToString())
            ' The browser opens modally and is disposed once the user closes it.
            webForm.ShowDialog()
            webForm.Dispose()
        Catch exc As Exception
            MessageBox.Show(exc.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets Check1 on each selected item in memory and also updates the Contacts table at once,
    ''' doubling any quote in the id: an id of AB'1 becomes 'AB''1' in the WHERE clause.
    ''' candidateStatus is not touched here.
    ''' </summary>
    Private Sub SetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Controller.ActiveSearch Is Nothing Then Exit Sub
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        For Each rw As DataGridViewRow In DataGridView1.SelectedRows
            BindingSource1.Item(rw.Index)("Check1") = True
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery( _
                String.Format("Update Contacts Set Check1 = 'True' Where ContactId = '{0}'", Convert.ToString(BindingSource1.Item(rw.Index)(0)).Replace("'", "''")))
        Next
        RSObjectModel.Application.ShowStatus(Me, "Check1 set for selected contacts")
        BindingSource1.EndEdit()
        DataGridView1.Refresh()
    End Sub

    ''' <summary>
    ''' Mirror of the Check1 set handler, writing False both in memory and in the database.
    ''' </summary>
    Private Sub UnSetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Controller.ActiveSearch Is Nothing Then Exit Sub
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        For Each rw As DataGridViewRow In DataGridView1.SelectedRows
            BindingSource1.Item(rw.Index)("Check1") = False
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery( _
                String.Format("Update Contacts Set Check1 = 'False' Where ContactId = '{0}'", Convert.ToString(BindingSource1.Item(rw.Index)(0)).Replace("'", "''")))
        Next
        RSObjectModel.Application.ShowStatus(Me, "Check1 unset for selected contacts")
        BindingSource1.EndEdit()
        DataGridView1.Refresh()
    End Sub

    ''' <summary>
    ''' Same pattern as the Check1 handlers, applied to the Check2 column.
    ''' </summary>
    Private Sub SetToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Controller.ActiveSearch Is Nothing Then Exit Sub
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        For Each rw As DataGridViewRow In DataGridView1.SelectedRows
            BindingSource1.Item(rw.Index)("Check2") = True
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery( _
                String.Format("Update Contacts Set Check2 = 'True' Where ContactId = '{0}'", Convert.ToString(BindingSource1.Item(rw.Index)(0)).Replace("'", "''")))
        Next
        RSObjectModel.Application.ShowStatus(Me, "Check2 set for selected contacts")
        BindingSource1.EndEdit()
        DataGridView1.Refresh()
    End Sub

    ''' <summary>
    ''' Clears Check2 for the selected rows in memory and in the database.
    ''' </summary>
    Private Sub UnsetToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Controller.ActiveSearch Is Nothing Then Exit Sub
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        For Each rw As DataGridViewRow In DataGridView1.SelectedRows
            BindingSource1.Item(rw.Index)("Check2") = False
            RSObjectModel.Application.DataService.Datasave.SQLNonQuery( _
                String.Format("Update Contacts Set Check2 = 'False' Where ContactId = '{0}'", Convert.ToString(BindingSource1.Item(rw.Index)(0)).Replace("'", "''")))
        Next
        RSObjectModel.Application.ShowStatus(Me, "Check2 unset for selected contacts")
        BindingSource1.EndEdit()
        DataGridView1.Refresh()
    End Sub

    ''' <summary>
    ''' GetStarRating returns the chosen rating as text, and an empty or Nothing result cancels.
    ''' CInt converts it before use, so non-numeric text throws into the handler below. The number
    ''' goes into the SQL unquoted: "4" gives "Update Contacts Set StarRating = 4 Where ContactId =
    ''' 'C17'".
    ''' </summary>
    Public Sub SetSelectedWithSpecifiedStarsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetSelectedWithSpecifiedStarsToolStripMenuItem.Click, SetSelectedContactsWithStarRatingToolStripMenuItem.Click
        Try
            If Controller.ActiveSearch Is Nothing Then Exit Sub
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            Dim rating As String = GetStarRating()

            If String.IsNullOrEmpty(rating) Then Exit Sub
            Cursor.Current = Cursors.WaitCursor
            For Each rw As DataGridViewRow In DataGridView1.SelectedRows
                BindingSource1.Item(rw.Index)("StarRating") = CInt(rating)
                RSObjectModel.Application.DataService.Datasave.SQLNonQuery( _
                    String.Format("Update Contacts Set StarRating = {0} Where ContactId = '{1}'", CInt(rating), Convert.ToString(BindingSource1.Item(rw.Index)(0)).Replace("'", "''")))
            Next
            BindingSource1.EndEdit()
            RSObjectModel.Application.ShowStatus(Me, "Star rating set for selected contacts")

        Catch exc As Exception
            MessageBox.Show(exc.ToString)
        Finally
            ' Restores the cursor on every path after the wait cursor is set, including when the
            ' conversion or update fails.
            Cursor.Current = Cursors.Default
        End Try
    End Sub
End Class
