' Handles the link labels, buttons and menu items on the DalroNor form that pick or act on values
' of the contact row current in BindingSource1. Most pickers follow one pattern: commit pending
' edits with EndEdit, clear and refill the shared ContextMenu1 from a DataView or table, and show
' it under the related text box. Per-menu click handlers such as SubLocationSelection and
' Company_Select then write the clicked item's Text, and for companies its Tag, into the current
' row. Other links open modal dialogs, store their result in the row and may refresh the tree
' panel with ShowTreePanel. The dial links pass a number either to the factory phone object or,
' when spsClickToDial is set, to SPSCTD, which sends an HTTP POST built from a services row.
Imports RestSharp
Imports RSObjectModel

Partial Public Class DalroNor
    Inherits Form

    ''' <summary>
    ''' Acts only while the caption reads "discipline". If the Disciplines table has a ParentId
    ''' column, the choice goes through the SelectDisciplines dialog. Otherwise the menuSource
    ''' disciplines are listed by name in ContextMenu1.
    ''' </summary>
    Private Sub LinkLabel18_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel18.LinkClicked

        Try
            ' Moving focus off TextBox8 first lets its binding take any typed text, so the EndEdit
            ' below commits it.
            TextBox8.Focus()
            BindingSource1.EndEdit()

            ' The caption is lowered before comparing, so "Discipline" and "DISCIPLINE" both pass;
            ' any other text ends the handler with no effect.
            If Not String.Equals(LinkLabel18.Text.ToLower, "discipline") Then Exit Sub

            ' On the dialog path an OK result goes to TextBox8, to the row's Discipline field and
            ' to Datasource.DisciplineChanged for this contact. The Exit Sub then skips the menu
            ' path.
            If CustomTables.Tables("Disciplines").Columns.Contains("ParentId") Then
                Dim selectDiscipline = New SelectDisciplines
                If selectDiscipline.ShowDialog = DialogResult.OK Then
                    TextBox8.Text = selectDiscipline.SelectedDiscipline
                    BindingSource1.Current("Discipline") = selectDiscipline.SelectedDiscipline
                    Datasource.DisciplineChanged(sContactId, selectDiscipline.SelectedDiscipline)
                End If
                BindingSource1.EndEdit()
                selectDiscipline.Dispose()
                Exit Sub
            End If
            RemoveHandlers()

            ' ContextMenu1 is shared by every picker in this file, so old items are removed before
            ' each rebuild.
            ContextMenu1.MenuItems.Clear()
            Dim _view As DataView = menuSource.Disciplines
            ' A missing or empty view leaves the cleared menu unshown.
            If _view Is Nothing Then Exit Sub
            If _view.Count = 0 Then Exit Sub
            _view.Sort = "Discipline ASC"
            For Each _dataRowView As DataRowView In _view
                ContextMenu1.MenuItems.Add(_dataRowView("Discipline").ToString(), New System.EventHandler(AddressOf Discp_Click))
            Next
            ContextMenu1.MenuItems.Add("----------------")
            ContextMenu1.MenuItems.Add("Clear Discipline", New System.EventHandler(AddressOf Discp_Clear))
            ContextMenu1.Show(TextBox8, New Point(10, 10))
            _view.Dispose()
        Catch ex As Exception
            MessageBox.Show("DalroNor " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Works in two modes. With text in TextBox12 it acts as a search: at least 3 characters are
    ''' required and at most 20 matches are listed. With an empty box it lists all locations,
    ''' putting rows with Collation=1 first when that column exists.
    ''' </summary>
    Private Sub LinkLabel19_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel19.LinkClicked
        Try

            BindingSource1.EndEdit()
            RemoveHandlers()

            ContextMenu1.MenuItems.Clear()
            Dim view As DataView = menuSource.Locations
            If Not String.IsNullOrEmpty(TextBox12.Text.Trim) Then
                If TextBox12.Text.Count < 3 Then
                    MessageBox.Show("Put in 3 or more characters as a filter")
                    view.Dispose()
                    Exit Sub
                End If
                ' The typed text goes through LikeText and is wrapped in asterisks, so the filter
                ' matches it anywhere in Location.
                view.RowFilter = String.Format("Location like '*{0}*'", LikeText(TextBox12.Text))
                ' Too many matches end the handler before any menu is shown; for example, 21
                ' matching rows give only the message.
                If view.Count > 20 Then
                    MessageBox.Show("Too many locations - please refine the filter")
                    view.Dispose()
                    Exit Sub
                End If
                For Each dataRow As DataRowView In view
                    ContextMenu1.MenuItems.Add(dataRow("Location").ToString(), New System.EventHandler(AddressOf Users6_Click))
                Next
                ContextMenu1.Show(TextBox12, New Point(10, 10))
                view.Dispose()
                Exit Sub
            End If
            ' The same view is walked twice: first with Collation=1, then unfiltered, taking rows
            ' whose Collation is null or 0. Rows with any other Collation value appear in neither
            ' pass.
            If view.Table.Columns.Contains("Collation") Then
                view.RowFilter = "Collation=1"
                For Each dataRow As DataRowView In view
                    ContextMenu1.MenuItems.Add(dataRow("Location").ToString(), New System.EventHandler(AddressOf Users6_Click))
                Next
                view.RowFilter = ""
                For Each dataRow As DataRowView In view
                    ' Null rows are caught before the = 0 test, because the late-bound comparison
                    ' is not defined for a DBNull operand.
                    If dataRow.Row.IsNull("Collation") Then
                        ContextMenu1.MenuItems.Add(dataRow("Location").ToString(), New System.EventHandler(AddressOf Users6_Click))
                    Else
                        If dataRow("Collation") = 0 Then
                            ContextMenu1.MenuItems.Add(dataRow("Location").ToString(), New System.EventHandler(AddressOf Users6_Click))
                        End If
                    End If
                Next
            Else
                For Each dataRow As DataRowView In view
                    ContextMenu1.MenuItems.Add(dataRow("Location").ToString(), New System.EventHandler(AddressOf Users6_Click))
                Next
            End If
            ContextMenu1.Show(TextBox12, New Point(10, 10))
            view.Dispose()
        Catch ex As Exception
            MessageBox.Show("DalroNor " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only with a current row and the caption "source". It lists the SourceType rows ordered
    ''' by TypeValue and shows the menu under TextBox11.
    ''' </summary>
    Private Sub LinkLabel20_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel20.LinkClicked
        Try
            If BindingSource1.Current Is Nothing Then Exit Sub
            If Not String.Equals(LinkLabel20.Text.ToLower, "source") Then Exit Sub
            ' Focusing Panel1 takes focus off any bound text box, so its pending text reaches the
            ' row before EndEdit.
            Panel1.Focus()
            BindingSource1.EndEdit()
            RemoveHandlers()
            ContextMenu1.MenuItems.Clear()
            Dim _view As DataView = menuSource.SourceType
            _view.Sort = "TypeValue ASC"
            For Each _dataRowView As DataRowView In _view
                ' Each item's caption is the third column (index 2) of the SourceType row.
                ContextMenu1.MenuItems.Add(_dataRowView(2).ToString(), New System.EventHandler(AddressOf Users3_Click))
            Next
            ContextMenu1.Show(TextBox11, New Point(10, 10))
            _view.Dispose()
        Catch ex As Exception
            MessageBox.Show("DalroNor " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by LinkLabel21 and LinkLabel38. The dialog result is copied to _result before
    ''' Dispose, so the form can be released before the test. The tree panel is refreshed only on
    ''' OK.
    ''' </summary>
    Private Sub LinkLabel21_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel21.LinkClicked, LinkLabel38.LinkClicked
        BindingSource1.EndEdit()
        Dim _langform = New LangsAndNations(sContactId)
        Dim _result = _langform.ShowDialog
        _langform.Dispose()
        If _result = DialogResult.OK Then
            ShowTreePanel(sContactId)
        End If
    End Sub

    Private Sub LinkLabel2_LinkClicked_1(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

        Dim selectJobTitle = New SelectJobTitle
        ' SingleSelect is set before ShowDialog is called.
        selectJobTitle.SingleSelect()
        If selectJobTitle.ShowDialog = DialogResult.OK Then
            ' The first entry with a non-empty Value is used and the rest are ignored; for
            ' example, entries "" and "Manager" give "Manager".
            For Each _item In selectJobTitle.SelectedTitles
                If Not String.IsNullOrEmpty(_item.Value) Then
                    TextBox2.Text = _item.Value
                    BindingSource1.Current("JobTitle") = TextBox2.Text
                    Exit For
                End If
            Next
            ' EndEdit runs on OK even if every returned Value was empty.
            BindingSource1.EndEdit()
        End If
        selectJobTitle.Dispose()
    End Sub

    Private Sub LinkLabel22_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel22.LinkClicked
        ' And does not short-circuit, so the Descriptor conversion runs on every click. The fixed
        ' Single/Family choices appear only for a core company on a Candidates row.
        If Settings.IsCoreCompany And CInt(BindingSource1.Current("Descriptor")) = RRModule.Candidates Then
            ContextMenu1.MenuItems.Clear()
            ContextMenu1.MenuItems.Add("Single", New EventHandler(AddressOf SubLocationSelection))
            ContextMenu1.MenuItems.Add("Family", New EventHandler(AddressOf SubLocationSelection))
            ContextMenu1.Show(TextBox12, New Point(10, 10))
        Else
            If Not String.IsNullOrEmpty(TextBox12.Text.Trim) Then
                ' Single quotes are doubled so a location such as St John's becomes St John''s in
                ' the Select expression. A name with no match ends the handler silently.
                Dim _loc = dtLocations.Select(String.Format("Location = '{0}'", TextBox12.Text.Trim.Replace("'", "''")))
                If _loc.Count = 0 Then Exit Sub
                Dim _subloc As New DataView(CustomTables.Tables("SubLocations"))
                ' The first column of the first matching location row serves as the LocationId. If
                ' several locations share the name, only the first is used.
                _subloc.RowFilter = String.Format("LocationId = '{0}'", _loc(0)(0).ToString.Trim)
                If _subloc.Count = 0 Then
                    _subloc.Dispose()
                    Exit Sub
                End If
                _subloc.Sort = "SubLocation ASC"
                ContextMenu1.MenuItems.Clear()
                For Each _dr As DataRowView In _subloc
                    ' Each item's caption is the second column (index 1) of the SubLocations row.
                    ContextMenu1.MenuItems.Add(_dr(1).ToString, New System.EventHandler(AddressOf SubLocationSelection))
                Next
                ContextMenu1.Show(TextBox12, New Point(10, 10))
                _subloc.Dispose()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Serves both the Single/Family items and the sublocation items, so whichever list was shown,
    ''' the clicked caption becomes SubLocation. It reads the caption through late binding on
    ''' sender.
    ''' </summary>
    Private Sub SubLocationSelection(sender As Object, e As EventArgs)
        TextBox13.Text = sender.text
        BindingSource1.Current("SubLocation") = sender.text
        BindingSource1.EndEdit()

    End Sub

    Private Sub LinkLabel23_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel23.LinkClicked
        Dim _form As UsersExplorer = Nothing
        Try
            'changes the responsible user
            If Not Settings.CanChangeUsername Then
                ' Users who may change usernames pass at once; anyone else must be a manager, or
                ' nothing happens.
                If Not Settings.IsManager Then Exit Sub
            End If
            ' The old name is read before the dialog changes TextBox18, so the log can record both
            ' names.
            Dim oldUser As String = TextBox18.Text
            _form = New UsersExplorer
            If _form.ShowDialog = DialogResult.Cancel Then
                _form.Dispose()
                Exit Sub
            End If
            TextBox18.Text = _form.SelectedUser
            BindingSource1.Current("UserId") = _form.SelectedUserId
            BindingSource1.Current("Username") = _form.SelectedUser
            BindingSource1.EndEdit()
            _form.Dispose()
            ' The log is keyed by the first column of the current row and names the old user, the
            ' new user and the logged-in user.
            Datasource.CreateLog(0, BindingSource1.Current(0), "User changed from " & oldUser & " to " & TextBox18.Text & " by " & sLogInName, "", 1, DateTime.Now, "")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The company search needs at least 2 characters after trimming.
        If TextBox3.Text.Trim.Length < 2 Then
            MessageBox.Show("Please enter a partial company name of 2 or more characters for lookup")
            Exit Sub
        End If
        ' The text becomes a prefix filter with quotes doubled; for example, "Ac" gives
        ' CompanyName LIKE 'Ac%'.
        Dim _dt As DataTable = DataServer.GetCompaniesIndex(String.Format("CompanyName LIKE '{0}%'", TextBox3.Text.Trim.Replace("'", "''")))
        ' More than 25 rows, such as 26, shows a message instead of the menu.
        If _dt.Rows.Count > 25 Then
            MessageBox.Show("Too many names returned - please enter a longer partial company name")
            _dt.Dispose()
            Exit Sub
        End If
        Dim canSeeRestricted As Boolean = Settings.AllowRestrictedAccess
        ContextMenu1.MenuItems.Clear()
        For Each _row As DataRow In _dt.Rows
            If _row.IsNull("Restricted") Then
                ' Each item's Tag carries CompanyId, which Company_Select reads back.
                ContextMenu1.MenuItems.Add(_row("CompanyName").ToString(), New System.EventHandler(AddressOf Company_Select)).Tag = _row("CompanyId").ToString()
            Else
                ' A null Restricted value counts as unrestricted. A set value hides the company
                ' only when it is true and the user lacks restricted access.
                If Not (_row("Restricted") And Not canSeeRestricted) Then
                    ContextMenu1.MenuItems.Add(_row("CompanyName").ToString(), New System.EventHandler(AddressOf Company_Select)).Tag = _row("CompanyId").ToString()
                End If
            End If
        Next
        _dt.Dispose()
        ContextMenu1.Show(TextBox3, New Point(5, 15))
    End Sub

    ''' <summary>
    ''' Copies the chosen name and CompanyId into the row, then takes Sector and the work phone from
    ''' the Companies record. For a Clients row it also copies the company's main address.
    ''' </summary>
    Private Sub Company_Select(ByVal sender As Object, ByVal e As EventArgs)
        BindingSource1.Current.item("Company") = sender.text
        BindingSource1.Current.item("CompanyId") = sender.tag.ToString()
        ' a chosen name is no hand edit (EndEdit); Mono keeps the typed flag when the text is set
        TextBox3.Modified = False
        RemoveHandlers()
        Try
            Cursor.Current = Cursors.WaitCursor
            ' GetItem reads the Sector column of the Companies record whose key is the item's Tag.
            BindingSource1.Current("Sector") = Application.DataService.DataServer.GetItem("Companies", CType(sender, System.Windows.Forms.MenuItem).Tag, "Sector")
            If CInt(BindingSource1.Current("Descriptor")) = RRModule.Clients Then
                ' The address lookup needs a non-empty company id. It uses the first Addresses row
                ' whose ContactId is that id and whose Department is "main".
                If Not String.IsNullOrEmpty(sender.tag.ToString) Then
                    Dim _dt2 = DataServer.SQLQuery(String.Format("Select Address1, Address2, Address3, City, Postcode, County, Country From Addresses where ContactId='{0}' AND Department='main'", sender.tag.ToString.Replace("'", "''")))
                    If _dt2.Rows.Count > 0 Then
                        BindingSource1.Current("Address1") = _dt2.Rows(0)("Address1").ToString
                        BindingSource1.Current("Address2") = _dt2.Rows(0)("Address2").ToString
                        BindingSource1.Current("Address3") = _dt2.Rows(0)("Address3").ToString
                        BindingSource1.Current("City") = _dt2.Rows(0)("City").ToString
                        BindingSource1.Current("Postcode") = _dt2.Rows(0)("Postcode").ToString
                        BindingSource1.Current("Country") = _dt2.Rows(0)("Country").ToString
                        BindingSource1.Current("County") = _dt2.Rows(0)("County").ToString
                        BindingSource1.EndEdit()
                        SetAddress()
                    End If
                    _dt2.Dispose()
                End If
            End If
            Button2.BackColor = SystemColors.Window
            ' The work phone is always replaced by the company's TelNo, whatever the Descriptor:
            ' as typed in TelTemplate (TextBox4's column, shown at once), digits only in WorkTel.
            BindingSource1.Current("TelTemplate") = Application.DataService.DataServer.GetItem("Companies", CType(sender, System.Windows.Forms.MenuItem).Tag, "TelNo")
            BindingSource1.Current("WorkTel") = RemoveSpaces(BindingSource1.Current("TelTemplate"))
            TextBox4.Text = BindingSource1.Current("TelTemplate")

        Catch ex As Exception
            MessageBox.Show(ex.ToString)

        Finally
            ' Finally restores the cursor and commits the row whether or not a lookup failed.
            Cursor.Current = Cursors.Default
            BindingSource1.EndEdit()
        End Try

    End Sub

    Private Sub LinkLabel26_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel26.LinkClicked
        ' A postcode is required before any map is opened.
        If String.IsNullOrEmpty(BindingSource1.Current("Postcode").ToString) Then
            MessageBox.Show("Please enter a post code into the address")
            Exit Sub
        End If
        ' Spaces become %20, so "AB1 2CD" is sent as "AB1%202CD". The host part comes from
        ' Settings.GoogleMapRef.
        Process.Start("msedge.exe", "http://maps." & Settings.GoogleMapRef & "/maps?q=" & BindingSource1.Current("Postcode").ToString.Replace(" ", "%20"))
    End Sub

    Private Sub MenuItem20_Click(sender As Object, e As EventArgs) Handles MenuItem20.Click
        ' Copies VoIPReference only when the contacts table has that column and the value is
        ' non-empty.
        If Datasource.ContactsTable.Columns.Contains("VoIPReference") Then
            If Not String.IsNullOrEmpty(BindingSource1.Current("VoIPReference").ToString) Then Clipboard.SetDataObject(BindingSource1.Current("VoIPReference").ToString)
        End If
    End Sub

    Private Sub LinkLabel27_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel27.LinkClicked
        Dim tzs As TimeZoneSelector = Nothing
        ' Does nothing unless the contacts table has TimeZoneName. On OK the zone is stored and
        ' the tree panel refreshed; the dialog is disposed either way.
        If Datasource.ContactsTable.Columns.Contains("TimeZoneName") Then
            tzs = New TimeZoneSelector
            If tzs.ShowDialog = DialogResult.OK Then
                BindingSource1.Current("TimeZoneName") = tzs.TimeZone
                BindingSource1.EndEdit()
                ShowTreePanel(sContactId)
            End If
            If tzs IsNot Nothing Then tzs.Dispose()
        End If
    End Sub

    Private Sub LinkLabel28_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel28.LinkClicked
        ' A website containing "linkedin" in any case is opened directly.
        If Not String.IsNullOrEmpty(BindingSource1.Current("WebSite").ToString) Then
            If BindingSource1.Current("WebSite").ToString.ToLower.Contains("linkedin") Then
                Process.Start("msedge.exe", BindingSource1.Current("WebSite").ToString)
                Exit Sub
            End If
        End If
        ' Otherwise, or with no website, the Ref of the first Attachments row whose AttachmentType
        ' is 50 is opened, if one exists.
        Dim _row = ds.Tables("Attachments").Select("AttachmentType=50")
        If _row.Length > 0 Then
            Process.Start("msedge.exe", _row(0)("Ref").ToString)
        End If
    End Sub

    Private Sub MenuItem21_Click(sender As Object, e As EventArgs) Handles MenuItem21.Click
        'Lists
        If Application.DataService.DataServer.SQLQuery("select * from information_schema.tables where table_name ='collections'").Rows.Count = 0 Then
            MessageBox.Show("You must update your database to use this facility")
            Exit Sub
        End If
        Dim noteform As ListSelection = Nothing
        Dim lm As ListsModel = Nothing
        Try
            noteform = New ListSelection(2)
            ' Cancel and an empty list id leave from inside Try, so Finally still disposes the
            ' dialog.
            If noteform.ShowDialog = DialogResult.Cancel Then
                Exit Sub
            End If
            If String.IsNullOrEmpty(noteform.SelectedListId) Then Exit Sub
            If lm Is Nothing Then lm = New ListsModel()

            lm.CurrentListId = noteform.SelectedListId
            lm.CurrentListName = noteform.SelectedListName

            ' The chosen list's id and name are copied into a new ListsModel, which adds this
            ' contact to that list.
            lm.AddContactToList(sContactId, lm.CurrentListName, lm.CurrentListId)
            MessageBox.Show("Contact added to " & lm.CurrentListName)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            If noteform IsNot Nothing Then
                noteform.Dispose()
            End If
            lm = Nothing
            noteform = Nothing
        End Try
    End Sub

    Private Sub MenuItem23_Click(sender As Object, e As EventArgs) Handles MenuItem23.Click
        Dim form As UsersExplorer = Nothing
        Try
            ' The UsersExplorer is opened with "AllocatedTo". The chosen name is stored in
            ' KeySkill, and an empty name changes nothing.
            form = New UsersExplorer("AllocatedTo")
            If form.ShowDialog = DialogResult.Cancel Then Exit Sub
            Dim tName As String = form.SelectedUser
            If String.IsNullOrEmpty(tName) Then Exit Sub
            BindingSource1.Current("KeySkill") = tName
            BindingSource1.EndEdit()
            ShowTreePanel(sContactId)
        Catch ex As Exception

        Finally
            form.Dispose()
        End Try

    End Sub

    Private Sub MenuItem25_Click(sender As Object, e As EventArgs) Handles MenuItem25.Click
        ' Opens ListSelection with the contact's display name and id, then disposes it after the
        ' modal call.
        Dim noteform As New ListSelection(BindingSource1.Current("DisplayName").ToString, sContactId)
        noteform.ShowDialog()
        noteform.Dispose()
    End Sub


    Private Sub LinkLabel29_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel29.LinkClicked
        ' Each dial link passes one column to SPSCTD and another to MakeThatCall; here they are
        ' JobCategory and DirectTel. The Boolean from SPSCTD is discarded.
        If spsClickToDial Then
            SPSCTD(BindingSource1.Current("JobCategory").ToString)
        Else
            MakeThatCall(BindingSource1.Current("DirectTel").ToString)
        End If
    End Sub

    Private Sub LinkLabel31_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel31.LinkClicked
        If spsClickToDial Then
            ' As the note at Company_Select shows, TelTemplate holds the number as typed, while
            ' WorkTel holds digits only.
            SPSCTD(BindingSource1.Current("TelTemplate").ToString)
        Else
            MakeThatCall(BindingSource1.Current("WorkTel").ToString)
        End If
    End Sub

    Private Sub LinkLabel32_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel32.LinkClicked
        If spsClickToDial Then
            SPSCTD(BindingSource1.Current("HomeTelTemplate").ToString)
        Else
            MakeThatCall(BindingSource1.Current("HomeTel").ToString)
        End If
    End Sub

    Private Sub MakeThatCall(telNo As String)
        ' An empty number is ignored. With no phone object from Application.Factory nothing
        ' happens, and a False from PlaceCall shows a message.
        If String.IsNullOrEmpty(telNo) Then Exit Sub
        Dim _voip = Application.Factory.PhoneObj
        If _voip IsNot Nothing Then
            If Not _voip.PlaceCall(telNo) Then MessageBox.Show("Call Not made")
        End If

    End Sub

    ''' <summary>
    ''' Builds one URL holding every parameter. The source number is the user's DonkyUserId, the
    ''' dial number comes from SPSTelConditioning, and the first ServiceType=48 row supplies the
    ''' base URL (ConnectionString), both caller ids (ItemValue1) and the LogonName and Password. It
    ''' returns False at the first empty piece, and True only when the response text contains "204".
    ''' </summary>
    Private Function SPSCTD(telNo As String) As Boolean

        ' If userId has no row, Find returns Nothing and this line throws; the Try below covers only
        ' the upload, so the exception reaches the calling link handler.
        Dim sourceNo = dtUsers.Rows.Find(userId)("DonkyUserId").ToString.Trim
        If String.IsNullOrEmpty(sourceNo) Then Return False
        Dim dialNo = SPSTelConditioning(telNo)
        If String.IsNullOrEmpty(dialNo) Then Return False
        Dim _row = dtServices.Select("ServiceType=48")
        If _row.Length = 0 Then Return False
        Dim connectionString As String = _row(0)("ConnectionString").ToString
        Dim callerId As String = _row(0)("ItemValue1").ToString
        Dim auth_username As String = _row(0)("LogonName").ToString
        Dim auth_password As String = _row(0)("Password").ToString
        Dim completeURl = String.Format("{0}?auth_username={1}&auth_password={2}&stype=&snumber={3}&cnumber={4}&callerid1={5}&callerid2={6}", connectionString, auth_username, auth_password, dialNo, sourceNo, callerId, callerId)
        Using client As New Net.WebClient
            ' These ServicePointManager settings are process-wide, so TLS 1.2 applies to this POST
            ' and to later requests in the process.
            System.Net.ServicePointManager.Expect100Continue = True
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            Dim values As New Specialized.NameValueCollection
            Dim arrResult() As Byte
            Try
                ' An empty NameValueCollection makes a POST with no form fields, since everything
                ' travels in the query string.
                arrResult = client.UploadValues(completeURl, "POST", values)
            Catch ex As Net.WebException
                MessageBox.Show("Call Not made")
                Return False
            End Try
            ' The response bytes are read as ASCII text before the "204" search.
            If System.Text.Encoding.ASCII.GetString(arrResult).Contains("204") Then Return True
        End Using
        Return False
    End Function

    Private Sub LinkLabel33_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel33.LinkClicked
        ' The display name comes from the row at index, not from BindingSource1.Current.
        Form1.MVC2.ShowCalendar(sContactId, BindingSource1.Item(index)("DisplayName").ToString)
    End Sub

    Private Sub LinkLabel34_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel34.LinkClicked
        Dim form = New SetCallPlan(sContactId)
        form.ShowDialog()
        form.Dispose()
    End Sub

    Private Sub LinkLabel30_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel30.LinkClicked
        ' The tooltip is attached on click, so it shows on hovers after the first click.
        ToolTip5.SetToolTip(LinkLabel30, "Formatting of phone numbers has changed." & vbCrLf & "What you entered is what you get ! But you can search " & vbCrLf & "for phone numbers without spaces in the Search.")
    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click
        ' Clicking the label runs the MenuItem18 handler with Me as sender and no event arguments.
        MenuItem18_Click(Me, Nothing)
    End Sub
End Class
