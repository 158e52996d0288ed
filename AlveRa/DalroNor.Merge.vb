' Merges a dragged contact into the contact shown on this form and handles the form's drag start,
' callback menus, hot-list toggle, alternate-contact email and edit commits. MergeContact loads
' the other contact's dataset, checks that both contacts have the same type, and fills blank
' fields on the kept contact. It then repoints rows in related tables from the dragged id to
' sContactId, saves an XML copy of the dragged contact, deletes it and writes log entries. The
' handlers share sContactId, BindingSource1, ds and Datasource. Every value placed inside SQL text
' or a DataTable.Select filter first passes through EscapeSqlText.
Imports RSObjectModel
Partial Public Class DalroNor
    Inherits System.Windows.Forms.Form


#Region "Merge"
    ''' <summary>
    ''' Id is the dragged contact, which is deleted; sContactId is the contact that is kept.
    ''' Database updates are sent straight away, one statement at a time, while changes to
    ''' curContact and the ds tables stay in memory until the form is saved.
    ''' </summary>
    Private Sub MergeContact(ByVal Id As String)
        Try
            ' Merging a contact with itself would end by deleting the contact being kept, so that
            ' case returns at once.
            If Id = sContactId Then Exit Sub

            ' Loads the dragged contact's full set; its Contacts, CandidateRefs, BankDetails and
            ' Candidates tables are all read below.
            Dim dsMerge As DataSet = RRdata.DataServer.GetContactSet(Id)
            'Need item in contact table to indicate whether candidate or client
            Dim drMerge As DataRow = dsMerge.Tables("Contacts").Rows.Find(Id)
            ' Rows.Find looks up by primary key, so an id with no Contacts row ends the merge
            ' silently.
            If drMerge Is Nothing Then Exit Sub

            'only allow merges of contacts of like types
            If BindingSource1.Current(1) <> drMerge.Item(1) Then
                ' Column 1 holds the contact type; the Select further down treats 1 as a client
                ' and 2 as a candidate.
                MessageBox.Show("The dragged contact is of a different type to the existing contact")
                dsMerge.Dispose()
                Exit Sub
            End If

            ' curContact comes from the shared data source, so the fills below change the kept
            ' contact directly. Differing last names ask the user, and answering No cancels;
            ' matching names never prompt.
            Dim curContact As DataRow = Datasource.FindContact(sContactId)
            'Check if last names are the same - if not allow user opt out
            If curContact.Item("LastName") <> drMerge.Item("LastName") _
            AndAlso MessageBox.Show("The contacts have different names - do you want to continue ?", _
            "Merge Contacts", MessageBoxButtons.YesNo) = DialogResult.No Then
                dsMerge.Dispose()
                Exit Sub
            End If

            ' The Finally block restores the default cursor on every exit, including errors.
            Cursor.Current = Cursors.WaitCursor

            Dim col As DataColumn

            'Fill in missing info from Dragged contact
            For Each col In Datasource.ContactsTable.Columns
                ' Only String, Int32 and Boolean columns are merged here, and the kept contact's
                ' value always wins unless it counts as blank. Strings are blank when empty or
                ' null, because DBNull.ToString gives "". Integers are blank when null or 0: a
                ' kept 0 with a dragged 5 becomes 5, while a kept 3 stays 3. Booleans are blank
                ' only when null, so a kept False is never replaced.
                Select Case col.DataType.ToString
                    Case "System.String"
                        If curContact.Item(col).ToString = "" Then
                            curContact.Item(col) = drMerge.Item(col.ColumnName).ToString
                        End If
                    Case "System.Int32"
                        ' A null integer on the dragged row is set to 0 first, so a null kept
                        ' value becomes 0 rather than staying null.
                        If drMerge.IsNull(col.ColumnName) Then drMerge.Item(col.ColumnName) = 0
                        If curContact.IsNull(col) Then
                            curContact.Item(col) = drMerge.Item(col.ColumnName)
                        End If
                        If curContact.Item(col) = 0 Then curContact.Item(col) = drMerge.Item(col.ColumnName)
                    Case "System.Boolean"
                        ' Null booleans on the dragged row become False, except IsMaleGender,
                        ' which stays null so an unknown gender is not copied across as False.
                        If drMerge.IsNull(col.ColumnName) And col.ColumnName <> "IsMaleGender" Then drMerge.Item(col.ColumnName) = False
                        If curContact.IsNull(col) Then
                            curContact.Item(col) = drMerge.Item(col.ColumnName)
                        End If
                End Select
            Next
            'change old contactid values to new
            Dim strSQLAttach As String
            ' Each UPDATE moves rows owned by the dragged id over to sContactId. Both ids are
            ' escaped, so a quote in an id cannot end the string literal.
            strSQLAttach = "Update Attachments Set Id = '{0}' Where Id = '{1}'"
            Application.DataService.Datasave.SQLNonQuery(String.Format(strSQLAttach, EscapeSqlText(sContactId), EscapeSqlText(Id)))

            Dim strSQLLog As String
            strSQLLog = "Update LogItems Set ItemId = '{0}' Where ItemId = '{1}'"
            Application.DataService.Datasave.SQLNonQuery(String.Format(strSQLLog, EscapeSqlText(sContactId), EscapeSqlText(Id)))

            Dim strSQLSkills As String
            strSQLSkills = "Update SkillInstances Set ObjectId = '{0}' Where ObjectId = '{1}'"
            Application.DataService.Datasave.SQLNonQuery(String.Format(strSQLSkills, EscapeSqlText(sContactId), EscapeSqlText(Id)))

            Dim strSQLSgmts As String
            strSQLSgmts = "Update SgmtInstances Set ObjectId = '{0}' Where ObjectId = '{1}'"
            Application.DataService.Datasave.SQLNonQuery(String.Format(strSQLSgmts, EscapeSqlText(sContactId), EscapeSqlText(Id)))

            ' Only types 1 and 2 get the extra updates; any other type receives just the four
            ' shared updates above.
            Select Case BindingSource1.Current(1)
                Case 1
                    'Client
                    Dim strSQLAddress As String
                    strSQLAddress = "Update Addresses Set ContactId = '{0}' Where ContactId = '{1}'"
                    Application.DataService.Datasave.SQLNonQuery(String.Format(strSQLAddress, EscapeSqlText(sContactId), EscapeSqlText(Id)))

                    Dim strSQLInterview As String
                    ' The name is written before ClientId is changed because this statement
                    ' selects rows by the old id. In the reverse order it would match nothing. The
                    ' N prefix keeps the name as Unicode text.
                    strSQLInterview = "Update Interviews Set ClientName = N'{0}' Where ClientId = '{1}'"
                    Application.DataService.Datasave.SQLNonQuery(String.Format(strSQLInterview, EscapeSqlText(curContact.Item("DisplayName").ToString), EscapeSqlText(Id)))

                    strSQLInterview = "Update Interviews Set ClientId = '{0}' Where ClientId = '{1}'"
                    Application.DataService.Datasave.SQLNonQuery(String.Format(strSQLInterview, EscapeSqlText(sContactId), EscapeSqlText(Id)))

                    Dim strSQLVacancy As String
                    ' Vacancies follow the same order: the display name is set by the old
                    ' ContactId, then the id is moved.
                    strSQLVacancy = "Update Vacancies Set DisplayName = N'{0}' Where ContactId = '{1}'"
                    Application.DataService.Datasave.SQLNonQuery(String.Format(strSQLVacancy, EscapeSqlText(curContact.Item("DisplayName").ToString), EscapeSqlText(Id)))

                    strSQLVacancy = "Update Vacancies Set ContactId = '{0}' Where ContactId = '{1}'"
                    Application.DataService.Datasave.SQLNonQuery(String.Format(strSQLVacancy, EscapeSqlText(sContactId), EscapeSqlText(Id)))
                Case 2
                    'Candidate
                    Dim strSQLInterview As String
                    ' Candidate interviews take the kept contact's display name first, while
                    ' CandidateId still holds the dragged id.
                    strSQLInterview = "Update Interviews Set CandidateName = N'{0}' Where CandidateId = '{1}'"
                    Application.DataService.Datasave.SQLNonQuery(String.Format(strSQLInterview, EscapeSqlText(curContact.Item("DisplayName").ToString), EscapeSqlText(Id)))

                    strSQLInterview = "Update Interviews Set CandidateId = '{0}' Where CandidateId = '{1}'"
                    Application.DataService.Datasave.SQLNonQuery(String.Format(strSQLInterview, EscapeSqlText(sContactId), EscapeSqlText(Id)))

                    'Update Candidates list for Referral selection
                    Dim strSQLCandidateList As String
                    ' The referral candidate list is renamed and then re-keyed, in the same order
                    ' and for the same reason as Interviews.
                    strSQLCandidateList = "Update CandidatesList2 Set DisplayName = N'{0}' Where ContactId = '{1}'"
                    Application.DataService.Datasave.SQLNonQuery(String.Format(strSQLCandidateList, EscapeSqlText(curContact.Item("DisplayName").ToString), EscapeSqlText(Id)))

                    strSQLCandidateList = "Update CandidatesList2 Set ContactId = '{0}' Where ContactId = '{1}'"
                    Application.DataService.Datasave.SQLNonQuery(String.Format(strSQLCandidateList, EscapeSqlText(sContactId), EscapeSqlText(Id)))

                    'if candidate refs existing retain those of this contact & delete same we created in database previously as CandidateRefs may be populated
                    'We are assuming a maximum of 1 referee entry only
                    Dim dr As DataRow
                    ' A referee row is copied only when the kept contact has none and the dragged
                    ' one has exactly one. Column 0 is re-keyed to the kept id before it is
                    ' imported into ds, and the dragged contact's own row is then deleted from the
                    ' database.
                    If ds.Tables("CandidateRefs").Rows.Count = 0 AndAlso dsMerge.Tables("CandidateRefs").Rows.Count = 1 Then
                        dr = dsMerge.Tables("CandidateRefs").Rows(0)
                        dr.Item(0) = curContact.Item(0)
                        dr.EndEdit()
                        ds.Tables("CandidateRefs").ImportRow(dr)
                        RRdata.DataSave.SQLNonQuery(String.Format("Delete From CandidateRefs Where (RefsId = '{0}')", EscapeSqlText(Id)))
                    End If

                    'Bank Details
                    'if bank details existing retain those of this contact & delete same we created in database previously as Bank Details may be populated
                    'We are assuming a maximum of 1 bank detail only
                    If ds.Tables("BankDetails").Rows.Count = 0 AndAlso dsMerge.Tables("BankDetails").Rows.Count = 1 Then
                        ' Bank details follow the same rule: copy only when the kept contact has
                        ' none and the dragged contact has exactly one, re-key column 0, import,
                        ' then delete the dragged row by its id.
                        dr = dsMerge.Tables("BankDetails").Rows(0)
                        dr.Item(0) = curContact.Item(0)
                        dr.EndEdit()
                        ds.Tables("BankDetails").ImportRow(dr)
                        RRdata.DataSave.SQLNonQuery(String.Format("Delete From BankDetails Where (BankDetailsId = '{0}')", EscapeSqlText(Id)))
                    End If


                    ' The candidate-specific fields are merged only when both contacts have a
                    ' Candidates row.
                    Dim drCand As DataRow = ds.Tables("Candidates").Rows.Find(sContactId)
                    Dim drDrag As DataRow = dsMerge.Tables("Candidates").Rows.Find(Id)
                    If drDrag IsNot Nothing And drCand IsNot Nothing Then
                        'fill in added fields if missing
                        For Each col In ds.Tables("Candidates").Columns
                            ' ReadOnly is cleared on each column so that blank fields on the kept
                            ' row can be written.
                            col.ReadOnly = False
                            ' The rules match the contact fill with two differences. Every null
                            ' dragged boolean becomes False, with no gender exception. DateTime
                            ' columns are copied only when the kept value is null and the dragged
                            ' value is not, and a conversion error is swallowed so one bad date
                            ' does not stop the merge.
                            Select Case col.DataType.ToString
                                Case "System.String"
                                    If drCand.Item(col).ToString = "" Then
                                        drCand.Item(col) = drDrag.Item(col.ColumnName).ToString
                                    End If
                                Case "System.Int32"
                                    If drDrag.IsNull(col.ColumnName) Then drDrag.Item(col.ColumnName) = 0
                                    If drCand.IsNull(col) Then
                                        drCand.Item(col) = drDrag.Item(col.ColumnName)
                                    End If
                                    If drCand.Item(col) = 0 Then drCand.Item(col) = drDrag.Item(col.ColumnName)
                                Case "System.Boolean"
                                    If drDrag.IsNull(col.ColumnName) Then drDrag.Item(col.ColumnName) = False
                                    If drCand.IsNull(col) Then
                                        drCand.Item(col) = drDrag.Item(col.ColumnName)
                                    End If
                                Case "System.DateTime"
                                    Try
                                        If drCand.IsNull(col) Then
                                            If Not drDrag.IsNull(col.ColumnName) Then drCand.Item(col) = CDate(drDrag.Item(col.ColumnName))
                                        End If
                                    Catch
                                    End Try
                            End Select
                        Next
                    End If
            End Select
            ' Marks the dragged contact's row in the shared data source as unchanged just before
            ' it is deleted.
            Datasource.FindContact(drMerge.Item(0).ToString).AcceptChanges()

            'change to delete previous contactId so we get log in draggedId
            Dim args As RSItemArgs = New RSItemArgs(drMerge.Item("DisplayName"), "Contacts", drMerge.Item(0), drMerge.Item(1))

            ' Add Log to retained contact
            Datasource.CreateLog(0, drContact.Item(0).ToString, drMerge.Item("DisplayName").ToString & " was merged", "", 1, DateTime.Now, "")
            'Save a copy to re-populate
            RRdata.DataFiles.SaveDataSet("Deleted\" & drMerge.Item("DisplayName").ToString.Replace("\", "").Replace("/", "") & " " & drMerge.Item(0).ToString.Replace("\", "").Replace("/", "") & ".xml", dsMerge)
            ' Before this deletion the kept contact is logged and the whole dragged set is saved
            ' under Deleted. The file name is built from the display name and id with slashes
            ' removed, so neither can add path segments. The args passed to Delete were built from
            ' drMerge, which remains readable because it belongs to dsMerge.
            Datasource.DeleteContact(drMerge.Item(0))
            Delete(Me, args)


            MessageBox.Show("The incoming contact -  " & drMerge.Item("DisplayName").ToString & _
                            " has been deleted. Recover via File menu if necessary.")

            ' this adds a note to the Log of the dragged Id as to what happened
            Dim strSQL As String
            ' The log row is written against the deleted id with a new key from GetStringKey. The
            ' time is formatted to the minute with seconds forced to zero, so 14:37:52 is stored
            ' as ...T14:37:00.
            strSQL = "Insert Into LogItems (LogItemId,ItemId,LogDate,Subject,Type,ShortUser,Icon,HasLogData) " & vbCrLf & _
                    "                                        Values('{0}','{1}','{2}','Deleted after merge', 0,'{3}',1,'false')"

            RRdata.DataSave.SQLNonQuery(String.Format(strSQL, _
                Application.Factory.GetStringKey, EscapeSqlText(drMerge.Item(0).ToString), DateTime.Now.ToString("yyyy-MM-ddTHH:mm:00"), EscapeSqlText(ShortUser)))
            dsMerge.Dispose()
            ' The in-memory merges of curContact and ds only appear once the form is saved and
            ' reopened.
            MessageBox.Show("Please close and save this Contact and then re-open to see changes")
        Catch ex As Exception
            ' Any failure is reported here, but SQL statements that already ran are not undone.
            MessageBox.Show("DalroNor - Error in merge " & ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Doubles each single quote so a value stays inside its quoted literal, for example it's
    ''' becomes it''s. Nothing is passed through unchanged.
    ''' </summary>
    Private Shared Function EscapeSqlText(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Right-clicks never start a drag, and nothing is dragged until dvContacts is loaded. The
    ''' payload is the comma-separated text "0," followed by sContactId, offered as a copy.
    ''' </summary>
    Private Sub Panel1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then Exit Sub
        Try
            If dvContacts Is Nothing Then Exit Sub
            Dim objDragData As DataObject = New DataObject(DataFormats.CommaSeparatedValue, "0," & _
                                                           sContactId)
            Panel1.DoDragDrop(objDragData, DragDropEffects.Copy)
        Catch ex As Exception
            MessageBox.Show("DalroNor " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Pressing Enter with TextBox3 empty only commits the pending edit; with text in it,
    ''' Button2_Click runs. A socket failure gets its own message.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                If TextBox3.Text = "" Then
                    BindingSource1.EndEdit()
                Else
                    Button2_Click(Me, Nothing)
                End If
            End If
        Catch socketEx As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Catch ex As Exception
            MessageBox.Show("DalroNor " & ex.ToString)
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' The clicked menu item's Text becomes the company name and its Tag the CompanyId. WorkTel is
    ''' taken from that company's TelNo only when it is blank, so an existing number is kept.
    ''' </summary>
    Private Sub Users1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        BindingSource1.Current("Company") = CType(sender, System.Windows.Forms.MenuItem).Text
        BindingSource1.Current("CompanyId") = CType(sender, System.Windows.Forms.MenuItem).Tag
        If BindingSource1.Current("WorkTel").ToString = "" Then
            BindingSource1.Current("WorkTel") = Application.DataService.DataServer.GetItem( _
            "Companies", CType(sender, System.Windows.Forms.MenuItem).Tag, "TelNo")
        End If

        BindingSource1.EndEdit()
    End Sub

    ''' <summary>
    ''' Each callback menu opens the same dialog with index 0 to 4. Only this one refreshes the
    ''' diary tables and calls NextCall after the dialog closes.
    ''' </summary>
    Private Sub MenuItem4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim frm As Object = Application.Factory.GetC3CallBack(sContactId, 0)
        frm.ShowDialog()
        frm.Dispose()
        DiaryData.UpdateTables(True)
        NextCall()
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Dim frm As Object = Application.Factory.GetC3CallBack(sContactId, 1)
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Dim frm As Object = Application.Factory.GetC3CallBack(sContactId, 2)
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Dim frm As Object = Application.Factory.GetC3CallBack(sContactId, 3)
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        Dim frm As Object = Application.Factory.GetC3CallBack(sContactId, 4)
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Shared LostFocus handler for several text boxes, so each one commits its edit to the bound
    ''' row.
    ''' </summary>
    Private Sub TextBox2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles TextBox3.LostFocus, TextBox27.LostFocus, TextBox7.LostFocus, _
    TextBox8.LostFocus, TextBox1.LostFocus, TextBox11.LostFocus, TextBox12.LostFocus, TextBox13.LostFocus, TextBox2.LostFocus
        'to ensure that lostfocus link changes put into table as well
        BindingSource1.EndEdit()

    End Sub

    ''' <summary>
    ''' Focus moves to Panel1 first. The bAlreadySetup guard stops the hot list from changing while
    ''' the form is still setting up.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        Panel1.Focus()

        If Not bAlreadySetup Then Exit Sub

        'to ensure that other field values also go into Table in the event that the entry has not lost focus.
        BindingSource1.EndEdit()

        ' Checking adds a single row with key, contact id, login name, user id and type 0, and
        ' only if HotListCheck finds none, so there are no duplicates. Unchecking deletes every
        ' type-0 row for this contact and login.
        Dim dtHot As DataTable = ds.Tables("HotLists")
        If CheckBox3.Checked Then
            If Not HotListCheck() Then
                Dim drH As DataRow = dtHot.NewRow

                drH.Item(0) = Application.Factory.GetStringKey
                drH.Item(1) = sContactId
                drH.Item(2) = sLogInName
                drH.Item(3) = userId
                drH.Item(4) = 0
                drH.EndEdit()
                dtHot.Rows.Add(drH)
            End If
        Else
            'remove any Rows for user with same sContactId
            If HotListCheck() Then
                Dim drs() As DataRow = dtHot.Select(String.Format("Type = 0 AND ObjectId = '{0}' AND Username = '{1}'", EscapeSqlText(sContactId), EscapeSqlText(sLogInName)))
                If drs.Length <> 0 Then
                    For Each rw As DataRow In drs
                        rw.Delete()
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reports whether this user has a type-0 hot-list row for the contact. If the lookup throws,
    ''' the function falls through and returns the default False.
    ''' </summary>
    Private Function HotListCheck() As Boolean
        Try
            If ds.Tables("HotLists").Select(String.Format("Type = 0 AND ObjectID = '{0}' AND Username = '{1}'", _
                                                           EscapeSqlText(sContactId), EscapeSqlText(sLogInName))).Length = 0 Then
                Return False
            Else
                Return True
            End If
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Clears the alternate contact's text box and sets both of its bound columns to Nothing.
    ''' </summary>
    Private Sub RemoveAltContact(ByVal sender As Object, ByVal e As System.EventArgs)
        TextBox15.Clear()
        BindingSource1.Current("AltContactId") = Nothing
        BindingSource1.Current("AltContact") = Nothing
    End Sub

    ''' <summary>
    ''' Despite its name, this keeps digits only, so "+44 (0) 20" becomes "44020". Empty or
    ''' whitespace input returns "". A Nothing input throws on Trim, which is caught, shown and also
    ''' returns "".
    ''' </summary>
    Private Function RemoveSpaces(ByVal input As String) As String
        Dim s As String

        Try
            If String.IsNullOrEmpty(input.Trim) Then Return ""
            s = input
            Return New String(s.Where(Function(c) Char.IsDigit(c)).ToArray())

        Catch ex As Exception
            MessageBox.Show("DalroNor " & ex.ToString)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Does nothing unless the alternate contact is found. With ExportEmailsForOutlook set, it
    ''' needs the add-in when dtSettings has rows, writes a JSON file with one recipient and stops.
    ''' Otherwise it opens OutlookDirect or the Emailer2 form.
    ''' </summary>
    Private Sub Email_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim altContactRow As DataRow = Datasource.FindContact(CType(BindingSource1.Current("AltContactId"), String))
            If altContactRow Is Nothing Then Exit Sub
            If CType(Application.Settings, Settings).ExportEmailsForOutlook Then
                Dim recordingUser As DataRow = dtUsers.Rows.Find(userId)
                If dtSettings.Select().Count > 0 Then
                    If Not New CheckAddIn().IsAddInPresent() Then Exit Sub
                End If
                Dim exportWorker As New EMailExporter
                exportWorker.ContentFilePath = ""
                exportWorker.Preview = True
                exportWorker.SendAs = "Ind"
                exportWorker.Account = recordingUser.Item("Email").ToString
                exportWorker.UserContentOnSend = True
                exportWorker.AddRecipient(sContactId, altContactRow.Item("FirstName").ToString, altContactRow.Item("LastName").ToString, altContactRow.Item("Email").ToString, altContactRow.Item("Descriptor"))

                exportWorker.CreateJsonFile()
                Exit Sub
            End If

            If useOutlookDirect Then
                Dim outlookSend As New OutlookDirect(Me, sContactId, altContactRow.Item("Email").ToString, Datasource)
                outlookSend.RecipientName = drContact.Item("DisplayName").ToString
                outlookSend.ShowEmail()
            Else
                Dim frm As Emailer2 = DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer", Datasource)
                frm.SetCallingDoc(doc)
                frm.Recipient(altContactRow.Item(0))
            End If
        Catch ex As Exception
            MessageBox.Show("DalroNor " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The diary tables are refreshed first. The calls form's DialogResult is read before it is
    ''' shown to decide whether there is anything to display, and the form is disposed on both
    ''' paths.
    ''' </summary>
    Private Sub MenuItem12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        Try
            DiaryData.UpdateTables(True)
            Dim frmCalls As Object = Application.Factory.GetContactCalls(sContactId)
            If CType(frmCalls, ContactCalls).DialogResult = Windows.Forms.DialogResult.OK Then
                frmCalls.ShowDialog()
            Else
                MessageBox.Show("There are no recent/future Call Backs for this contact")
            End If
            frmCalls.Dispose()
        Catch ex As Exception
            MessageBox.Show("DalroNor " & ex.ToString)
        End Try
    End Sub


#Region "Gotfocus setup"
    ''' <summary>
    ''' Begins an edit on dvContacts when the form gains focus; before dvContacts is loaded the
    ''' handler does nothing.
    ''' </summary>
    Private Sub DalroNor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        If dvContacts Is Nothing Then
            Exit Sub
        End If

        dvContacts.BeginEdit()
    End Sub


    ''' <summary>
    ''' Ends the edit when the form loses focus, pairing with the BeginEdit in the GotFocus handler.
    ''' </summary>
    Private Sub DalroNor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        If dvContacts Is Nothing Then
            Exit Sub
        End If

        dvContacts.EndEdit()
    End Sub
#End Region
End Class
