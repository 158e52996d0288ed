''' <summary>
''' Edits one contact's certification rows in a dialog: a list view names each certification held,
''' and the boxes below show the row that the list selects. Load binds BindingSource1 to the
''' document's "Certifications" table, adds one drop-down item per undeleted certificate type, and
''' lists each existing row whose CertificateId is found among those types. Selecting a list item
''' moves the binding source to the row whose CertificationId is in the item's Tag. Picking a type
''' from the drop-down either selects the contact's existing row of that type or adds a new one.
''' Date boxes pass through DateFormat and DateParse, so DBNull shows as blank and blank text is
''' stored as DBNull; Button1 commits and journals, Button2 cancels, and both set the contact's
''' HasCertifications flag before closing.
''' </summary>
Public Class Certifications1
    ''' <summary>
    ''' Data object of the active document; it supplies the dataset, the contacts table, the active
    ''' object and journal entries, and it is cleared when the dialog closes.
    ''' </summary>
    Private Datasource As BusinessComponent
    Private dsData As DataSet
    ''' <summary>
    ''' Certificate types: column 0 is the key used by Rows.Find, column 1 is the name shown in the
    ''' menu and the list, and column 2 is copied into TextBox1 on selection.
    ''' </summary>
    Private dtCertificates As DataTable
    ''' <summary>
    ''' Key of the contact being edited; Load looks it up in ContactsTable to set drContact.
    ''' </summary>
    Private contactId As String
    Private drContact As DataRow

    Private index As Integer
    ''' <summary>
    ''' Kept in fields so that RemoveHandlers can detach the same Format and Parse handlers later;
    ''' DateTimeBinding6 is created only when the table has a ReminderDate column.
    ''' </summary>
    Private DateTimeBinding1 As Binding
    Private DateTimeBinding2 As Binding
    Private DateTimeBinding3 As Binding
    Private DateTimeBinding4 As Binding
    Private DateTimeBinding5 As Binding
    Private DateTimeBinding6 As Binding
    ''' <summary>
    ''' Name of the certificate type being shown or added; Button13 puts it in the reminder text.
    ''' </summary>
    Private currentClearance As String = ""
    ''' <summary>
    ''' A date treated as empty: DateParse stores a parsed value equal to it as DBNull.
    ''' </summary>
    Private nullDate As Date = Date.Parse("2000-01-01")

    ''' <summary>
    ''' Only stores the key; every data lookup waits for Load, where the document's data object is
    ''' read.
    ''' </summary>
    Public Sub New(ByVal Id As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        contactId = Id
    End Sub


    Private Sub Certifications1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = Datasource.GetDataSet
        BindingSource1.DataSource = dsData
        BindingSource1.DataMember = "Certifications"

        dtCertificates = RSObjectModel.Application.CustomTables.Tables("Certificates")
        Dim dr As DataRow
        Dim index As Integer = 0
        ' The local counter advances only when an item is added, so DropDownItems(index) is always
        ' the item just added. For example, with types A, deleted B and C, items 0 and 1 get the
        ' keys of A and C.
        For Each dr In dtCertificates.Rows
            If dr.RowState <> DataRowState.Deleted Then
                ' Clicking an item runs OnAddClearance, which reads the type key back from the
                ' item's Tag.
                ToolStripDropDownButton1.DropDownItems.Add(dr(1).ToString, My.Resources.TaskHS, AddressOf OnAddClearance)
                ToolStripDropDownButton1.DropDownItems(index).Tag = dr(0)
                index += 1
            End If

        Next
        ' Each list item's text and Name are the type name, and Name is what Items.Find matches in
        ' OnAddClearance. Tag holds the row's column 0, the CertificationId. A row whose
        ' CertificateId is not in the types table gets no item.
        For Each drv As DataRowView In BindingSource1
            dr = dtCertificates.Rows.Find(drv("CertificateId"))
            If Not dr Is Nothing Then
                Dim lvi As New ListViewItem(dr(1).ToString)
                lvi.Name = lvi.Text
                lvi.Tag = drv(0)
                ListView1.Items.Add(lvi)
            End If
        Next


        ' The bindings are added after the list is filled. Selecting item 0 raises
        ' SelectedIndexChanged, which positions the binding source on that row.
        Bindings()
        ' Rows.Find searches the primary key; when no contact matches, drContact is Nothing.
        drContact = Datasource.ContactsTable.Rows.Find(contactId)
        If ListView1.Items.Count > 0 Then
            ListView1.Items(0).Selected = True
        End If
    End Sub
    ''' <summary>
    ''' Each of the five fixed date columns gets its own Binding with both handlers. ReminderDate is
    ''' optional: without that column, its box and its pick and clear buttons are disabled.
    ''' </summary>
    Private Sub Bindings()
        TextBox2.DataBindings.Add(New Binding("Text", BindingSource1, "Issuer"))
        TextBox3.DataBindings.Add(New Binding("Text", BindingSource1, "IssuerReference"))
        ComboBox1.DataBindings.Add(New Binding("Text", BindingSource1, "CertificateReference"))
        TextBox5.DataBindings.Add(New Binding("Text", BindingSource1, "Notes"))
        DateTimeBinding1 = New Binding("Text", BindingSource1, "AppliedForDate")
        AddHandler DateTimeBinding1.Format, AddressOf DateFormat
        AddHandler DateTimeBinding1.Parse, AddressOf DateParse
        TextBox6.DataBindings.Add(DateTimeBinding1)
        DateTimeBinding2 = New Binding("Text", BindingSource1, "IssueDate")
        AddHandler DateTimeBinding2.Format, AddressOf DateFormat
        AddHandler DateTimeBinding2.Parse, AddressOf DateParse
        TextBox7.DataBindings.Add(DateTimeBinding2)
        DateTimeBinding3 = New Binding("Text", BindingSource1, "ExpiryDate")
        AddHandler DateTimeBinding3.Format, AddressOf DateFormat
        AddHandler DateTimeBinding3.Parse, AddressOf DateParse
        TextBox8.DataBindings.Add(DateTimeBinding3)
        DateTimeBinding4 = New Binding("Text", BindingSource1, "ValidFromDate")
        AddHandler DateTimeBinding4.Format, AddressOf DateFormat
        AddHandler DateTimeBinding4.Parse, AddressOf DateParse
        TextBox9.DataBindings.Add(DateTimeBinding4)
        DateTimeBinding5 = New Binding("Text", BindingSource1, "CheckedDate")
        AddHandler DateTimeBinding5.Format, AddressOf DateFormat
        AddHandler DateTimeBinding5.Parse, AddressOf DateParse
        TextBox10.DataBindings.Add(DateTimeBinding5)
        If dsData.Tables("Certifications").Columns.Contains("ReminderDate") Then
            DateTimeBinding6 = New Binding("Text", BindingSource1, "ReminderDate")
            AddHandler DateTimeBinding6.Format, AddressOf DateFormat
            AddHandler DateTimeBinding6.Parse, AddressOf DateParse
            TextBox4.DataBindings.Add(DateTimeBinding6)
        Else
            TextBox4.Enabled = False
            Button13.Enabled = False
            Button14.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Runs when a box's text is written back to the row. A DBNull value is left untouched, and any
    ''' other text is left for the binding to convert to a date.
    ''' </summary>
    Private Sub DateParse(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        If Not e.Value Is System.DBNull.Value Then
            ' Empty text (a box left blank, which can then be left) and a value equal to nullDate
            ' are swapped for DBNull; every other value passes through unchanged.
            If e.Value.ToString = "" OrElse e.Value = nullDate Then
                e.Value = System.DBNull.Value
            End If
        End If
    End Sub
    ''' <summary>
    ''' A DBNull or Nothing value is left as it is, so the box shows blank. Any other value is shown
    ''' as a two-digit day, an abbreviated month name and a four-digit year, the same form the pick
    ''' buttons write.
    ''' </summary>
    Private Sub DateFormat(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        If e.Value Is System.DBNull.Value Or e.Value Is Nothing Then
        Else
            e.Value = CType(e.Value, Date).ToString("dd MMM yyyy")
        End If

    End Sub

    ''' <summary>
    ''' The sender is the clicked drop-down item, and its Tag holds the type key. A contact keeps at
    ''' most one row per type through this path: an existing row of that type is selected instead of
    ''' a second one being added.
    ''' </summary>
    Private Sub OnAddClearance(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The date typed in the focused box goes to the clearance shown before another is added:
        ' the menu takes no focus, and Mono does not take the box's text when the row changes
        ' (nor has it Validate, so every bound box is validated).
        ValidateChildren()
        Try
            Dim dr As DataRow = dtCertificates.Rows.Find(sender.Tag)
            ' A type key that is no longer in the table does nothing.
            If dr Is Nothing Then
                Exit Sub
            End If
            currentClearance = dr("Certificate").ToString
            For Each drv As DataRowView In BindingSource1
                ' Column 1 is the row's CertificateId. It is compared as text with the type key.
                If drv(1).ToString = sender.tag.ToString Then
                    ' Finds the item by its Name, which was set to the type name both in Load and
                    ' below.
                    ListView1.Items.Find(dr("Certificate").ToString, False)(0).Selected = True
                    Exit Sub
                End If
            Next

            ' The new row gets a fresh string key, the type key, the active object as ContactId,
            ' and the type's Issuer and IssuerReference as defaults.
            Dim restrictedDV As DataRowView = BindingSource1.AddNew
            restrictedDV(0) = RSObjectModel.Application.Factory.GetStringKey
            restrictedDV(1) = sender.Tag
            restrictedDV("ContactId") = Datasource.ActiveObject
            restrictedDV.Item("Issuer") = dr("Issuer").ToString
            restrictedDV.Item("IssuerReference") = dr("IssuerReference").ToString
            Dim rset() As DataRow
            ' Looks up the contact's Username among the users. Quotes are doubled so that a name
            ' containing ' still forms a valid filter. Only the first match is used, and with no
            ' match UserId stays unset.
            rset = RRdata.dtUsers.Select(String.Format("Username='{0}'", drContact("Username").ToString.Replace("'", "''")))
            If rset.Length > 0 Then
                restrictedDV("UserId") = rset(0)("UserId").ToString
            End If
            ' UserId2 is filled only when both columns exist and the contact has a non-empty
            ' Username2.
            If dsData.Tables("Certifications").Columns.Contains("UserId2") And Datasource.ContactsTable.Columns.Contains("Username2") Then
                If Not String.IsNullOrEmpty(drContact("Username2").ToString) Then
                    rset = RRdata.dtUsers.Select(String.Format("Username='{0}'", drContact("Username2").ToString.Replace("'", "''")))
                    If rset.Length > 0 Then
                        restrictedDV("UserId2") = rset(0)("UserId").ToString
                    End If
                End If
            End If

            ' Commits the new row so that selecting its list item below can find it by
            ' CertificationId.
            restrictedDV.EndEdit()
            Dim lvi As New ListViewItem
            ' The menu item text is the type name, so this item matches the ones Load creates.
            lvi.Text = sender.text
            lvi.Name = lvi.Text
            lvi.Tag = restrictedDV(0)
            ListView1.Items.Add(lvi)
            lvi.Selected = True
        Catch ex As Exception
            ' Any failure is reported with its full text, and the rest of the add is skipped.
            MessageBox.Show(ex.ToString)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' EndEdit pushes the pending edit first, so the count and the journal see it. Count is taken
    ''' over the bound view, which by default leaves out deleted rows.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        BindingSource1.EndEdit()
        If BindingSource1.Count > 0 Then
            drContact("HasCertifications") = True
        Else
            drContact("HasCertifications") = False
        End If

        ' Journal entries are written before the binding source is disposed and Datasource is
        ' cleared, because they read both.
        CreateJournalRecords()
        BindingSource1.Dispose()
        Datasource = Nothing
        Close()
        ' Removed only after Close, whose validation under Mono parses every bound box again: an
        ' empty date box must still become DBNull there, not 01 Jan 0001.
        RemoveHandlers()
    End Sub
    ' Mono validates every bound box on Close, and a date box whose text is no date never parses: the dialog closes as on Windows.
    Private Sub Certifications1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = False
    End Sub

    ''' <summary>
    ''' Writes entry 41 for each row whose state is Modified. Rows in the Added or Deleted state are
    ''' skipped, so a certification created in this session records no entry here.
    ''' </summary>
    Private Sub CreateJournalRecords()
        Dim dr As DataRow
        For Each dr In dsData.Tables("Certifications").Rows
            If dr.RowState = DataRowState.Modified Then
                Datasource.InsertJournalEntry(41, dr("ContactId"), dr("CertificationId"), dr("CertificateId"))
            End If
        Next
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' CancelEdit discards only the current pending edit. Rows already committed by EndEdit,
        ' deleted or added stay in the dataset.
        BindingSource1.CancelEdit()
        If BindingSource1.Count > 0 Then
            drContact("HasCertifications") = True
        Else
            drContact("HasCertifications") = False
        End If
        BindingSource1.Dispose()
        Datasource = Nothing
        Close()
        ' Removed only after Close, whose validation under Mono parses every bound box again: an
        ' empty date box must still become DBNull there, not 01 Jan 0001.
        RemoveHandlers()
    End Sub
    ''' <summary>
    ''' Detaches the handlers that Bindings attached to the first five date bindings.
    ''' </summary>
    Private Sub RemoveHandlers()
        RemoveHandler DateTimeBinding1.Format, AddressOf DateFormat
        RemoveHandler DateTimeBinding1.Parse, AddressOf DateParse
        RemoveHandler DateTimeBinding2.Format, AddressOf DateFormat
        RemoveHandler DateTimeBinding2.Parse, AddressOf DateParse
        RemoveHandler DateTimeBinding3.Format, AddressOf DateFormat
        RemoveHandler DateTimeBinding3.Parse, AddressOf DateParse
        RemoveHandler DateTimeBinding4.Format, AddressOf DateFormat
        RemoveHandler DateTimeBinding4.Parse, AddressOf DateParse
        RemoveHandler DateTimeBinding5.Format, AddressOf DateFormat
        RemoveHandler DateTimeBinding5.Parse, AddressOf DateParse
    End Sub

    ''' <summary>
    ''' The event also fires when the selection is cleared, and that case is ignored. The binding
    ''' source is moved to the row whose CertificationId is in the selected item's Tag.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        Dim lvic As ListView.SelectedListViewItemCollection = ListView1.SelectedItems
        If lvic.Count = 0 Then Exit Sub
        BindingSource1.Position = BindingSource1.Find("CertificationId", lvic(0).Tag)
        currentClearance = ListView1.SelectedItems(0).Text
        Dim dr As DataRow = dtCertificates.Rows.Find(BindingSource1.Current("CertificateId"))
        If Not dr Is Nothing Then
            ' Shows column 2 of the certificate type.
            TextBox1.Text = dr(2).ToString
        End If
        Dim dtTypes As DataTable
        dtTypes = RRdata.dsDataSet1.Tables("Types")
        ' When Types has a ParentId column, ComboBox1 is refilled with the TypeValue of each row
        ' whose TypeIdentifier is 10 and whose ParentId is this certificate type's key. The
        ' combo's Text stays bound to CertificateReference.
        If dtTypes.Columns.Contains("ParentId") Then
            ComboBox1.Items.Clear()
            Dim drcert() As DataRow
            drcert = dtTypes.Select(String.Format("TypeIdentifier = 10 AND ParentId = '{0}'", dr(0)))
            Dim drcertif As DataRow
            For Each drcertif In drcert
                ComboBox1.Items.Add(drcertif("TypeValue").ToString)
            Next

        End If

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Try
            Dim sic As ListView.SelectedIndexCollection = ListView1.SelectedIndices
            If sic.Count = 0 Then Exit Sub
            If MessageBox.Show("Are you sure you want to delete this item ?", "Delete Clearance", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub
            ' Deletes BindingSource1.Current, which SelectedIndexChanged keeps on the selected
            ' item's row. The prompt's default button is No.
            CType(BindingSource1.Current, DataRowView).Delete()
            ListView1.Items.RemoveAt(sic(0))
            If ListView1.Items.Count > 0 Then
                ' Selecting the first remaining item moves the binding source to a live row.
                ListView1.Items(0).Selected = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' The box is cleared first, then the column is set to DBNull directly, so the row changes even
    ''' if the box is never parsed. With no current row, only the box is cleared.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        TextBox6.Text = ""
        If BindingSource1.Current Is Nothing Then Exit Sub
        BindingSource1.Current("AppliedForDate") = DBNull.Value
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        TextBox7.Text = ""
        If BindingSource1.Current Is Nothing Then Exit Sub
        BindingSource1.Current("IssueDate") = DBNull.Value
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        TextBox8.Text = ""
        If BindingSource1.Current Is Nothing Then Exit Sub
        BindingSource1.Current("ExpiryDate") = DBNull.Value
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        TextBox9.Text = ""
        If BindingSource1.Current Is Nothing Then Exit Sub
        BindingSource1.Current("ValidFromDate") = DBNull.Value
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        TextBox10.Text = ""
        If BindingSource1.Current Is Nothing Then Exit Sub
        BindingSource1.Current("CheckedDate") = DBNull.Value
    End Sub

    ''' <summary>
    ''' The date is written to the column and shown in the same form DateFormat uses, then
    ''' committed. Cancel in the selector or an empty source skips straight to Dispose through the
    ''' Closing label.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim ds As New DateSelector
        If ds.ShowDialog = DialogResult.OK Then
            If BindingSource1.Count = 0 Then GoTo Closing
            BindingSource1.Current("AppliedForDate") = ds.DaySelected
            TextBox6.Text = ds.DaySelected.ToString("dd MMM yyyy")
            BindingSource1.EndEdit()
        End If
Closing:
        ds.Dispose()
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim ds As New DateSelector
        If ds.ShowDialog = DialogResult.OK Then
            If BindingSource1.Count = 0 Then GoTo Closing
            BindingSource1.Current("IssueDate") = ds.DaySelected
            TextBox7.Text = ds.DaySelected.ToString("dd MMM yyyy")
            BindingSource1.EndEdit()
        End If
Closing:
        ds.Dispose()
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Dim ds As New DateSelector
        If ds.ShowDialog = DialogResult.OK Then
            If BindingSource1.Count = 0 Then GoTo Closing
            BindingSource1.Current("ExpiryDate") = ds.DaySelected
            TextBox8.Text = ds.DaySelected.ToString("dd MMM yyyy")
            BindingSource1.EndEdit()
        End If
Closing:
        ds.Dispose()
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Dim ds As New DateSelector
        If ds.ShowDialog = DialogResult.OK Then
            If BindingSource1.Count = 0 Then GoTo Closing
            BindingSource1.Current("ValidFromDate") = ds.DaySelected
            TextBox9.Text = ds.DaySelected.ToString("dd MMM yyyy")
            BindingSource1.EndEdit()
        End If
Closing:
        ds.Dispose()
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Dim ds As New DateSelector
        If ds.ShowDialog = DialogResult.OK Then
            If BindingSource1.Count = 0 Then GoTo Closing
            BindingSource1.Current("CheckedDate") = ds.DaySelected
            TextBox10.Text = ds.DaySelected.ToString("dd MMM yyyy")
            BindingSource1.EndEdit()
        End If
Closing:
        ds.Dispose()
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        Dim ds As New DateSelector
        If ds.ShowDialog = DialogResult.OK Then
            If BindingSource1.Count = 0 Then GoTo Closing
            BindingSource1.Current("ReminderDate") = ds.DaySelected
            TextBox4.Text = ds.DaySelected.ToString("dd MMM yyyy")
            BindingSource1.EndEdit()
            ' Also adds a diary entry nine hours after the selected day value. Its text is the
            ' contact's DisplayName, a colon, the current type name and " expiry reminder".
            RRdata.DiaryData.AddToOutlook(ds.DaySelected.AddHours(9), drContact("DisplayName").ToString + ": " + currentClearance + " expiry reminder", "", 1)
        End If
Closing:
        ds.Dispose()
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        ' Clears the reminder box and, when there is a current row, sets ReminderDate to DBNull in
        ' the same way as the other clear buttons.
        TextBox4.Text = ""
        If BindingSource1.Current Is Nothing Then Exit Sub
        BindingSource1.Current("ReminderDate") = DBNull.Value
    End Sub
End Class
