' Saves the search results shown in this form's grid and loads them back. Save picks a destination
' from a numeric save type. Every server-side save goes through SaveSearchList, which snapshots
' dsData with SaveToDataset, writes it as XML to a temp file and hands that file to FileServer.
' ListResults and OpenSearchFile work the other way: they fill the shared dsData tables, register
' a Search with Controller, then bind BindingSource1 and show the results tab. ListResults stores
' resultsFile and attachmentKey, which decide where a later Save(0) writes.
Imports System.IO
Imports Newtonsoft.Json
Imports RSObjectModel

Partial Public Class SearchResults2
    Inherits System.Windows.Forms.Form

    'subtype events

    'local objects

    Public Sub RemoveContactsWithSpecifiedStarsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RemoveContactsWithSpecifiedStarsToolStripMenuItem.Click, RemoveContactsWithSpecifiedStarRatingToolStripMenuItem.Click

        Dim StarRating As String
        Dim DataRows As DataRow()

        Try
            If Controller.ActiveSearch Is Nothing Then
                Exit Sub
            End If

            StarRating = GetStarRating()
            If StarRating Is Nothing Then
                Exit Sub
            End If
            ' The validated text goes unquoted into a DataTable.Select filter, so the comparison
            ' is numeric; entering 3 builds "StarRating = 3". Only text that Integer.TryParse
            ' accepted gets here.
            DataRows = Datasource.ContactsTable.Select(String.Format("StarRating = {0}", StarRating))

            If DataRows.Length = 0 Then
                Exit Sub
            End If
            ' Select returned a separate array, so removing rows from the table inside this loop
            ' does not disturb the enumeration. Rows.Remove takes each row out at once rather than
            ' leaving it marked Deleted.
            For Each dataRow As DataRow In DataRows
                Datasource.ContactsTable.Rows.Remove(dataRow)
            Next

            ' Pushes any pending edit through the binding source to the underlying table.
            BindingSource1.EndEdit()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the entered text unchanged when it parses as an integer of zero or more, and Nothing
    ''' otherwise. A cancelled or blank InputBox gives an empty string and returns Nothing silently.
    ''' A non-number shows a message first, and a negative number returns Nothing without one. For
    ''' example "2" returns "2", "-1" returns Nothing, and "abc" shows the message and returns
    ''' Nothing.
    ''' </summary>
    Private Function GetStarRating() As String

        Dim starRating As String
        Dim starRateInt As Integer

        Try
            starRating = InputBox("Please enter a star rating, zero or more", "Enter Star Rating")
            If String.IsNullOrEmpty(starRating) Then
                Return Nothing
            End If

            If Integer.TryParse(starRating, starRateInt) Then
                If starRateInt < 0 Then
                    Return Nothing
                End If
            Else
                MessageBox.Show("You must enter a numeric value of 0 or more")
                Return Nothing
            End If

            Return starRating

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        ' Reached only after an exception has been shown.
        Return Nothing

    End Function

    ''' <summary>
    ''' Opens the calendar for the first selected grid row, passing column 0 of the bound row as the
    ''' contact id along with its DisplayName. The grid row index is used as the BindingSource
    ''' position. With no row selected it does nothing.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem1.Click

        Dim selectedIndex As Integer
        Dim contactId As String

        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        selectedIndex = DataGridView1.SelectedRows(0).Index
        contactId = BindingSource1.Item(selectedIndex)(0).ToString

        Form1.MVC2.ShowCalendar(contactId, BindingSource1.Item(selectedIndex)("DisplayName").ToString)


    End Sub

    ''' <summary>
    ''' saveType 0 rewrites the file that was loaded, 1 makes a new server file with a desktop icon,
    ''' 2 makes a new vacancy attachment, and 3 writes local JSON. Any other value does nothing. An
    ''' empty grid skips every type.
    ''' </summary>
    Public Sub Save(saveType As Integer)

        If DataGridView1.Rows.Count = 0 Then
            Exit Sub
        End If

        Select Case saveType

            Case 0 'to existing file
                If resultsFile = "" Then
                    MessageBox.Show("There is no current file - please Save As to Desktop or Vacancy")
                    Exit Sub
                End If

                ' An empty attachmentKey means the loaded list is not tied to a vacancy
                ' attachment, so it is simply rewritten in place. Either way the same resultsFile
                ' path is overwritten, because SaveSearchList is given a non-empty fileRef.
                If attachmentKey = "" Then
                    If SaveSearchList(resultsFile) IsNot Nothing Then
                        Application.ShowStatus(Me, "Results list saved to current desktop file")
                    End If
                Else
                    SaveVacancyToFile()
                End If

            Case 1 'ToDesktopFile()
                ToDesktopFile()

            Case 2 'save to new vacancy attachment
                SaveVacancyToNewFile()

            Case 3 ' save to local file
                SaveResultsLocal()

        End Select


    End Sub

    ''' <summary>
    ''' Serialises whichever dsData table BindingSource1 is bound to, named by its DataMember, as
    ''' JSON with ISO dates into a file the user picks. OpenSearchFile reads such files back into
    ''' Contacts. Cancelling the dialog returns without writing anything.
    ''' </summary>
    Private Sub SaveResultsLocal()

        Dim filename As String
        Dim tableName As String
        Dim jsonOutput As String
        Dim output As StreamWriter

        If bindingsource1.Count = 0 Then Exit Sub

        Try
            SaveFileDialog1.InitialDirectory = sMyDocs
            SaveFileDialog1.Filter = "json files (*.xml)|*.json|All files (*.*)|*.*"
            SaveFileDialog1.RestoreDirectory = True
            SaveFileDialog1.Title = "Save Results to File"
            SaveFileDialog1.AddExtension = True

            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                filename = SaveFileDialog1.FileName
            Else
                SaveFileDialog1.Dispose()
                Return
            End If
            SaveFileDialog1.Dispose()

            'save data to Json and save to file
            Cursor.Current = Cursors.WaitCursor

            'get table name of bindingsource - Companies could be in Contacts
            tableName = bindingsource1.datamember.ToString
            ' A Companies list therefore writes the Companies table. The table comes out as a JSON
            ' array with one object per row.
            jsonOutput = JsonConvert.SerializeObject(dsData.Tables(tableName), New JsonSerializerSettings With {.DateFormatHandling = DateFormatHandling.IsoDateFormat})
            ' This StreamWriter constructor overwrites an existing file and writes UTF-8.
            output = New StreamWriter(filename)
            output.Write(jsonOutput)
            output.Flush()
            output.Close()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' Restores the cursor even when serialising or writing throws.
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Loads a JSON file into the Contacts table; only the first chosen file is used even though
    ''' Multiselect is on. When isFromLocalFile is already True, it only rebinds and refreshes the
    ''' status line. The first time, it builds a placeholder Search, registers it with Controller
    ''' and binds the grid. It then sets isFromLocalFile so later loads take the short path.
    ''' </summary>
    Public Sub OpenSearchFile()

        Dim filename As String
        Dim outputFileStream As FileStream
        Dim jsonInput As String
        Dim dt As DataTable
        Dim mySearch As Object = Nothing

        Try

            'get file name
            If OpenFileDialog1 Is Nothing Then
                OpenFileDialog1 = New OpenFileDialog
            End If
            OpenFileDialog1.InitialDirectory = sMyDocs
            OpenFileDialog1.Multiselect = True
            OpenFileDialog1.Filter = "json files(*.json)|*.json"
            OpenFileDialog1.RestoreDirectory = True
            OpenFileDialog1.Title = "Select a search file (json)"
            OpenFileDialog1.FileName = ""
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                filename = OpenFileDialog1.FileName()
            Else
                OpenFileDialog1.Dispose()
                Exit Sub
            End If
            OpenFileDialog1.Dispose()

            'read json data for contacts table from file
            outputFileStream = New FileStream(filename, FileMode.Open, FileAccess.Read)
            Dim output As StreamReader = New StreamReader(outputFileStream)
            jsonInput = output.ReadToEnd()
            output.Close()
            output.Dispose()
            outputFileStream.Close()
            outputFileStream.Dispose()

            dt = Nothing
            Try
                Cursor.Current = Cursors.WaitCursor
                ' DateParseHandling.None keeps date-looking values as strings instead of
                ' converting them, and column types are inferred from the JSON values. A malformed
                ' file shows the error and exits before Contacts is cleared, so the existing rows
                ' survive.
                dt = JsonConvert.DeserializeObject(Of DataTable)(jsonInput, New JsonSerializerSettings With {.DateFormatHandling = DateFormatHandling.MicrosoftDateFormat, .DateParseHandling = DateParseHandling.None})
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
                Exit Sub
            End Try

            'reset contacts table
            dsData.Tables("Contacts").Clear()

            'get candidates
            If isFromLocalFile Then
                ' On a repeat load, binding is suspended while rows are imported and resumed
                ' afterwards.
                DataGridView1.Refresh()
                BindingSource1.SuspendBinding()
                Application.ShowStatus(Me, "Processing...")
            End If

            'populate contacts table
            For Each dr As DataRow In dt.Rows
                ' ImportRow copies each row's values into Contacts by matching column names.
                ' Contacts columns missing from the file are left empty.
                dsData.Tables("Contacts").ImportRow(dr)
            Next

            If isFromLocalFile Then
                Cursor.Current = Cursors.Default
                BindingSource1.ResumeBinding()
                DataGridView1.Refresh()

                ' The status text joins the row count, the active search's SearchFor and the
                ' selected count, as in "25 Candidates 0 selected". It relies on the ActiveSearch
                ' set by an earlier full load.
                Application.ShowStatus(Me, BindingSource1.Count.ToString & " " & Controller.ActiveSearch.SearchFor & " " & DataGridView1.SelectedRows.Count.ToString & " selected")
                Exit Sub
            End If

            'create search object
            mySearch = New Search With {.Name = "(Search details not known)", .SearchId = APPLICATION.Factory.GetStringKey, .SearchFor = "Candidates"}
            ' Only column 1 of the first imported row is checked. A value of 1 labels the search
            ' Clients, and anything else keeps Candidates.
            If dsData.Tables("Contacts").Rows.Count > 0 Then
                If dsData.Tables("Contacts").Rows(0)(1) = 1 Then
                    mySearch.SearchFor = "Clients"
                End If
            End If

            mySearch.SearchTable = "Contacts"
            mySearch.State = SearchResults2.SearchState.Unchanged
            mySearch.IncludePlaced = False
            mySearch.SearchString = ""
            mySearch.Access = "Imported"
            mysearch.TeamCode = "" 'used in adding a search item for "select this list.."

            ' The search is added to Controller while its Access is "Imported", then switched to
            ' "Desktop" before it becomes ActiveSearch. ListResults follows the same order.
            Controller.Searches.Add(mySearch)
            mySearch.Access = "Desktop"
            Controller.ActiveSEarch = mySearch
            Controller.SearchUpdated()

            'display
            BindingSource1.DataSource = dsData
            BindingSource1.DataMember = "Contacts"
            BindGrid()

            ' Records each row's column 0 value with its Check1 value in candidateStatus and calls
            ' ContactsCols once per row.
            For Each row As DataRowView In BindingSource1
                candidateStatus.Add(row(0), row.Item("Check1"))
                row.EndEdit()
                ContactsCols()
            Next

            OnShowResults()

            Controller.ShowTab("Search Results")

            ' Set only after the full path succeeds, so an exception earlier leaves the next load
            ' taking the full path again.
            isFromLocalFile = True

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try


    End Sub


    ''' <summary>
    ''' Saves the list under a newly generated server name and puts a desktop icon with the entered
    ''' label. The label is used only for the icon and the status line. Vacancies lists, empty lists
    ''' and a blank or cancelled label all exit without saving.
    ''' </summary>
    Private Sub ToDesktopFile()

        Dim myDesktopFile As String
        Dim fileRef As String

        Try

            If BindingSource1.DataMember.ToString = "Vacancies" Then Exit Sub
            If BindingSource1.Count = 0 Then Exit Sub
            myDesktopFile = ""
            myDesktopFile = InputBox("Enter label for desktop search list icon")
            If myDesktopFile = "" Then Exit Sub

            fileRef = SaveSearchList("")
            If fileRef Is Nothing Then
                MessageBox.Show("Cannot save results to server")
                Exit Sub
            End If

            frmDeskTop.SearchResultsToDeskTop(fileRef, myDesktopFile)
            Application.ShowStatus(Me, "Results list saved to desktop with label " & myDesktopFile)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Overwrites the server file of the open vacancy attachment (resultsFile) with the current
    ''' list. It then raises AttachmentLabel with attachmentKey and a new caption: "Search " plus
    ''' day and month without leading zeros, a two-digit year and 24-hour time.
    ''' </summary>
    Private Sub SaveVacancyToFile()

        If Controller.ActiveSearch.SearchFor = "Vacancies" Then Exit Sub
        If BindingSource1.Count = 0 Then Exit Sub
        If Controller.CurrentVacancy = "" Then
            MessageBox.Show("Drag in Vacancy to Vacancy tab")
            Exit Sub
        End If
        If attachmentKey = "" Then
            MessageBox.Show("There is no current Vacancy file open")
            Exit Sub
        End If

        If SaveSearchList(resultsFile) Is Nothing Then
            MessageBox.Show("Cannot save results to server")
            Exit Sub
        End If

        RaiseEvent AttachmentLabel(attachmentKey, "Search " & DateTime.Now.ToString("d/M/yy HH:mm"))

        Application.ShowStatus(Me, "Results list saved to vacancy")

    End Sub

    ''' <summary>
    ''' Writes the list to a new server file and records it as an attachment of
    ''' Controller.CurrentVacancy. The record goes into both the local Attachments table and the
    ''' database.
    ''' </summary>
    Public Sub SaveVacancyToNewFile()

        Dim fileRef As String
        Dim dataRow As DataRow

        If Controller.ActiveSearch.SearchFor = "Vacancies" Then Exit Sub
        If BindingSource1.Count = 0 Then Exit Sub
        If Controller.CurrentVacancy = "" Then
            MessageBox.Show("You must have a Vacancy to save the list - Drag in Vacancy to Vacancy tab")
            Exit Sub
        End If

        fileRef = SaveSearchList("")
        If fileRef Is Nothing Then
            MessageBox.Show("Cannot save results to server")
            Exit Sub

        End If

        'save to attachment
        dataRow = dsData.Tables("Attachments").NewRow
        ' Column 0 gets a new key and column 1 the vacancy id. Type 1, AttachmentType 29 and the
        ' Ref path repeat the literals in the INSERT below, so the local row and the database row
        ' match.
        dataRow(0) = APPLICATION.Factory.GetStringKey
        dataRow(1) = Controller.CurrentVacancy
        dataRow("Type") = 1
        dataRow("AttachmentType") = 29
        dataRow("Ref") = "Vacancies\SearchLists"
        dataRow("Filename") = fileRef
        dataRow("Text") = "Search " & DateTime.Now.ToString("d/M/yy HH:mm")
        dataRow("DateAttached") = DateTime.Now
        dataRow.EndEdit()
        dsData.Tables("Attachments").Rows.Add(dataRow)
        ' AcceptChanges marks the local row as unchanged; the explicit INSERT below is what stores
        ' it.
        dataRow.AcceptChanges()

        Try
            Cursor.Current = Cursors.WaitCursor
            'write to db
            Dim str As String = "Insert Into Attachments (AttachmentId,Id,Type, AttachmentType, Ref, Filename, Text, DateAttached) " _
            & " Values('{0}','{1}',1,29,'Vacancies\SearchLists','{2}','{3}','{4}')"
            ' Each text value has its single quotes doubled before String.Format places it inside
            ' a quoted SQL literal; a file name O'Neil.xml becomes 'O''Neil.xml'. DateAttached is
            ' sent as yyyy-MM-dd HH:mm, so the database value is kept only to the minute.
            DataSave.SQLNonQuery(String.Format(str, dataRow(0).ToString.Replace("'", "''"), Controller.CurrentVacancy.Replace("'", "''"), fileRef.Replace("'", "''"), dataRow("Text").ToString.Replace("'", "''"), DateTime.Now.ToString("yyyy-MM-dd HH:mm")))

            MessageBox.Show("Results list saved to Vacancy")

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Returns the server path written, or Nothing after showing the error or when the file server
    ''' does not take the file. Every caller tests for Nothing.
    ''' </summary>
    Private Function SaveSearchList(fileRef As String) As String

        ' GetTempFileName creates an empty file (tempBase), and the data goes to a sibling with an
        ' .xml extension. The Finally block deletes both on success, on failure and on an early
        ' return.
        Dim tempFile As String = Nothing
        Dim tempBase As String = Nothing
        Dim dsNew As DataSet

        Try

            tempBase = Path.GetTempFileName()
            tempFile = Path.ChangeExtension(tempBase, ".xml")
            dsNew = SaveToDataset()
            If dsNew Is Nothing Then
                Return Nothing
            End If
            ' WriteXml without a schema writes data only. ListResults reads it into a clone of
            ' dsData, so the column types come from dsData's schema.
            dsNew.WriteXml(tempFile)
            dsNew.Dispose()

            ' An empty fileRef gets a new name under Vacancies\SearchLists built from a generated
            ' key. A non-empty one overwrites that existing server path.
            If fileRef = "" Then
                fileRef = "Vacancies\SearchLists\" + APPLICATION.Factory.GetStringKey + ".xml"
            End If

            ' A rejection returns Nothing without a message; the temp files are still deleted in
            ' Finally.
            If Not FileServer.SaveToFileServer(tempFile, fileRef) Then
                Return Nothing
            End If
            File.Delete(tempFile)

            Return fileRef

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            If tempBase IsNot Nothing Then File.Delete(tempBase)
            If tempFile IsNot Nothing Then File.Delete(tempFile)
        End Try


        Return Nothing

    End Function

    ''' <summary>
    ''' Copies all of dsData, schema and rows, and empties Vacancies and LogItems. When the schema
    ''' has a Searches table, it refills Searches with one row for Controller.ActiveSearch. It
    ''' refills SearchItems with one row per Controller search item sharing that SearchId. Without a
    ''' Searches table, the copy is returned with only the two tables emptied. Any error is shown
    ''' and Nothing is returned.
    ''' </summary>
    Private Function SaveToDataset() As DataSet

        'make copy of dataset
        Dim dsResults As DataSet
        Dim dataRow As DataRow

        Dim mysearch As Search
        Dim searchItem As SearchItem2

        Dim result As DataRow

        Try

            dsResults = Nothing
            dsResults = dsData.Copy

            'clear extraneous tables
            dsResults.Tables("Vacancies").Clear()
            dsResults.Tables("LogItems").Clear()

            If Not (dsResults.Tables.Contains("Searches")) Then

                Return (dsResults)

            End If

            dsResults.Tables("Searches").Clear()
            dsResults.Tables("SearchItems").Clear()

            mysearch = controller.ActiveSearch

            'create search rows
            dataRow = dsResults.Tables("Searches").NewRow
            dataRow(0) = mysearch.SearchId
            dataRow("Name") = mysearch.Name
            dataRow("SearchTable") = mysearch.SearchTable.tostring
            ' SearchFor is cut to 50 characters, SearchString to 1000 and Description to 200.
            ' Name, SearchTable and Originator are stored at full length.
            dataRow("SearchFor") = StringLimit(mysearch.SearchFor.ToString, 50)
            dataRow("SearchString") = StringLimit(mysearch.SearchString.tostring, 1000)
            dataRow("IncludePlaced") = mysearch.IncludePlaced
            ' Access is filled with the SearchState.Unchanged value, not with the search's Access
            ' text.
            dataRow("Access") = SearchState.Unchanged
            dataRow("Originator") = mysearch.Originator.tostring
            dataRow("Description") = StringLimit(mysearch.Description.tostring, 200)
            dataRow.EndEdit()
            dsResults.Tables("Searches").Rows.Add(dataRow)

            For Each searchItem In Controller.SearchItems

                If searchItem.SearchId = mysearch.SearchId Then

                    ' Rows.Find looks up the primary key. The table was emptied above, so a match
                    ' means Controller holds two items with the same SearchItemId, and only the
                    ' first one is written.
                    result = dsResults.Tables("SearchItems").Rows.Find(searchItem.SearchItemId)
                    If result Is Nothing Then

                        dataRow = dsResults.Tables("SearchItems").NewRow
                        dataRow(0) = searchItem.SearchItemId
                        dataRow("SearchId") = searchItem.SearchId.ToString
                        dataRow("Name") = searchItem.Name.ToString
                        dataRow("SearchType") = searchItem.SearchType.ToString
                        dataRow("SearchField") = searchItem.SearchField.ToString
                        dataRow("ItemIndex") = searchItem.Index
                        dataRow("SearchString") = searchItem.SearchString.ToString
                        dataRow("StringValue") = searchItem.StringValue.ToString
                        dataRow("Operator") = searchItem.Oper.ToString
                        dataRow("HitsCount") = searchItem.HitsCount
                        dataRow("IsNumeric") = searchItem.IsNumeric
                        dataRow("CertificateId") = searchItem.CertificateId.tostring

                        dataRow.EndEdit()

                        dsResults.Tables("SearchItems").Rows.Add(dataRow)

                    End If

                End If

            Next


        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return Nothing
        End Try

        Return (dsResults)

    End Function

    ''' <summary>
    ''' Returns the first len characters when str is longer, otherwise str itself; a 60-character
    ''' value with len 50 keeps its first 50. A Nothing str throws.
    ''' </summary>
    Private Function StringLimit(str As String, len As Integer) As String

        If str.Length > len Then
            Return str.Substring(0, len)
        End If
        Return str

    End Function


    ''' <summary>
    ''' Loads the server results file fileref into the grid. It downloads the file to a temp file
    ''' and remembers fileref and attachment for a later Save(0). It reads the XML into an empty
    ''' clone of dsData and merges Contacts or Companies according to the SearchTable of the first
    ''' Searches row. It rebuilds the Search and its items through Controller, or makes a
    ''' placeholder search, then binds the grid. For contacts it can also refresh email addresses.
    ''' </summary>
    Public Sub ListResults(attachment As String, fileref As String)

        Dim myTempFile As String = Nothing
        Dim myDataSet As DataSet
        Dim mysearch As Search
        Dim searchItem As DataRow
        Dim contactsAreSelected As Boolean

        ' Unbinding first leaves the grid empty if any exit below happens before rebinding.
        DataGridView1.DataSource = Nothing
        BindingSource1.DataSource = Nothing

        myDataSet = Nothing
        mysearch = Nothing

        Try
            Cursor.Current = Cursors.WaitCursor

            'get file from server
            myTempFile = FileServer.ToTempFile(fileref)

            If myTempFile Is Nothing Then
                Application.ShowStatus(Me, "Cannot get results file from server")
                Exit Sub
            End If

            resultsFile = fileref
            attachmentKey = attachment

            Datasource.ContactsTable.Clear()

            'create empty dataset
            myDataSet = dsData.Clone

            'insert results
            myDataSet.ReadXml(myTempFile)

            ' A first Searches row whose SearchTable is neither Contacts nor Companies ends the
            ' method here. The grid then stays unbound.
            If myDataSet.Tables.Contains("Searches") Then
                If myDataSet.Tables("Searches").Rows.Count > 0 Then

                    If myDataSet.Tables("Searches").Rows(0).Item("SearchTable").ToString = "Contacts" Then
                        Datasource.ContactsTable.Clear()
                        ' Contacts was emptied just before, so after Merge the table holds exactly
                        ' the file's contact rows.
                        Datasource.ContactsTable.Merge(myDataSet.Tables("Contacts"))
                        contactsAreSelected = True

                    ElseIf myDataSet.Tables("Searches").Rows(0).Item("SearchTable").ToString = "Companies" Then
                        Datasource.CompaniesTable.Clear()
                        Datasource.CompaniesTable.Merge(myDataSet.Tables("Companies"))
                        contactsAreSelected = False

                    Else
                        Exit Sub

                    End If

                    ' The search and each saved SearchItems row are recreated through Controller,
                    ' and the search is marked Imported before the later switch to Desktop.
                    mySearch = Controller.CreateSearchObject(myDataSet.Tables("Searches").Rows(0))
                    mySEarch.Access = "Imported"

                    For Each searchItem In myDataSet.Tables("SearchItems").Rows
                        Controller.CreateSearchItem(searchItem)
                    Next

                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Exit Sub
        Finally
            Cursor.Current = Cursors.Default
        End Try

        ' With no Searches rows in the file, contactsAreSelected is still False. The placeholder
        ' therefore becomes a Companies search, and the Companies table is bound without anything
        ' being merged into it.
        If mysearch Is Nothing Then
            mysearch = New search With {.Name = "(Search details not known)", .SearchId = APPLICATION.Factory.GetStringKey}

            If contactsAreSelected Then
                mysearch.SearchFor = "Candidates"
                If myDataSet.Tables("Contacts").rows.Count > 0 Then
                    If myDataSet.Tables("Contacts").rows(0).item(1) = 1 Then
                        mySearch.SearchFor = "Clients"
                    End If
                End If
                mysearch.SearchTable = "Contacts"
            Else
                mysearch.SearchFor = "Companies"
                mysearch.SearchTable = "Companies"
            End If

            mysearch.State = SearchResults2.SearchState.Unchanged
            mysearch.IncludePlaced = False
            mysearch.SearchString = ""
            mysearch.Access = "Imported"
            mysearch.TeamCode = ""
            ' TeamCode comes from TeamAccessRules when it exists and stays empty otherwise.
            If TeamAccessRules IsNot Nothing Then
                mysearch.TeamCode = TeamAccessRules.GetTeamCode()
            End If


            Controller.Searches.Add(mysearch)

        End If

        mysearch.Access = "Desktop"
        Controller.ActiveSearch = mysearch
        Controller.SearchUpdated

        File.Delete(myTempFile)
        myDataSet.Dispose()

        'display
        BindingSource1.DataSource = dsData
        ' Contacts lists fill candidateStatus row by row as in OpenSearchFile. Companies lists set
        ' their columns once.
        If contactsAreSelected Then
            BindingSource1.DataMember = "Contacts"
            BindGrid()
            For Each row As DataRowView In BindingSource1
                candidateStatus.Add(row(0), row.Item("Check1"))
                row.EndEdit()
                ContactsCols()
            Next
        Else
            BindingSource1.DataMember = "Companies"
            BindGrid()
            CompaniesCols()
        End If

        OnShowResults()

        Controller.ShowTab("Search Results")

        ' Offered only for contact lists. Each row's Email is fetched from DataServer by
        ' ContactId, one call per row. AcceptChanges then marks these updates as unchanged.
        If contactsAreSelected AndAlso MessageBox.Show("Do you want to update the email addresses from the database?", "Update Email Addresses", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            Cursor.Current = Cursors.WaitCursor
            'update email addresses
            For Each dataRow As DataRowView In BindingSource1
                dataRow.Item("Email") = DataServer.GetItem("Contacts", dataRow.Item("ContactId").ToString, "Email")
                dataRow.EndEdit()
            Next
            Datasource.ContactsTable.AcceptChanges()
            Cursor.Current = Cursors.Default
        End If

    End Sub

    Private Sub DataGridView1_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles DataGridView1.DragEnter
        ' Accepts any drop effect, so every drag over the grid is allowed.
        e.Effect = DragDropEffects.All
    End Sub

    ''' <summary>
    ''' Expects comma-separated text whose first field is a kind and second an id. Kind 0 is a
    ''' contact, 1 a vacancy and ObjectType.Company a company, and each is accepted only when the
    ''' active search's SearchTable matches. For example "0,ABC" looks up contact ABC and clears its
    ''' Check1. Fewer than two fields or a non-integer kind are ignored.
    ''' </summary>
    Private Sub DataGridView1_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles DataGridView1.DragDrop
        Dim das As DataObject = e.Data
        Dim textarray As String()
        Dim dataRow As DataRow = Nothing

        If das.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
            textarray = das.GetData(DataFormats.CommaSeparatedValue, False).split(",")

            Dim kind As Integer
            If textarray.Length < 2 OrElse Not Integer.TryParse(textarray(0), kind) Then Exit Sub
            Select Case kind
                Case 0 'candidate
                    If Controller.ActiveSearch.SearchTable <> "Contacts" Then Exit Sub
                    dataRow = Datasource.FindContact(textarray(1))
                    dataRow.Item("Check1") = DBNull.Value
                    dataRow.EndEdit()

                Case 1 'vacancy
                    If Controller.ActiveSearch.SearchTable <> "Vacancies" Then Exit Sub
                    dataRow = Datasource.FindVacancy(textarray(1))

                Case ObjectType.Company 'company
                    If Controller.ActiveSearch.SearchTable <> "Companies" Then Exit Sub
                    dataRow = Datasource.FindCompany(textarray(1))

                Case Else
                    Exit Sub

            End Select

            ' Commits the found row so a cleared Check1 is not left as a pending change, then
            ' refreshes the status counts.
            dataRow.AcceptChanges()
            Application.ShowStatus(Me, BindingSource1.Count.ToString & " " & Controller.ActiveSearch.SearchFor & " " & DataGridView1.SelectedRows.Count.ToString & " selected")

        End If

    End Sub

    ''' <summary>
    ''' Moves BindingSource1 one row back, staying at 0 at the start, and returns the current row's
    ''' CompanyId. From position 3 it returns row 2's id, and from 0 it returns the first row's id
    ''' again. It returns an empty string when the Companies table is empty or after showing an
    ''' error.
    ''' </summary>
    Public Function Back() As String

        Try
            If dsData.Tables("Companies").Rows.Count = 0 Then Return ""

            BindingSource1.Position -= 1
            If BindingSource1.Position <= 0 Then
                BindingSource1.Position = 0
            End If
            Return BindingSource1.Current("CompanyId")

        Catch ex As Exception

            MessageBox.Show(ex.ToString)
            Return ""

        End Try

    End Function


End Class
