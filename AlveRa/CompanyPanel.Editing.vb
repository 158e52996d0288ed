' Edits one company record held as the current row of BindingSource1. User edits, dropped contacts
' and addresses, hot-list flags and accounts-contact links are written into that row or into
' tables of the parent's dataset, and EndEdit follows most changes so the binding commits them.
' Postcode changes go through GetLatLong to fill Latitude, Longitude, GridNorth and GridEast.
' ShowAddress reads the company's "Main" address into ListBox1, and the address drag-drop handler
' makes a chosen address the Main one before calling it again. CloseDown has to run last: it
' detaches handlers, disposes both binding sources and clears references before closing the form.
Imports RSObjectModel
Imports System.ComponentModel
Imports RRdata
Imports System.Text
Imports RSProperties2
Imports RSFunctions2
Imports RSFiles2
Imports RSDatasave2

Partial Public Class CompanyPanel
    Inherits System.Windows.Forms.Form

    Private doc As RSObjectModel.Document
    Private country As String
    ''' <summary>
    ''' Parent form whose dsData holds the Addresses table and whose DataSource resolves contacts by
    ''' id.
    ''' </summary>
    Private objParent As Company2
    ''' <summary>
    ''' Read only by TextBox9_LostFocus, which reformats phone numbers only for users whose name
    ''' starts with a fixed prefix.
    ''' </summary>
    Private windowsUsername As String
    ''' <summary>
    ''' When set, CheckBox3_CheckedChanged ends its current edit before changing hot lists.
    ''' </summary>
    Private bmBase As BindingManagerBase

    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' Moving focus to TextBox1 first makes a control still being edited lose focus and push its
    ''' value through its binding, so the EndEdit below commits it.
    ''' </summary>
    Public Sub CloseDown()
        'Clean up duties
        Me.TextBox1.Focus()
        Me.BindingSource1.EndEdit()

        'End events that we were listening for
        RemoveHandler DataSource.OnOpenCompany, New BusinessComponent.OnOpenCompanyEventHandler(AddressOf OnOpenCompany)
        ' OnCompanyClicked is detached from OnOpenCompany, the same handler used for
        ' OnOpenCompany.
        RemoveHandler DataSource.OnCompanyClicked, New BusinessComponent.OnCompanyClickedEventHandler(AddressOf OnOpenCompany)
        RemoveHandler DataSource.OnSectorChanged, New BusinessComponent.OnSectorChangedEventHandler(AddressOf ShowSegments)
        RemoveHandler DataSource.OnMandatoryField, New BusinessComponent.OnMandatoryFieldEventHandler(AddressOf OnMandatoryField)
        RemoveHandler DataSource.OnShowItem, New BusinessComponent.OnShowItemEventHandler(AddressOf OnShowItem)
        RemoveHandler RSObjectModel.Application.OnSetStyle, New RSObjectModel.Application.StringEventHandler(AddressOf OnUIStyleSelected)

        RemoveHandler LinkLabel1.LinkClicked, AddressOf LinkLabel1_LinkClicked
        RemoveHandler LinkLabel2.LinkClicked, AddressOf LinkLabel2_LinkClicked
        RemoveHandler LinkLabel3.LinkClicked, AddressOf LinkLabel3_LinkClicked
        RemoveHandler LinkLabel4.LinkClicked, AddressOf LinkLabel4_LinkClicked
        RemoveHandler LinkLabel5.LinkClicked, AddressOf LinkLabel5_LinkClicked
        RemoveHandler LinkLabel6.LinkClicked, AddressOf LinkLabel6_LinkClicked
        RemoveHandler LinkLabel7.LinkClicked, AddressOf LinkLabel7_LinkClicked
        RemoveHandler LinkLabel8.LinkClicked, AddressOf LinkLabel8_LinkClicked
        RemoveHandler LinkLabel9.LinkClicked, AddressOf LinkLabel9_LinkClicked
        RemoveHandler LinkLabel10.LinkClicked, AddressOf LinkLabel10_LinkClicked
        RemoveHandler LinkLabel11.LinkClicked, AddressOf LinkLabel11_LinkClicked
        RemoveHandler LinkLabel12.LinkClicked, AddressOf LinkLabel12_LinkClicked
        RemoveHandler LinkLabel13.LinkClicked, AddressOf LinkLabel13_LinkClicked
        RemoveHandler LinkLabel14.LinkClicked, AddressOf LinkLabel14_LinkClicked
        RemoveHandler CheckBox5.CheckedChanged, AddressOf CheckBox5_CheckedChanged
        RemoveHandler ComboBox2.SelectedValueChanged, AddressOf ComboBox2_SelectedValueChanged


        'Clean up the binding source
        BindingSource1.Dispose()
        ' The binding sources are disposed only after every handler is detached, and the
        ' references are cleared after that, so no handler runs against disposed bindings.
        BindingSource2.Dispose()
        'Clean up the references
        objParent = Nothing
        doc = Nothing
        DataSource = Nothing
        'and close the form

        Me.Close()

    End Sub


    ''' <summary>
    ''' Postcode and coordinates are written only when TextBox7 was edited. If the lookup returns
    ''' Nothing, the new postcode is kept but the four coordinate fields keep their old values. An
    ''' exception before the final EndEdit leaves the row uncommitted and shows the exception in a
    ''' message box.
    ''' </summary>
    Public Sub EndEdit()
        Try
            Me.TextBox1.Focus()
            If TextBox7.Modified Then
                BindingSource1.Current("Postcode") = TextBox7.Text
                Dim getData As New GetLatLong
                Dim geoData As GeoData = getData.GetGeoValues(TextBox7.Text)
                If Not geoData Is Nothing Then
                    BindingSource1.Current("Latitude") = geoData.Latitude
                    BindingSource1.Current("Longitude") = geoData.Longitude
                    BindingSource1.Current("GridNorth") = geoData.GridNorth
                    BindingSource1.Current("GridEast") = geoData.GridEast
                End If
            End If
            BindingSource1.EndEdit()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills ListBox1 from the first Addresses row whose ContactId matches the company key in
    ''' column 0 and whose Department is "Main". Blank parts are skipped, but Country is always
    ''' added, even when empty. TextBox7 and the country field change only when a postcode exists,
    ''' and any error is swallowed, so the list may be left partly filled.
    ''' </summary>
    Private Sub ShowAddress()
        Try

            ListBox1.Items.Clear()
            Dim rowAddress() As System.Data.DataRow
            rowAddress = objParent.dsData.Tables("Addresses").Select(
                String.Format("ContactId = '{0}' AND Department = 'Main'", (BindingSource1.Current(0))))
            If rowAddress.Length = 0 Then Exit Sub

            If rowAddress(0)("Address1").ToString <> "" _
                Then ListBox1.Items.Add(rowAddress(0)("Address1").ToString)
            If rowAddress(0)("Address2").ToString <> "" _
                Then ListBox1.Items.Add(rowAddress(0)("Address2").ToString)
            If rowAddress(0)("Address3").ToString <> "" _
                Then ListBox1.Items.Add(rowAddress(0)("Address3").ToString)
            If rowAddress(0)("City").ToString <> "" _
                Then ListBox1.Items.Add(rowAddress(0)("City").ToString)
            If rowAddress(0)("County").ToString <> "" _
                Then ListBox1.Items.Add(rowAddress(0)("County").ToString)
            If rowAddress(0)("PostCode").ToString <> "" Then
                ListBox1.Items.Add(rowAddress(0)("PostCode").ToString)
                TextBox7.Text = rowAddress(0)("PostCode").ToString
                country = rowAddress(0)("Country").ToString
            End If
            ListBox1.Items.Add(rowAddress(0)("Country").ToString)
        Catch
        End Try


    End Sub

    ''' <summary>
    ''' Writes the new postcode into the row, then fills coordinates when the lookup succeeds. If an
    ''' email or phone number is given, the user is asked whether to copy them into the form.
    ''' </summary>
    Private Sub OnAddressChanged(ByVal postCode As String, ByVal email As String, ByVal telNo As String)
        TextBox7.Text = postCode
        BindingSource1.Current("Postcode") = postCode
        ListBox1.BackColor = SystemColors.Window

        Dim getData As New GetLatLong
        Dim geoData As GeoData = getData.GetGeoValues(Me.TextBox7.Text)
        If Not geoData Is Nothing Then
            BindingSource1.Current("Latitude") = geoData.Latitude
            BindingSource1.Current("Longitude") = geoData.Longitude
            BindingSource1.Current("GridNorth") = geoData.GridNorth
            BindingSource1.Current("GridEast") = geoData.GridEast
            BindingSource1.EndEdit()
        End If

        'Offer to get the address telNo and email
        If Not String.IsNullOrEmpty(email) Or Not String.IsNullOrEmpty(telNo) Then
            Dim result As System.Windows.Forms.DialogResult = MessageBox.Show("Do you want to update the email address and/or phone number in the form ?", "Address Details", MessageBoxButtons.YesNo)
            ' Answering No also skips the EndEdit at the end, so the postcode edit stays pending
            ' unless the successful geo lookup has already committed it.
            If result = System.Windows.Forms.DialogResult.No Then Exit Sub
            If Not String.IsNullOrEmpty(email) Then
                Me.TextBox14.Text = email
                BindingSource1.Current("Email") = email
            End If
            If Not String.IsNullOrEmpty(telNo) Then
                Me.TextBox4.Text = telNo
                BindingSource1.Current("TelNo") = telNo
            End If

        End If
        BindingSource1.EndEdit()

    End Sub

    ''' <summary>
    ''' bAlreadySetup keeps this from running while the form is still loading. Checking the box adds
    ''' a HotLists row for this company and login name if none exists; unchecking it deletes every
    ''' matching row.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(sender As Object, e As System.EventArgs)
        If bAlreadySetup Then
            If BindingSource1.Current Is Nothing Then Exit Sub
            If bmBase IsNot Nothing Then
                bmBase.EndCurrentEdit()
            End If


            Dim dtHotLists As DataTable = dsData.Tables("HotLists")
            If Me.CheckBox3.Checked Then
                If Not HotListCheck() Then
                    Dim newRow As DataRow = dtHotLists.NewRow
                    ' Columns are filled by position: a new key, the company id, the login name,
                    ' the user id and type 1, which is the Type value HotListCheck filters on.
                    newRow(0) = RSObjectModel.Application.Factory.GetStringKey
                    newRow(1) = companyId
                    newRow(2) = RRdata.sLogInName
                    newRow(3) = RRdata.userId
                    newRow(4) = 1
                    newRow.EndEdit()
                    dtHotLists.Rows.Add(newRow)

                End If

            Else
                If HotListCheck() Then
                    Dim rowHotList() As DataRow
                    rowHotList = dtHotLists.Select _
                        (String.Format("Type = 1 AND ObjectId = '{0}' AND Username = '{1}'", companyId, RRdata.sLogInName.Replace("'", "''")))
                    If rowHotList.Length = 0 Then Exit Sub

                    For Each row In rowHotList
                        ' DataRow.Delete removes rows that were added but never saved right away,
                        ' and marks saved rows as Deleted until the dataset is saved.
                        row.Delete()
                    Next

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns True when at least one type-1 hot-list row exists for this company and login name.
    ''' Exit Try skips the True assignment, and an exception leaves the function's default of False.
    ''' </summary>
    Private Function HotListCheck() As Boolean
        Try
            Dim rowHotList() As DataRow
            rowHotList = dsData.Tables("HotLists").Select _
                (String.Format("Type = 1 AND ObjectID = '{0}' AND Username = '{1}'", companyId, RRdata.sLogInName.Replace("'", "''")))
            If rowHotList.Length = 0 Then
                HotListCheck = False
                Exit Try
            End If
            HotListCheck = True
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Commits the new name, raises CompanyNameEntered with the name and the company key from
    ''' column 0, then copies the name to the BranchCompanies table.
    ''' </summary>
    Private Sub OnCompanyNameEntered(ByVal Name As String)
        BindingSource1.Current("CompanyName") = Name
        BindingSource1.EndEdit()
        ' the box shows the name (Mono's binding does not follow the row), as EndEdit writes it back
        TextBox1.DataBindings("Text").ReadValue()
        RaiseEvent CompanyNameEntered(Name, CStr(BindingSource1.Current(0)))
        TextBox1.BackColor = SystemColors.Window
        UpdateBranchCompanyName(Name)
    End Sub

    ''' <summary>
    ''' Both values have their single quotes doubled, and Nothing becomes an empty string. A failed
    ''' update is only shown in a message box, so the name stays changed in the bound row either
    ''' way. Finally restores the cursor even when the call throws.
    ''' </summary>
    Private Sub UpdateBranchCompanyName(ByVal newName As String)
        Try
            Dim SQL = String.Format("Update BranchCompanies Set CompanyName='{0}' Where BranchCompanyId='{1}'", If(newName, "").Replace("'", "''"), If(companyId, "").Replace("'", "''"))
            Cursor.Current = Cursors.WaitCursor
            RRdata.DataSave.SQLNonQuery(SQL)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Copies the non-blank address lines to the clipboard, each ending in CR LF. For example,
    ''' items "1 High St" and "London" become "1 High St\r\nLondon\r\n".
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strIt As String
        Dim stringBuilder As New StringBuilder
        If ListBox1.Items.Count = 0 Then
            Exit Sub
        End If
        For Each strIt In ListBox1.Items
            If strIt <> "" Then
                stringBuilder.Append(strIt)
                stringBuilder.Append(ControlChars.CrLf)
            End If
        Next
        Clipboard.SetDataObject(stringBuilder.ToString)
    End Sub


    ''' <summary>
    ''' Any drag effect is accepted; ListBox1_DragDrop decides what the payload means.
    ''' </summary>
    Private Sub ListBox1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = DragDropEffects.All
    End Sub

    Private Sub ListBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' The list is cleared before the payload is checked, so a rejected drop leaves it empty.
        ListBox1.Items.Clear()
        Try
            Dim dataObject As DataObject = CType(e.Data, DataObject)
            Dim rowContact As DataRow

            If dataObject.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
                Dim arrMessageDetails() As String
                ' The payload is comma-separated text, with a type code first and a row id second,
                ' for example "11,ABC" for the Addresses row whose key is ABC.
                arrMessageDetails = CType(dataObject.GetData(DataFormats.CommaSeparatedValue, False).split(","), String())
                Select Case arrMessageDetails(0)
                    ' Type "0" is a contact. A new address row is built from the contact's address
                    ' and work phone, tied to this company through column 1 and marked as Main.
                    Case "0"
                        rowContact = Me.dsData.Tables("Contacts").Rows.Find(arrMessageDetails(1))
                        If rowContact Is Nothing Then Exit Sub
                        Dim newAddRow As DataRow = DataSource.GetNewAddress
                        newAddRow(1) = BindingSource1.Current(0)
                        newAddRow("Department") = "Main"
                        newAddRow("Company") = BindingSource1.Current("CompanyName").ToString
                        newAddRow("Address1") = rowContact("Address1").ToString
                        newAddRow("Address2") = rowContact("Address2").ToString
                        newAddRow("Address3") = rowContact("Address3").ToString
                        newAddRow("City") = rowContact("City").ToString
                        newAddRow("County") = rowContact("County").ToString
                        newAddRow("PostCode") = rowContact("PostCode").ToString
                        newAddRow("Country") = rowContact("Country").ToString
                        newAddRow("TelNo") = rowContact("WorkTel").ToString
                        newAddRow.EndEdit()
                        rowContact = newAddRow

                    ' Type "11" is an existing address found by its primary key. Any other type
                    ' ends the drop with no change.
                    Case "11"
                        rowContact = Me.dsData.Tables("Addresses").Rows.Find(arrMessageDetails(1))
                        If rowContact Is Nothing Then Exit Sub
                    Case Else
                        Exit Sub
                End Select

                Dim allRows() As DataRow
                Dim row As DataRow
                ' Every current Main address of the company is cleared before the chosen row is
                ' marked Main, which leaves that row the only Main address.
                allRows = Me.dsData.Tables("Addresses").Select _
                    (String.Format("ContactId = '{0}' AND Department = 'Main'", BindingSource1.Current(0)))
                For Each row In allRows
                    If row("Department") = "Main" Then row("Department") = ""
                    row.EndEdit()
                Next
                rowContact("Department") = "Main"
                rowContact.EndEdit()

                ' The company row takes postcode, phone and location from the chosen address, with
                ' Location taking the City field.
                Me.BindingSource1.Current("Postcode") = rowContact("PostCode").ToString
                Me.BindingSource1.Current("TelNo") = rowContact("TelNo").ToString
                Me.BindingSource1.Current("Location") = rowContact("City").ToString
                Me.BindingSource1.EndEdit()

                ShowAddress()
            End If

        Catch ex As System.Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the accounts link in the row and in TextBox8, but does not call EndEdit.
    ''' </summary>
    Private Sub ClearAccounts(ByVal sender As Object, ByVal e As System.EventArgs)
        BindingSource1.Current("AccountsId") = ""
        BindingSource1.Current("AccountsContact") = ""
        Me.TextBox8.Text = ""
    End Sub
    ''' <summary>
    ''' Opens the mailer only when the linked accounts contact has a non-blank Email. The contact's
    ''' column 0 and email become the recipient, and the company key is logged with the type
    ''' "Company". Any failure is silently ignored.
    ''' </summary>
    Private Sub Email_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim rowContact As DataRow = objParent.DataSource.FindContact(CStr(BindingSource1.Current("AccountsId")))
            If rowContact("Email").ToString <> "" Then
                Dim emailer As Emailer2 = CType(RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer", DataSource), Emailer2)
                emailer.Recipient(CStr(rowContact(0)), CStr(rowContact("Email")))
                emailer.LogRecipient(CStr(BindingSource1.Current(0)), "Company")
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Opens a Contact2 form titled with the accounts contact's DisplayName, passing its first two
    ''' columns. Errors are swallowed.
    ''' </summary>
    Private Sub ShowForm_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim rowContact As DataRow = objParent.DataSource.FindContact(CStr(BindingSource1.Current("AccountsId")))
            RRdata.DisplayForms.ShowForm(GetType(Contact2), CStr(rowContact("DisplayName")), rowContact(0), rowContact(1))
        Catch
        End Try
    End Sub

    Private Sub TextBox8_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = DragDropEffects.All
    End Sub

    ''' <summary>
    ''' Only contact payloads (type "0") are accepted. The contact id goes into AccountsId, which
    ''' Email_Click and ShowForm_Click look up later.
    ''' </summary>
    Private Sub TextBox8_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        Dim dataObject As DataObject = CType(e.Data, DataObject)
        Try
            If dataObject.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
                Dim arrMessageDetails() As String
                Dim rowContact As DataRow
                arrMessageDetails = CType(dataObject.GetData(DataFormats.CommaSeparatedValue, False).split(","), String())
                If arrMessageDetails(0) <> "0" Then Exit Sub

                rowContact = objParent.DataSource.FindContact(arrMessageDetails(1))

                ' The display text joins name and job title with " - ", for example "Name -
                ' Title".
                Me.BindingSource1.Current("AccountsContact") = (rowContact("DisplayName").ToString & " - " & rowContact("JobTitle").ToString)
                Me.TextBox8.Text = CStr(Me.BindingSource1.Current("AccountsContact"))
                Me.BindingSource1.Current("AccountsId") = arrMessageDetails(1)
                BindingSource1.EndEdit()
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The hint is set only while TextBox8 is empty, and once set it stays on LinkLabel2 after the
    ''' box is filled.
    ''' </summary>
    Private Sub ButtonWithStyle2_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Me.TextBox8.TextLength = 0 Then
            ToolTip2.SetToolTip(Me.LinkLabel2, "Create an Accounts dept client for this company and drag " & vbNewLine &
                               "into the Accounts textbox. Then click this button to show details")
        End If

    End Sub

    ''' <summary>
    ''' Strips spaces and parentheses and leaves numbers shorter than 10 characters untouched.
    ''' Otherwise it inserts two spaces. For example, "(0207) 1234567" becomes "02071234567", then
    ''' "0207 1234567", then "0207 123 4567", while "01632960123" becomes "01632 960 123".
    ''' </summary>
    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not windowsUsername.StartsWith("Jordan Exa") Then Exit Sub
            If sender.text = "" Then Exit Sub
            Dim convertedPhoneNumber As New StringBuilder
            convertedPhoneNumber.Append(sender.text.ToString)
            convertedPhoneNumber.Replace(" ", "")
            convertedPhoneNumber.Replace("(", "")
            convertedPhoneNumber.Replace(")", "")
            If convertedPhoneNumber.Length < 10 Then Exit Sub
            Dim newphone As String = convertedPhoneNumber.ToString()
            If newphone.StartsWith("0207") Or newphone.StartsWith("0208") Or newphone.StartsWith("08") Then
                ' The second position is 8 and not 7 because the first insert has already shifted
                ' the characters right by one.
                convertedPhoneNumber.Insert(4, " ")
                convertedPhoneNumber.Insert(8, " ")
            Else
                convertedPhoneNumber.Insert(5, " ")
                convertedPhoneNumber.Insert(9, " ")
            End If
            sender.text = convertedPhoneNumber.ToString
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Holding Ctrl appends the chosen menu text with a comma, so "Leeds" and then Ctrl-click
    ''' "York" gives "Leeds,York", with no comma when the box was empty. A plain click replaces the
    ''' text.
    ''' </summary>
    Private Sub Users6_Click(sender As Object, e As EventArgs)
        Try
            Dim conchar As String = ","
            If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                If TextBox6.Text = "" Then conchar = ""
                TextBox6.Text += conchar + ContextMenu1.MenuItems(sender.index).Text
            Else
                TextBox6.Text = ContextMenu1.MenuItems(sender.index).Text
            End If

            BindingSource1.Current("Location") = TextBox6.Text
            TextBox6.BackColor = SystemColors.Window
            ' TextBox10 is cleared first, so it stays empty unless MoscowLocation fills it when
            ' the group setting is on.
            TextBox10.Text = ""
            If CType(RSObjectModel.Application.Settings, AlveRa.Settings).IsDradeLioGroup Then MoscowLocation(TextBox6.Text)

            BindingSource1.EndEdit()
        Catch ex As Exception
            MessageBox.Show("CompanyPanel " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Takes the text after the first "(" and drops every ")". For example, "Office (North)" gives
    ''' "North"; text with no parenthesis leaves TextBox10 unchanged.
    ''' </summary>
    Private Sub MoscowLocation(location As String)
        If Not String.IsNullOrEmpty(location) Then
            If location.Contains("(") Then
                Dim loc = location.IndexOf("(")
                TextBox10.Text = location.Substring(loc + 1).Replace(")", "")
            End If
        End If

    End Sub

End Class
