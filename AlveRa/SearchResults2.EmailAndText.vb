' Handles actions on the rows selected in the search results grid: it fills an e-mailer form with
' recipients, builds a list of normalised mobile numbers for a text message, opens a call-back
' dialog, and turns company or vacancy results into their related contacts. Each action reads row
' values through BindingSource1 using the grid row's index, so grid rows and binding source items
' must stay in the same order. The e-mail and text paths skip rows based on user settings and
' per-row flags before adding anything. The company and vacancy paths fill a clone of the contacts
' table and merge it into the shared contacts table only when it has rows. They then switch the
' binding source to "Contacts" and rebuild its columns.
Imports System.Text

Partial Public Class SearchResults2
    Inherits Form

    ''' <summary>
    ''' Does nothing unless the grid shows contacts, the contacts table and binding source are
    ''' non-empty, and rows are selected. For a non-administrator, the selection count is first
    ''' checked against a limit chosen by the user's AllowBulkEmail flag. Each selected row that
    ''' passes the skip rules is then added as a recipient on the e-mailer form.
    ''' </summary>
    Public Sub EmailSelected()
        Dim recCount As Integer
        Dim newMail As Emailer2
        Dim dr As DataRowView
        If (BindingSource1.DataMember = "Contacts") = True Then
            If (Datasource.ContactsTable.Rows.Count <> 0) = True Then
                If (BindingSource1.Count <> 0) = True Then
                    If (DataGridView1.SelectedRows.Count <> 0) = True Then
                        Dim r As DataRow
                        Try
                            recCount = DataGridView1.SelectedRows.Count
                            ' Administrators skip the limit checks, and so does everyone when the
                            ' users table has no AllowBulkEmail column.
                            If CType(RSObjectModel.Application.Settings, Settings).IsAdministrator() = False Then
                                If RRdata.dtUsers.Columns.Contains("AllowBulkEmail") = True Then
                                    ' The current user is looked up by primary key. A null
                                    ' AllowBulkEmail is stored back as False so the comparisons
                                    ' below always see a Boolean.
                                    r = RRdata.dtUsers.Rows.Find(RRdata.userId)
                                    If r.IsNull("AllowBulkEmail") Then
                                        r("AllowBulkEmail") = False
                                        r.EndEdit()
                                    End If
                                    ' Example: with EmailBasicLimit 20 and BulkEmailLimit 500,
                                    ' selecting 30 rows is refused for a user without bulk rights
                                    ' and allowed for one with it. Selecting 600 is refused for
                                    ' both.
                                    If (recCount > CType(RSObjectModel.Application.Settings, Settings).EmailBasicLimit) And Not r("AllowBulkEmail") Then
                                        MessageBox.Show("You do not have permission to send more than " & CType(RSObjectModel.Application.Settings, Settings).EmailBasicLimit.ToString & " emails at once - refer to Admin", "E-Mail Contacts")
                                        Exit Sub
                                    ElseIf (recCount > CType(RSObjectModel.Application.Settings, Settings).BulkEmailLimit) And r("AllowBulkEmail") Then
                                        MessageBox.Show("You do not have permission to send more than " & CType(RSObjectModel.Application.Settings, Settings).BulkEmailLimit.ToString & " emails at once - refer to Admin")
                                        Exit Sub
                                    End If
                                End If
                            End If
                            ' The form is opened before any recipient is added. If a later row
                            ' throws, the recipients already added stay on the open form and the
                            ' error is shown.
                            newMail = CType(RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer"), Emailer2)
                            newMail.CreateCallBacks = Controller.CreateCallBacks
                            newMail.IsMailShot = True
                            newMail.SearchMailObj = Me
                            newMail.IsGDPR = False
                            Cursor.Current = Cursors.WaitCursor
                            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                                ' Rows with a blank address, or one containing "?" or "!", are
                                ' skipped without a message.
                                If String.IsNullOrEmpty(BindingSource1.Item(row.Index)("Email").ToString.Trim) = False Then
                                    If (BindingSource1.Item(row.Index)("Email").ToString.Contains("?") Or BindingSource1.Item(row.Index)("Email").ToString.Contains("!")) = False Then
                                        dr = CType(BindingSource1.Item(row.Index), DataRowView)
                                        ' Nulls in these three columns are written back to the
                                        ' bound row as defaults so the date and Boolean tests
                                        ' below do not meet DBNull. This edits the row even when
                                        ' the row is skipped afterwards.
                                        If dr.Row.IsNull("Newsletter") Then
                                            dr("Newsletter") = False
                                            dr.EndEdit()
                                        End If
                                        If dr.Row.IsNull("AgreedToEMail") Then
                                            dr("AgreedToEMail") = False
                                            dr.EndEdit()
                                        End If
                                        If dr.Row.IsNull("LastMailShot") Then
                                            'Default set to some years ago
                                            dr("LastMailShot") = historicDate
                                            dr.EndEdit()
                                        End If
                                        ' When emailCheck is set, a contact mailed on or after
                                        ' today minus BulkEMailRuleDays is skipped. Example: with
                                        ' 30 days, a LastMailShot 10 days ago is skipped and one
                                        ' 31 days ago is kept. A null LastMailShot was set to
                                        ' historicDate above, so that row is kept.
                                        If emailCheck = True Then
                                            If CDate(BindingSource1.Item(row.Index)("LastMailShot")) >= Date.Today.Date.AddDays(-CType(RSObjectModel.Application.Settings, Settings).BulkEMailRuleDays) Then
                                                Continue For
                                            End If
                                        End If
                                        If newsletterCheck = True Then
                                            ' Contacts in ignoreNewsletterList bypass the
                                            ' newsletter test; every other contact needs
                                            ' Newsletter true to be kept.
                                            If ignoreNewsletterList.Contains(BindingSource1.Item(row.Index)("ContactId")) = True Then
                                                'Skip
                                            ElseIf Not BindingSource1.Item(row.Index)("Newsletter") Then
                                                Continue For
                                            End If
                                        End If
                                        ' When EmailOwnContactsOnly is on, non-managers only reach
                                        ' contacts whose Username equals the login name, compared
                                        ' in lower case.
                                        If CType(RSObjectModel.Application.Settings, Settings).EmailOwnContactsOnly And CType(RSObjectModel.Application.Settings, Settings).IsManager() = False Then
                                            If BindingSource1.Item(row.Index)("Username").ToString.ToLower <> RSObjectModel.Application.LoginName.ToLower Then
                                                Continue For
                                            End If
                                        End If
                                        ' With IsCore set, a contact is added only if
                                        ' AgreedToEMail is true.
                                        If IsCore Then
                                            If CBool(BindingSource1.Item(row.Index)("AgreedToEMail")) = False Then
                                                Continue For
                                            End If
                                        End If
                                        ' The second argument is read by column position 1, not by
                                        ' name, so it depends on the column order of the contacts
                                        ' table.
                                        newMail.Recipient(BindingSource1.Item(row.Index)("ContactId").ToString, CInt(BindingSource1.Item(row.Index)(1)), BindingSource1.Item(row.Index)("DisplayName").ToString, BindingSource1.Item(row.Index)("Email").ToString)
                                    End If
                                End If
                            Next
                            ' Commits the default values written into the rows above.
                            BindingSource1.EndEdit()
                            DataGridView1.Refresh()
                        Catch ex As Exception
                            MessageBox.Show("Error in emailing " & ex.ToString)
                        Finally
                            Cursor.Current = Cursors.Default
                        End Try
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' If SMSManagerOnly is set, only managers can continue. Each selected contact with a usable
    ''' mobile is collected, the user writes the message in QuickText, and then each collected
    ''' contact gets a log entry and a new LastUpdate.
    ''' </summary>
    Public Sub TextSelected()
        Dim smsList As ArrayList
        Dim counter As Integer
        Dim txtBuilder As StringBuilder
        Dim formText As QuickText
        Dim resultText As String
        Dim messageText As String
        If (BindingSource1.DataMember = "Contacts") = True Then
            If (DataGridView1.SelectedRows.Count <> 0) = True Then
                If CType(RSObjectModel.Application.Settings, Settings).SMSManagerOnly = True Then
                    If Not CType(RSObjectModel.Application.Settings, Settings).IsManager() Then
                        MessageBox.Show("You must be a Manager to send SMS texts.")
                        Exit Sub
                    End If
                End If
                Try
                    smsList = New ArrayList
                    counter = 0
                    txtBuilder = New StringBuilder
                    ' A row whose number fails normalisation goes into neither the number string
                    ' nor smsList, so counter and smsList.Count stay equal.
                    For Each row As DataGridViewRow In DataGridView1.SelectedRows
                        If String.IsNullOrEmpty(BindingSource1.Item(row.Index)("MobileTel").ToString.Trim) = False Then
                            resultText = MobileTelConditioning(BindingSource1.Item(row.Index)("MobileTel").ToString)
                            If resultText IsNot Nothing Then
                                txtBuilder.Append(resultText)
                                ' When RRdata.SMS is set, each entry becomes
                                ' number|DisplayName|FirstName, with apostrophes in the display
                                ' name and commas or pipes in either name turned into
                                ' underscores. Entries are separated by commas.
                                If RRdata.SMS IsNot Nothing Then
                                    txtBuilder.Append("|" & BindingSource1.Item(row.Index)("DisplayName").ToString.Replace("'", "_").Replace(",", "_").Replace("|", "_"))
                                    txtBuilder.Append("|" & BindingSource1.Item(row.Index)("FirstName").ToString.Replace(",", "_").Replace("|", "_"))
                                End If
                                txtBuilder.Append(",")
                                smsList.Add(BindingSource1.Item(row.Index)(0))
                                counter += 1
                            End If
                        End If
                    Next
                    ' If no usable numbers were found, the method ends without a message.
                    If counter = 0 Then Exit Sub
                    ' After the loop the string always ends with a comma, so dropping one
                    ' character gives, for example, "447700900123,447700900124".
                    txtBuilder.Length -= 1
                    ' Only more than 50 recipients asks for confirmation; exactly 50 goes straight
                    ' on.
                    If counter > 50 Then
                        If MessageBox.Show("There are " & counter.ToString & " texts to be sent - Continue ?", "SMS Text Service", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                            Exit Sub
                        End If
                    End If

                    ' QuickText receives the whole recipient string. Cancelling ends the method
                    ' before anything is logged or updated.
                    formText = New QuickText(txtBuilder.ToString)
                    If formText.ShowDialog() = DialogResult.Cancel Then
                        formText.Dispose()
                        Exit Sub
                    Else
                        messageText = formText.GetText
                        formText.Dispose()
                    End If
                    If smsList.Count = 0 Then Exit Sub
                    ' The smsList items come from column 0 and are read as strings. Each one gets
                    ' a log entry with the SMS action type, and its Contacts.LastUpdate is set to
                    ' the current time in a culture-invariant format. Quotes in the id are doubled
                    ' for the SQL literal.
                    For Each id As String In smsList
                        Datasource.CreateLog(0, id, "Text Message Sent: " & messageText, messageText, CInt(ActionType.SMS), DateTime.Now, "")
                        RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format("Update Contacts Set LastUpdate = '{0}' Where ContactId ='{1}'", Date.Now.ToString("yyyy-MM-ddTHH:mm:ss", System.Globalization.CultureInfo.InvariantCulture), id.Replace("'", "''")))
                    Next
                Catch socketEx As Sockets.SocketException
                    ' A socket failure shows the resource text for an unavailable data service
                    ' instead of the full exception.
                    MessageBox.Show(My.Resources.Resources.NoDataService)
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when the input has no digits. Otherwise the adjusted number goes to
    ''' MobileTelCheck, which can also return Nothing. Example: "0033612345678" becomes
    ''' "33612345678". Numbers starting with 44 or any other digit pass unchanged, such as
    ''' "3312345678".
    ''' </summary>
    Private Function MobileTelConditioning(rawNumber As String) As String
        rawNumber = rawNumber.Trim
        ' Every non-digit is removed first, so "07700 900123" becomes "07700900123" and then
        ' "447700900123": a leading 0 is replaced by 44, a leading 7 gets 44 in front, and a
        ' leading 00 is dropped.
        rawNumber = New String(rawNumber.Where(Function(c) Char.IsDigit(c)).ToArray)
        If String.IsNullOrEmpty(rawNumber) Then Return Nothing
        If IsNumeric(rawNumber) = False Then Return Nothing
        If rawNumber.StartsWith("00") Then
            Return MobileTelCheck(rawNumber.Substring(2))
        ElseIf rawNumber.StartsWith("0") Then
            Return MobileTelCheck("44" & rawNumber.Substring(1))
        ElseIf rawNumber.StartsWith("+") Then
            Return MobileTelCheck(rawNumber.Substring(1))
        ElseIf rawNumber.StartsWith("7") Then
            Return MobileTelCheck("44" & rawNumber)
        ElseIf rawNumber.StartsWith("44") Then
            Return MobileTelCheck(rawNumber)
        Else
            Return MobileTelCheck(rawNumber)
        End If
    End Function


    ''' <summary>
    ''' Counts the service rows whose ServiceType is 23. When there is at least one, any number
    ''' shorter than 12 digits is rejected: "447700900123" has 12 digits and passes, while
    ''' "4477009001" fails. When there is none, a number of any length is returned.
    ''' </summary>
    Private Function MobileTelCheck(number As String) As String
        Dim services As DataRow() = RRdata.dtServices.Select
        Dim mob As Integer = services.Count(Function(p) p("ServiceType") = 23)

        If mob > 0 Then

            If number.Length < 12 Then
                Return Nothing
            End If
        End If
        Return number
    End Function


    Private Sub SMSUsingAddIn()
        Dim sms As Object = RSObjectModel.Application.Factory.SMSObj
    End Sub


    Public Sub SendDonkyMessage()

    End Sub

    ''' <summary>
    ''' Builds one Log from the given text and links each selected contact that has a non-empty
    ''' Email, using column 0 as its id. The log is saved only when at least one contact was linked.
    ''' </summary>
    Private Sub CreateLogs(ByVal text As String)
        Dim newLog As New Log
        Dim counter As Integer = 0
        newLog.LogData = text
        newLog.Subject = "Donky Message Sent"
        newLog.Icon = ActionType.SMS
        For Each row As DataGridViewRow In DataGridView1.SelectedRows
            If String.IsNullOrEmpty(BindingSource1.Item(row.Index)("Email").ToString) = False Then
                newLog.LogOtherItem(BindingSource1.Item(row.Index)(0).ToString, LogType.OtherItem)
                counter = counter + 1
            End If
        Next
        If counter > 0 Then
            newLog.SaveLogs()
        End If
    End Sub


    ''' <summary>
    ''' Opens the call-back dialog modally for one selected contact, passing column 0 as its id. Any
    ''' exception inside ends the method without a message.
    ''' </summary>
    Public Sub SetCallBack()
        Dim callBackForm As C3CallBack
        Dim selContact As String
        Dim index As Integer
        If (BindingSource1.DataMember = "Contacts") = True Then
            If (BindingSource1.Count <> 0) = True Then
                If (DataGridView1.SelectedRows.Count <> 0) = True Then
                    Try
                        ' SelectedRows(0) is the first entry of the selection collection, not
                        ' necessarily the top row on screen. Its index is used directly into
                        ' BindingSource1.
                        index = DataGridView1.SelectedRows(0).Index
                        If index >= 0 Then
                            If DataGridView1.Rows(index).Selected Then
                                selContact = CStr(BindingSource1.Item(index)(0))
                                callBackForm = New C3CallBack(selContact, 0)
                                callBackForm.ShowDialog()
                                callBackForm.Dispose()
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Chooses the action from what the grid shows. Companies become their contacts with the given
    ''' descriptor and vacancies become their contacts. Contacts and an empty binding source lead to
    ''' no change.
    ''' </summary>
    Public Sub GetCompanyContacts(ByVal descriptor As Integer)
        If BindingSource1.Count <> 0 Then
            Select Case BindingSource1.DataMember
                Case "Contacts"
                Case "Companies"
                    listOfColumns = Nothing
                    GetContacts(descriptor)
                    Controller.ShowTab("Search Results")
                Case "Vacancies"
                    listOfColumns = Nothing
                    GetClientsFromVacancies()
                    Controller.ShowTab("Search Results")
            End Select
        End If
    End Sub

    ''' <summary>
    ''' For each grid row, queries contacts that have an "@" in Email, match the company by id or by
    ''' name, and have the requested descriptor. The results are merged into a clone of the contacts
    ''' table. The grid is then rebound to contacts, filtered by descriptor and restricted access,
    ''' and the shared tables are replaced. Each contact's Segment can then be filled in from its
    ''' company's segments.
    ''' </summary>
    Private Sub GetContacts(ByVal descriptor As Integer)
        Dim segmentSQL As String = "SELECT Segments.Segment FROM Companies INNER JOIN  SgmtInstances ON Companies.CompanyId = SgmtInstances.ObjectId INNER JOIN  Segments ON SgmtInstances.SegmentId = Segments.SegmentId Where CompanyId ='{0}'"
        Dim updateSQL As String = "Update Contacts Set Segment= N'{0}' Where ContactId='{1}'"
        Dim lengthSQL As String = "Select Character_Maximum_Length FROM information_schema.Columns Where Table_Name = 'Contacts' AND Column_Name = 'Segment'"
        Dim contactRow As DataRow
        Dim strSQL As String
        Dim bs As BindingSource
        Dim dtTemp As DataTable
        Dim maxLength As Integer
        Dim dtSegments As DataTable
        Dim segments As StringBuilder
        Dim dtLength As DataTable
        Try
            contactRow = Nothing
            Cursor.Current = Cursors.WaitCursor
            ' The bar's maximum is the number of result rows. It starts at 1 and steps once per
            ' row that queries successfully.
            With Form1.FormObj.ToolStripProgressBar1
                .Visible = True
                .Minimum = 0
                .Maximum = BindingSource1.Count
                .Value = 1
                .Step = 1
            End With
            bs = BindingSource1
            dtTemp = Datasource.ContactsTable.Clone
            For Each gridRow As DataGridViewRow In DataGridView1.Rows
                ' A row that fails shows its error, and the loop continues with the next row.
                Try
                    ' Single quotes in the company id and name are doubled for the SQL literals.
                    ' The descriptor is an Integer, so it is inserted unquoted.
                    strSQL = String.Format("Select * From Contacts Where (Email like '%@%') AND (CompanyId = '{0}' OR Company = '{1}') AND Descriptor = {2}", bs(gridRow.Index)("CompanyId").ToString.Replace("'", "''"), bs(gridRow.Index)("CompanyName").ToString.Replace("'", "''"), descriptor.ToString)
                    dtTemp.Merge(RRdata.DataServer.SQLQuery(strSQL))
                    Form1.FormObj.ToolStripProgressBar1.PerformStep()
                Catch rowEx As Exception
                    MessageBox.Show(rowEx.ToString)
                End Try
            Next
            ' The old sort and filter are cleared before switching to Contacts, and the filter is
            ' then built from scratch below.
            BindingSource1.Sort = ""
            BindingSource1.RemoveFilter()
            BindingSource1.DataMember = "Contacts"
            DataGridView1.DataSource = BindingSource1
            ' The value 2 selects the Candidates search. Any other value selects Clients with the
            ' filter Descriptor=1.
            If descriptor = 2 Then
                BindingSource1.Filter = "Descriptor=2"
                Controller.ActiveSearch.SearchFor = "Candidates"
            Else
                BindingSource1.Filter = "Descriptor=1"
                Controller.ActiveSearch.SearchFor = "Clients"
            End If
            ' Without restricted access the filter becomes, for example, "Descriptor=2 AND
            ' (Restricted is null or Restricted = 'false')".
            If CType(RSObjectModel.Application.Settings, Settings).AllowRestrictedAccess() = False Then
                BindingSource1.Filter = BindingSource1.Filter & " AND (Restricted is null or Restricted = 'false')"
            End If
            Controller.ActiveSearch.SearchTable = "Contacts"
            ContactsCols()
            ' When nothing was found, the existing contacts, companies and search items are kept
            ' unchanged.
            If dtTemp.Rows.Count > 0 Then
                Datasource.ContactsTable.Clear()
                Datasource.ContactsTable.Merge(dtTemp)
                Datasource.CompaniesTable.Clear()
                dsData.Tables("SearchItems").Clear()
            End If
            dtTemp.Dispose()
            If CType(RSObjectModel.Application.Settings, Settings).GetCompanySubSectors Then
                With Form1.FormObj.ToolStripProgressBar1
                    .Visible = True
                    .Minimum = 0
                    .Maximum = Datasource.ContactsTable.Rows.Count
                    ' Math.Min keeps the starting value within the maximum when the contacts table
                    ' is empty.
                    .Value = Math.Min(1, .Maximum)
                    .Step = 1
                End With
                RSObjectModel.Application.ShowStatus(Me, "Getting company sub sectors for each contact")
                ' Segment text is cut to the column's declared maximum length read from
                ' information_schema. If that query throws or returns no row, 50 is used.
                maxLength = 50
                Try
                    dtLength = RSObjectModel.Application.DataService.DataServer.SQLQuery(lengthSQL)
                    If dtLength IsNot Nothing AndAlso dtLength.Rows.Count > 0 Then
                        maxLength = CInt(dtLength.Rows(0)(0))
                    End If
                    dtLength.Dispose()
                Catch lengthEx As Exception
                    maxLength = 50
                End Try
                segments = New StringBuilder
                For Each contactRow In Datasource.ContactsTable.Rows
                    Form1.FormObj.ToolStripProgressBar1.PerformStep()
                    If String.IsNullOrEmpty(contactRow("CompanyId").ToString) = False Then
                        dtSegments = RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(segmentSQL, contactRow("CompanyId").ToString.Replace("'", "''")))
                        If dtSegments IsNot Nothing AndAlso dtSegments.Rows.Count <> 0 Then
                            ' A company's segments are joined as "A, B, " and cut to the maximum
                            ' length by StringLimit. The result is stored in the row and written
                            ' to the database as an N-prefixed literal. Contacts whose company has
                            ' no segments keep their existing Segment value.
                            segments.Length = 0
                            For Each segmentRow As DataRow In dtSegments.Rows
                                segments.Append(segmentRow(0).ToString & ", ")
                            Next
                            contactRow("Segment") = StringLimit(segments.ToString, maxLength)
                            contactRow.EndEdit()
                            RSObjectModel.Application.DataService.Datasave.SQLNonQuery(String.Format(updateSQL, contactRow("Segment").ToString.Replace("'", "''"), contactRow(0).ToString.Replace("'", "''")))
                        End If
                    End If
                Next
            End If
            Form1.FormObj.ToolStripProgressBar1.Visible = False
            RSObjectModel.Application.ShowStatus(Me, Datasource.ContactsTable.Rows.Count.ToString & " Contacts")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
            ' Because this runs in Finally, "Ready" replaces the contact count shown just before
            ' it.
            RSObjectModel.Application.ShowStatus(Me, "Ready")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the contact named by each vacancy row's ContactId into a clone of the contacts table;
    ''' a row that fails is skipped without a message. The grid then switches to contacts and the
    ''' search is marked as Clients. The shared table is replaced only when something was loaded,
    ''' and only in that case can the restricted-access filter be set.
    ''' </summary>
    Private Sub GetClientsFromVacancies()
        Try
            Dim strSQL As String
            Cursor.Current = Cursors.WaitCursor
            Dim myBar As ToolStripProgressBar
            myBar = Form1.FormObj.ToolStripProgressBar1
            myBar.Visible = True
            myBar.Minimum = 0
            myBar.Maximum = BindingSource1.Count
            myBar.Value = 1
            myBar.Step = 1
            Dim bs = BindingSource1
            Dim dtTemp As DataTable = Datasource.ContactsTable.Clone
            For Each row As DataGridViewRow In DataGridView1.Rows
                Try
                    ' The where-clause text is passed to SelectFromTable, with single quotes in
                    ' the id doubled.
                    strSQL = String.Format("(ContactId = '{0}')", bs(row.Index)("ContactId").ToString.Replace("'", "''"))
                    dtTemp.Merge(RRdata.DataServer.SelectFromTable("Contacts", strSQL))
                    Form1.FormObj.ToolStripProgressBar1.PerformStep()
                Catch
                End Try
            Next
            BindingSource1.Sort = ""
            BindingSource1.DataMember = "Contacts"
            ContactsCols()
            Controller.ActiveSearch.SearchFor = "Clients"
            Controller.ActiveSearch.SearchTable = "Contacts"
            If dtTemp.Rows.Count > 0 Then
                Datasource.ContactsTable.Clear()
                Datasource.ContactsTable.Merge(dtTemp)
                If CType(RSObjectModel.Application.Settings, Settings).AllowRestrictedAccess() = False Then
                    BindingSource1.Filter = "Restricted is null or Restricted = 'false'"
                End If
            End If
            ContactsCols()
            dtTemp.Dispose()
            Form1.FormObj.ToolStripProgressBar1.Visible = False
            RSObjectModel.Application.ShowStatus(Me, (Datasource.ContactsTable.Rows.Count.ToString + " Clients"))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

End Class
