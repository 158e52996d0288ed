' Handles the link labels and a few other controls on the company panel. Each handler reads or
' writes the current company row through BindingSource1 and calls EndEdit so the change reaches
' the bound dataset. Many handlers clear and rebuild the shared ContextMenu1, then attach a click
' handler that completes the choice when an item is picked. Sector changes made here can be copied
' to every contact row of the company in DataSource.ContactsTable, and ShowSegments then redraws
' the panel. Some features first check that a column or table exists and stop with a message when
' the database lacks it.
Imports System.Data.SqlClient
Imports RSDataService
Imports System.Globalization
Imports RSObjectModel

Partial Public Class CompanyPanel
    Inherits System.Windows.Forms.Form

#Region "PanelControlsDeclarations"
#End Region

    ''' <summary>
    ''' Acts only when the Companies table has an Email column, a row is current and its trimmed
    ''' email is non-blank. EndEdit runs before the email is read so that an address still being
    ''' typed is used. The mailer is then given the calling document, the company name and address
    ''' as an anonymous recipient, and a log entry keyed by the row's first column.
    ''' </summary>
    Private Sub LinkLabel7_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel7.LinkClicked
        If dsData.Tables("Companies").Columns.Contains("Email") Then
            If Not BindingSource1.Current Is Nothing Then
                Dim frm As Emailer2
                BindingSource1.EndEdit()
                If Not BindingSource1.Current("Email").ToString.Trim = "" Then
                    frm = CType(RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer", DataSource), Emailer2)
                    frm.SetCallingDoc(doc)
                    frm.AnonEmail(BindingSource1.Current("CompanyName").ToString, "Company", BindingSource1.Current("Email").ToString.Trim)
                    frm.LogRecipient(BindingSource1.Current(0), "Company")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the sector picker, and on OK adds a SectorInstances row for the company unless a live
    ''' row for that sector already exists. The sector is then written to the company and optionally
    ''' to its contacts. For a prime sector it is also written straight to Contracts2 in the
    ''' database.
    ''' </summary>
    Private Sub LinkLabel8_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel8.LinkClicked
        BindingSource1.EndEdit()
        Try
            Dim objSector As New SelectSector(CType(Application.Settings, AlveRa.Settings).ShowTeamSectors)
            If objSector.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim dvSector As DataTable = dsData.Tables("SectorInstances")
                For Each sectorRow As DataRow In dvSector.Rows
                    ' Deleted rows are skipped because reading a field of a deleted DataRow
                    ' throws, and a deleted instance must not block re-adding the same sector.
                    If Not sectorRow.RowState = DataRowState.Deleted Then
                        ' Leaving here still runs the Finally block, but ShowSegments is not
                        ' called because the company is unchanged.
                        If sectorRow("SectorId").ToString.Equals(objSector.SelectedSectorId) Then objSector.Dispose() : Exit Sub
                    End If
                Next
                ' Instance of this particular sector does not exist and so lets add it for this company.-----------
                Dim NewRow As DataRow = dvSector.NewRow
                ' Columns are set by position: 0 is a new key, 1 the owning object (the company)
                ' and 2 the sector id. CreateSectorInstance writes the same layout.
                NewRow.Item(0) = Application.Factory.GetStringKey()
                NewRow.Item(1) = companyId
                NewRow.Item(2) = objSector.SelectedSectorId
                dvSector.Rows.Add(NewRow)
                ' Or evaluates both sides. With Sector blank the chosen sector is set whether or
                ' not it is prime. With Sector "Retail", a prime choice replaces it and a
                ' non-prime choice leaves it.
                If String.IsNullOrEmpty(BindingSource1.Current("Sector").ToString) Or objSector.PrimeSector Then
                    BindingSource1.Current("Sector") = objSector.SelectedSector
                End If
                ' The prompt appears whenever ContactsTable holds any rows, even if none of them
                ' belong to this company.
                If DataSource.ContactsTable.Rows.Count > 0 Then
                    If MessageBox.Show("Do you want to update all the Client/candidate Sectors ?", "Sector Changed", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        ' we want to add a sector instance for each contact
                        For Each row As DataRow In DataSource.ContactsTable.Rows
                            ' Each contact of this company gets its instance through a direct database insert. The
                            ' company's own instance stays as a pending row in the dataset.
                            If row.Item("CompanyId").ToString = companyId Then
                                ' Contacts get their instance through a direct insert, so an
                                ' existing contact instance is left as it is. Sector on the
                                ' contact row is overwritten only for a prime sector.
                                CreateSectorInstance(row.Item("ContactId").ToString, objSector.SelectedSectorId)
                                If objSector.PrimeSector Then row.Item("Sector") = objSector.SelectedSector
                            End If
                            row.EndEdit()
                        Next
                    End If
                End If
                BindingSource1.EndEdit()
                If objSector.PrimeSector Then
                    Cursor.Current = Cursors.WaitCursor
                    ' Single quotes are doubled so the values stay inside the SQL string literals.
                    ' This update runs at once and does not wait for the dataset to be saved.
                    Dim strSQL As String = String.Format("Update Contracts2 Set Sector='{0}' Where CompanyId='{1}'", Replace(objSector.SelectedSector, "'", "''"), Replace(companyId, "'", "''"))
                    RRdata.DataSave.SQLNonQuery(strSQL)
                End If
            End If
            ' On the cancel path the dialog is also disposed here, and ShowSegments still redraws
            ' using the current Sector.
            objSector.Dispose()
            ShowSegments(companyId, BindingSource1.Current("Sector").ToString)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' Resets the wait cursor set above or left by CreateSectorInstance calls.
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Inserts the instance in the database only if none exists for this sector and object, then
    ''' reads it back. The local row is mirrored only when the stored key equals the key generated
    ''' here. AcceptChanges marks that mirrored row as unchanged, so a later dataset save will not
    ''' insert it a second time.
    ''' </summary>
    Private Sub CreateSectorInstance(ByVal objId As String, ByVal sectorId As String)
        ' Placeholders: {0} is the sector id, {1} the new key and {2} the object id. The Values
        ' order (key, object, sector) matches column positions 0, 1 and 2.
        Dim strSQL As String = "If Not Exists(Select * From SectorInstances where SectorId='{0}' AND ObjectId='{2}') Insert Into SectorInstances Values ('{1}','{2}','{0}')"
        Dim dvSector As DataTable = dsData.Tables("SectorInstances")
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim key As String = Application.Factory.GetStringKey()
            Application.DataService.Datasave.SQLNonQuery(String.Format(strSQL, Replace(sectorId, "'", "''"), Replace(key, "'", "''"), Replace(objId, "'", "''")))
            Dim dtStored As DataTable = Application.DataService.DataServer.SQLQuery(String.Format("Select * From SectorInstances where SectorId='{0}' AND ObjectId='{1}'", Replace(sectorId, "'", "''"), Replace(objId, "'", "''")))
            ' Example: a contact already holds this sector under key K1. The insert is skipped,
            ' the read-back returns K1, which differs from the new key, so nothing is added
            ' locally.
            If dtStored.Rows.Count = 0 OrElse Not dtStored.Rows(0).Item(0).ToString.Equals(key) Then Exit Sub

            Dim NewRow As DataRow = dvSector.NewRow
            NewRow.Item(0) = key
            NewRow.Item(1) = objId
            NewRow.Item(2) = sectorId
            dvSector.Rows.Add(NewRow)
            NewRow.AcceptChanges()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Lists the segments of the selected tree node's sector. It works only when the node is named
    ''' SectorInstances and has a non-empty Tag. The node text is the sector name passed to
    ''' menuSource.Segments.
    ''' </summary>
    Private Sub LinkLabel9_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel9.LinkClicked
        Dim dvSegments As DataView
        Try
            BindingSource1.EndEdit()
            ContextMenu1.MenuItems.Clear()
            If TreeView1.SelectedNode Is Nothing Then
                Exit Sub
            Else
                If TreeView1.SelectedNode.Tag = "" Then Exit Sub
                If Not TreeView1.SelectedNode.Name.ToString.Equals("SectorInstances") Then Exit Sub
                Dim SectorId As String = CStr(TreeView1.SelectedNode.Tag)
                dvSegments = RRdata.menuSource.Segments(TreeView1.SelectedNode.Text.ToString)
                If ContextMenu1.MenuItems.Count > 0 And dvSegments.Count > 0 Then ContextMenu1.MenuItems.Add("-------------------")
                For Each row As DataRowView In dvSegments
                    ContextMenu1.MenuItems.Add(row(1).ToString, AddressOf Segments_Click)
                    ' Each item's Tag holds the segment row's first column for Segments_Click to
                    ' use.
                    ContextMenu1.MenuItems(ContextMenu1.MenuItems.Count - 1).Tag = row(0)
                Next
                dvSegments.Dispose()
            End If
        Catch ex As Exception
            MessageBox.Show("CompanyPanel " & ex.ToString)
        End Try
        ' Exit Sub above skips this line, so the menu is shown only after a normal run or after an
        ' exception. After an exception it holds whatever items were added before the failure.
        ContextMenu1.Show(TreeView1, New Point(10, 10))
    End Sub

    ''' <summary>
    ''' Builds a six-item rating menu with Tags 0 to 5 for Stars_Click.
    ''' </summary>
    Private Sub LinkLabel10_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel10.LinkClicked
        If Not DataSource.CompaniesTable.Columns.Contains("StarRating") Then
            MessageBox.Show("You must update your database to use this feature")
            Exit Sub
        End If
        ContextMenu1.MenuItems.Clear()
        ContextMenu1.MenuItems.Add("None", AddressOf Stars_Click).Tag = 0
        ContextMenu1.MenuItems.Add("1 Star", AddressOf Stars_Click).Tag = 1
        For i = 2 To 5
            ContextMenu1.MenuItems.Add(i.ToString & " Stars", AddressOf Stars_Click).Tag = i
        Next
        ContextMenu1.Show(LinkLabel10, New Point(10, 20))
    End Sub

    ''' <summary>
    ''' Offers locations for TextBox6 in one of two modes. With filter text, it lists up to 20
    ''' locations containing the text. Without text, it lists all locations, ordered by the
    ''' Collation column when that column exists.
    ''' </summary>
    Private Sub LinkLabel11_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel11.LinkClicked
        Dim objView As DataView
        Try
            TextBox6.Focus()
            BindingSource1.EndEdit()
            ContextMenu1.MenuItems.Clear()
            objView = RRdata.menuSource.Locations
            If TextBox6.Text <> "" Then
                ' Count here counts characters, so "Lo" (2) is refused and "Lon" (3) is accepted.
                If TextBox6.Text.Count < 3 Then
                    MessageBox.Show("Put in 3 or more characters as a filter")
                    objView.Dispose()
                    Exit Sub
                End If
                ' LikeText prepares the typed text for the LIKE pattern, and the asterisks on both
                ' sides match it anywhere in Location.
                objView.RowFilter = String.Format("Location like '*{0}*'", LikeText(TextBox6.Text))
                If objView.Count > 20 Then
                    MessageBox.Show("Too many locations - please refine the filter")
                    objView.Dispose()
                    Exit Sub
                End If
                For Each rowView As DataRowView In objView
                    ContextMenu1.MenuItems.Add(rowView("Location").ToString, AddressOf Users6_Click)
                Next
                ContextMenu1.Show(TextBox6, New Point(10, 10))
                objView.Dispose()
                Exit Sub
            Else
                ' With a Collation column, rows flagged 1 are listed first, then rows with null or
                ' 0. A row holding any other value, such as 2, appears in neither pass.
                If objView.Table.Columns.Contains("Collation") Then
                    objView.RowFilter = "Collation=1"
                    For Each rowView As DataRowView In objView
                        ContextMenu1.MenuItems.Add(rowView("Location").ToString, AddressOf Users6_Click)
                    Next
                    ' The filter is cleared so the second pass sees every row. Its conditions keep
                    ' the Collation=1 rows from being added twice.
                    objView.RowFilter = ""
                    For Each rowView As DataRowView In objView
                        If rowView.Row.IsNull("Collation") Then
                            ContextMenu1.MenuItems.Add(rowView("Location").ToString, AddressOf Users6_Click)
                        ElseIf rowView("Collation") = 0 Then
                            ContextMenu1.MenuItems.Add(rowView("Location").ToString, AddressOf Users6_Click)
                        End If
                    Next
                Else
                    For Each rowView As DataRowView In objView
                        ContextMenu1.MenuItems.Add(rowView("Location").ToString, AddressOf Users6_Click)
                    Next
                End If
            End If
            ContextMenu1.Show(TextBox6, New Point(10, 10))
            objView.Dispose()
        Catch ex As Exception
            MessageBox.Show("CompanyPanel " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the linked accounts contact's name and phone numbers as plain menu items, followed by
    ''' actions to email, open the form or clear the link. A blank AccountsId shows nothing, and any
    ''' exception is swallowed without a message.
    ''' </summary>
    Private Sub LinkLabel12_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel12.LinkClicked
        Dim drFields As DataRow
        Try
            BindingSource1.EndEdit()
            If BindingSource1.Current("AccountsId").ToString = "" Then Exit Sub
            drFields = objParent.DataSource.FindContact(BindingSource1.Current("AccountsId"))
            If drFields Is Nothing Then
                MessageBox.Show("The accounts contact could not be found")
                Exit Sub
            End If
            ContextMenu1.MenuItems.Clear()
            ContextMenu1.MenuItems.Add(drFields.Item("DisplayName"))
            ContextMenu1.MenuItems.Add("DirectTel: " & drFields.Item("DirectTel").ToString)
            ContextMenu1.MenuItems.Add("WorkTel: " & drFields.Item("WorkTel").ToString)
            ContextMenu1.MenuItems.Add("MobileTel: " & drFields.Item("MobileTel").ToString)
            ContextMenu1.MenuItems.Add("--------------------------")
            ContextMenu1.MenuItems.Add("Send EMail", AddressOf Email_Click)
            ContextMenu1.MenuItems.Add("Show Form", AddressOf ShowForm_Click)
            ContextMenu1.MenuItems.Add("--------------------------")
            ContextMenu1.MenuItems.Add("Clear Accounts Contact", AddressOf ClearAccounts)
            ContextMenu1.Show(TextBox8, New Point(10, 30))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens the company details dialog modally for this company, then commits and redraws the
    ''' details panel. Errors are ignored.
    ''' </summary>
    Private Sub LinkLabel13_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel13.LinkClicked
        Try
            Dim frm As New CompanyDetails(companyId)
            frm.ShowDialog()
            frm.Dispose()
            BindingSource1.EndEdit()
            ShowDetailsPanel()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Offers sub-locations for the location typed in TextBox6, which must exactly match a row in
    ''' dtLocations. That row's first column is the LocationId used to filter SubLocations.
    ''' </summary>
    Private Sub LinkLabel14_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel14.LinkClicked

        If String.IsNullOrEmpty(TextBox6.Text.Trim) Then Exit Sub
        ' To Work wholeplace should have a location
        Dim drLocation() As DataRow = RRdata.dtLocations.Select(String.Format("Location = '{0}'", Replace(TextBox6.Text.Trim, "'", "''")))
        If drLocation.Length = 0 Then Exit Sub
        Dim dvSubLoc As New DataView(CType(Application.CustomTables, System.Data.DataSet).Tables("SubLocations"))
        ' If several locations share the same name, only the first match is used.
        dvSubLoc.RowFilter = String.Format("LocationId = '{0}'", drLocation(0)(0).ToString.Trim)
        If dvSubLoc.Count = 0 Then
            dvSubLoc.Dispose()
            Exit Sub
        End If
        dvSubLoc.Sort = "SubLocation ASC"
        ContextMenu1.MenuItems.Clear()
        For Each drRowView As DataRowView In dvSubLoc
            ' The item text is the sub-location row's second column, and the menu is sorted by
            ' SubLocation.
            ContextMenu1.MenuItems.Add(drRowView(1).ToString, AddressOf SubLocationSelection)
        Next
        ContextMenu1.Show(TextBox10, New System.Drawing.Point(10, 10))
        dvSubLoc.Dispose()
    End Sub
    Private Sub SubLocationSelection(ByVal sender As Object, ByVal e As System.EventArgs)
        ' sender is the clicked menu item. Its text is read late-bound, then written to both the
        ' textbox and the company row.
        TextBox10.Text = sender.text
        BindingSource1.Current("SubLocation") = sender.text
        BindingSource1.EndEdit()
    End Sub

    ''' <summary>
    ''' Makes the double-clicked sector node the company's sector and optionally copies it to the
    ''' company's contacts. Unlike the sector link, it adds no SectorInstances rows and does not
    ''' touch Contracts2.
    ''' </summary>
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        If TreeView1.SelectedNode.Name.Equals("SectorInstances") Then
            BindingSource1.Current("Sector") = TreeView1.SelectedNode.Text
            BindingSource1.EndEdit()
            ShowSegments(companyId, BindingSource1.Current("Sector").ToString)
            If DataSource.ContactsTable.Rows.Count > 0 Then
                If MessageBox.Show("Do you want to update all the Client/candidate Sectors ?", "Sector Changed", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    For Each row As DataRow In DataSource.ContactsTable.Rows
                        If row.Item("CompanyId").ToString = companyId Then
                            row.Item("Sector") = BindingSource1.Current("Sector").ToString
                        End If
                        ' EndEdit is called on every contact row, including rows of other
                        ' companies.
                        row.EndEdit()
                    Next
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' When the CompanyStatusAction setting is on, it notifies DataSource of the new status only if
    ''' the text matches StrValue1 of a Settings row with Id 106. Exit Sub makes the call happen at
    ''' most once.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        If Not String.IsNullOrEmpty(ComboBox1.Text) Then
            If CType(Application.Settings, AlveRa.Settings).CompanyStatusAction Then
                ' Field(Of Integer) throws if a Settings row has a null Id.
                Dim qry = From row As DataRow In CType(Application.CustomTables, System.Data.DataSet).Tables("Settings")
                            Where row.Field(Of Integer)("Id") = 106
                            Select row

                For Each settingRow As DataRow In qry
                    If settingRow("StrValue1").ToString.Equals(ComboBox1.Text) Then
                        DataSource.CompanyStatusChanged(ComboBox1.Text)
                        Exit Sub
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Edits the company's access list in TeamsList, starting from the current value. On OK the new
    ''' list is copied to each contact of this company.
    ''' </summary>
    Private Sub LinkLabel15_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel15.LinkClicked
        Dim frm As New TeamsList(BindingSource1.Current("AccessList").ToString)
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            BindingSource1.Current("AccessList") = frm.AccessList
            BindingSource1.EndEdit()
            For Each row As DataRow In DataSource.ContactsTable.Rows
                If row.Item("CompanyId").ToString = companyId Then
                    row.Item("AccessList") = BindingSource1.Current("AccessList").ToString
                End If
                row.EndEdit()
            Next
        End If
        frm.Dispose()
    End Sub

    Private Sub LinkLabel27_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel27.LinkClicked
        ' The dialog is created only when the TimeZoneName column exists, so it may still be
        ' Nothing at the disposal check below.
        Dim frm As TimeZoneSelector = Nothing
        ' see if Timezones is an active module
        If DataSource.CompaniesTable.Columns.Contains("TimeZoneName") Then
            frm = New TimeZoneSelector
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                BindingSource1.Current("TimeZoneName") = frm.TimeZone
                BindingSource1.EndEdit()
                ShowSegments(companyId, BindingSource1.Current("Sector").ToString)
            End If
        End If
        If Not frm Is Nothing Then frm.Dispose()
    End Sub

    ''' <summary>
    ''' Passes the postcode to whoever handles ShowMap. A blank postcode stops with a prompt
    ''' instead.
    ''' </summary>
    Private Sub LinkLabel17_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel17.LinkClicked
        If String.IsNullOrEmpty(BindingSource1.Current("Postcode").ToString) Then
            MessageBox.Show("Please enter a post code into the form")
            Exit Sub
        End If
        RaiseEvent ShowMap(BindingSource1.Current("Postcode").ToString)
    End Sub

    ''' <summary>
    ''' Reads the phone templates from Settings rows with Id 123. With none, nothing happens. With
    ''' exactly one, its StrValue2 is applied directly. With several, a menu labelled by StrValue1
    ''' carries each StrValue2 in its Tag.
    ''' </summary>
    Private Sub LinkLabel18_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel18.LinkClicked
        Dim settingsRow As DataRow()
        If DataSource.CompaniesTable.Columns.Contains("TelTemplate") Then
            settingsRow = CType(Application.CustomTables, DataSet).Tables("Settings").Select("Id=123")
            Select Case settingsRow.Length
                Case 0
                Case 1
                    BindingSource1.Current("TelTemplate") = settingsRow(0).Item("StrValue2").ToString
                    BindingSource1.EndEdit()
                Case Else
                    ContextMenu1.MenuItems.Clear()
                    For Each row1 As DataRow In settingsRow
                        ContextMenu1.MenuItems.Add(row1.Item("StrValue1").ToString, AddressOf TelTemplates_Click)
                        ContextMenu1.MenuItems(ContextMenu1.MenuItems.Count - 1).Tag = row1.Item("StrValue2").ToString
                    Next
                    ContextMenu1.Show(TextBox4, New System.Drawing.Point(10, 10))
            End Select
        End If
    End Sub
    Private Sub TelTemplates_Click(sender As Object, e As System.EventArgs)
        ' The Tag set when the template menu was built is read late-bound from the clicked item.
        BindingSource1.Current("TelTemplate") = sender.tag
        BindingSource1.EndEdit()
        ContextMenu1.MenuItems.Clear()
    End Sub

    Private Sub CheckBox5_CheckedChanged(sender As System.Object, e As System.EventArgs)
        If CheckBox5.Checked Then
            ' RedFlag simply mirrors the checkbox and is committed at once.
            BindingSource1.Current("RedFlag") = True
        Else
            BindingSource1.Current("RedFlag") = False
        End If
        BindingSource1.EndEdit()
    End Sub

    Private Sub ComboBox2_SelectedValueChanged(sender As System.Object, e As System.EventArgs)
        BindingSource1.Current("CompanySource") = ComboBox2.Text
        BindingSource1.EndEdit()
    End Sub

    ''' <summary>
    ''' Adds the company to a list chosen in ListSelection. It first checks through
    ''' information_schema that the collections table exists. Cancel or an empty list id stops the
    ''' add, and the Finally block still disposes the selector.
    ''' </summary>
    Private Sub LinkLabel19_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel19.LinkClicked
        Dim selector As ListSelection = Nothing
        Dim model As ListsModel = Nothing
        Dim bCollectionsInstalled As Boolean
        Dim dt As DataTable = Application.DataService.DataServer.SQLQuery("select * from information_schema.tables where table_name ='collections'")
        bCollectionsInstalled = If(dt.Rows.Count = 0, False, True)
        If Not bCollectionsInstalled Then
            MessageBox.Show("You must update your database to use this facility")
            Exit Sub
        End If

        Try
            selector = New ListSelection(4)
            If selector.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
            If String.IsNullOrEmpty(selector.SelectedListId) Then Exit Sub

            If model Is Nothing Then model = New ListsModel
            model.CurrentListId = selector.SelectedListId
            model.CurrentListName = selector.SelectedListName
            model.AddCompanyToList(companyId, model.CurrentListName, model.CurrentListId)
            MessageBox.Show("Company added to " & model.CurrentListName)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            If Not selector Is Nothing Then
                selector.Dispose()
            End If
            model = Nothing
            selector = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Only a value that IsDate accepts is used. The appointment starts ten hours after the stored
    ''' DateNextCall, so a date with no time part gives 10:00 on that day. A log entry records the
    ''' date in "dd MMM yyyy" form.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        If IsDate(BindingSource1.Current("DateNextCall")) Then
            RRdata.DiaryData.AddToOutlook(CDate(BindingSource1.Current("DateNextCall")).AddHours(10), "Call " & TextBox1.Text, "Call Back to Company", 0.5)
            DataSource.CreateLog(LogType.Company, companyId, "Call back set in Outlook Calendar for " & CDate(BindingSource1.Current("DateNextCall")).ToString("dd MMM yyyy"), "", 1, Now, companyId)
            MessageBox.Show("Next call date added to Outlook calendar")
        End If

    End Sub

    Private Sub LinkLabel20_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel20.LinkClicked
        ' Only the first attachment of type 50 is opened, with its Ref passed as the launched
        ' program's argument.
        Dim rows() As DataRow = DataSource.AttachmentsTable.Select("AttachmentType=50")
        If rows.Length > 0 Then
            Process.Start("msedge.exe", rows(0).Item("Ref").ToString)
        End If
    End Sub
End Class
