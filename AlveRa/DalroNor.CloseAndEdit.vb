' Tears down, commits and refreshes the contact record shown on this form, which BindingSource1
' exposes as a row indexed by column name. CloseDown detaches the handlers wired to Datasource,
' the application style notification and the form's own controls, raises ContactDetailsClosed,
' then disposes the bindings and drops references before closing. EndEdit commits pending edits,
' while NextCall, SetName and SetAddress copy values from the current row into display controls.
' OnClear, AddressChanged, NameChange, OnCVAdded and User_Click react to events from Datasource,
' subordinate editors or menus. Most of these methods read BindingSource1.Current directly, so
' they expect a current record to exist.
Imports AlveRa.InvoicingClass

Imports Syroot.KnownFolders
Imports System.DirectoryServices.AccountManagement

Imports System.Net.Mail
Imports System.Data.SqlClient
Imports System.ComponentModel.DataAnnotations
Imports Newtonsoft.Json

Partial Public Class DalroNor

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Raised by CloseDown after the handlers are detached but before Panel1 and the binding
    ''' sources are disposed, so subscribers still see a live form.
    ''' </summary>
    Public Event ContactDetailsClosed As ContactDetailsClosedEventHandler

    ''' <summary>
    ''' The order is deliberate: Datasource handlers go first so no Datasource event can reach this
    ''' form after Datasource is set to Nothing further down. Any exception shows the full exception
    ''' text and skips every remaining step, including Me.Close.
    ''' </summary>
    Sub CloseDown()
        Try
            ' The application object can outlive this form, and an event subscription keeps its
            ' subscriber reachable, so the handler is removed here.
            RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
            RemoveHandler Datasource.OnOpenContact, AddressOf OnOpenContact
            RemoveHandler Datasource.OnSectorChanged, AddressOf SectorChanged
            ' OnSectorChanged has two handlers on this form, and each one must be removed
            ' separately.
            RemoveHandler Datasource.OnSectorChanged, AddressOf ShowTreePanel
            RemoveHandler Datasource.OnContactClicked, AddressOf OnOpenContact
            RemoveHandler Datasource.OnClearContact, AddressOf OnClear
            RemoveHandler Datasource.OnReadOnly, AddressOf OnReadOnly
            RemoveHandler Datasource.OnMandatoryField, AddressOf OnMandatoryField
            RemoveHandler Datasource.OnShowItem, AddressOf ShowItem
            RemoveHandler MenuItem3.Click, AddressOf MenuItem3_Click
            RemoveHandler ListBox1.DragEnter, AddressOf ListBox1_DragEnter
            RemoveHandler ListBox1.DragDrop, AddressOf ListBox1_DragDrop
            RemoveHandler ListBox1.MouseDown, AddressOf ListBox1_MouseDown
            ' These text boxes share one DragEnter handler and one DragDrop handler, so each
            ' control is detached individually; TextBox3 uses the Panel1 drag handlers instead.
            RemoveHandler TextBox9.DragEnter, AddressOf TextBox_DragEnter
            RemoveHandler TextBox4.DragEnter, AddressOf TextBox_DragEnter
            RemoveHandler TextBox5.DragEnter, AddressOf TextBox_DragEnter
            RemoveHandler TextBox6.DragEnter, AddressOf TextBox_DragEnter
            RemoveHandler TextBox27.DragEnter, AddressOf TextBox_DragEnter
            RemoveHandler TextBox7.DragEnter, AddressOf TextBox_DragEnter
            RemoveHandler TextBox1.DragEnter, AddressOf TextBox_DragEnter
            RemoveHandler TextBox2.DragEnter, AddressOf TextBox_DragEnter
            RemoveHandler TextBox9.DragDrop, AddressOf TextBox_DragDrop
            RemoveHandler TextBox4.DragDrop, AddressOf TextBox_DragDrop
            RemoveHandler TextBox5.DragDrop, AddressOf TextBox_DragDrop
            RemoveHandler TextBox6.DragDrop, AddressOf TextBox_DragDrop
            RemoveHandler TextBox27.DragDrop, AddressOf TextBox_DragDrop
            RemoveHandler TextBox7.DragDrop, AddressOf TextBox_DragDrop
            RemoveHandler TextBox1.DragDrop, AddressOf TextBox_DragDrop
            RemoveHandler TextBox2.DragDrop, AddressOf TextBox_DragDrop
            RemoveHandler MenuItem14.Click, AddressOf MenuItem14_Click
            RemoveHandler MenuItem15.Click, AddressOf MenuItem15_Click
            RemoveHandler ContextMenu2.Popup, AddressOf ContextMenu2_Popup
            RemoveHandler MenuItem18.Click, AddressOf MenuItem18_Click
            RemoveHandler TextBox15.DragEnter, AddressOf TextBox15_DragEnter
            RemoveHandler TextBox15.DragDrop, AddressOf TextBox15_DragDrop
            RemoveHandler Panel1.DragEnter, AddressOf Panel1_DragEnter
            RemoveHandler TextBox3.DragEnter, AddressOf Panel1_DragEnter
            RemoveHandler TextBox3.DragDrop, AddressOf Panel1_DragDrop
            RemoveHandler Panel1.DragDrop, AddressOf Panel1_DragDrop
            RemoveHandler Panel1.MouseDown, AddressOf Panel1_MouseDown
            RemoveHandler TextBox3.KeyDown, AddressOf TextBox3_KeyDown
            RemoveHandler MenuItem4.Click, AddressOf MenuItem4_Click_1
            RemoveHandler MenuItem6.Click, AddressOf MenuItem6_Click
            RemoveHandler MenuItem7.Click, AddressOf MenuItem7_Click
            RemoveHandler MenuItem9.Click, AddressOf MenuItem9_Click
            RemoveHandler MenuItem11.Click, AddressOf MenuItem11_Click
            ' These are the form's own events, not a child control's.
            RemoveHandler GotFocus, AddressOf DalroNor_GotFocus
            RemoveHandler MenuItem12.Click, AddressOf MenuItem12_Click
            RemoveHandler CheckBox3.CheckedChanged, AddressOf CheckBox3_CheckedChanged
            RemoveHandler Button1.Click, AddressOf Button1_Click
            RemoveHandler TextBox3.Leave, AddressOf TextBox_Leave
            RemoveHandler TextBox9.Leave, AddressOf TextBox_Leave
            RemoveHandler TextBox4.Leave, AddressOf TextBox_Leave
            RemoveHandler TextBox5.Leave, AddressOf TextBox_Leave
            RemoveHandler TextBox6.Leave, AddressOf TextBox_Leave
            RemoveHandler TextBox27.Leave, AddressOf TextBox_Leave
            RemoveHandler TextBox7.Leave, AddressOf TextBox_Leave
            RemoveHandler TextBox15.Leave, AddressOf TextBox_Leave
            RemoveHandler TextBox14.Leave, AddressOf TextBox_Leave
            RemoveHandler TextBox8.Leave, AddressOf TextBox_Leave
            RemoveHandler CheckBox2.CheckedChanged, AddressOf CheckBox2_CheckedChanged
            RemoveHandler TextBox7.Validated, AddressOf TextBox7_Validated
            RemoveHandler Load, AddressOf DalroNor_Load
            RemoveHandler LostFocus, AddressOf DalroNor_LostFocus
            RemoveHandler LinkLabel21.LinkClicked, AddressOf LinkLabel21_LinkClicked
            RemoveHandler LinkLabel20.LinkClicked, AddressOf LinkLabel20_LinkClicked
            RemoveHandler LinkLabel19.LinkClicked, AddressOf LinkLabel19_LinkClicked
            RemoveHandler LinkLabel18.LinkClicked, AddressOf LinkLabel18_LinkClicked
            RemoveHandler LinkLabel17.LinkClicked, AddressOf LinkLabel17_LinkClicked

            RemoveHandler LinkLabel15.LinkClicked, AddressOf LinkLabel15_LinkClicked
            RemoveHandler LinkLabel14.LinkClicked, AddressOf LinkLabel14_LinkClicked
            RemoveHandler LinkLabel13.LinkClicked, AddressOf LinkLabel13_LinkClicked
            RemoveHandler LinkLabel12.LinkClicked, AddressOf LinkLabel12_LinkClicked
            RemoveHandler LinkLabel11.LinkClicked, AddressOf LinkLabel11_LinkClicked
            RemoveHandler LinkLabel10.LinkClicked, AddressOf LinkLabel10_LinkClicked
            RemoveHandler LinkLabel9.LinkClicked, AddressOf LinkLabel9_LinkClicked
            RemoveHandler LinkLabel8.LinkClicked, AddressOf LinkLabel8_LinkClicked
            RemoveHandler LinkLabel7.LinkClicked, AddressOf LinkLabel7_LinkClicked
            RemoveHandler LinkLabel6.LinkClicked, AddressOf LinkLabel6_LinkClicked
            RemoveHandler LinkLabel5.LinkClicked, AddressOf LinkLabel5_LinkClicked
            RemoveHandler LinkLabel4.LinkClicked, AddressOf LinkLabel4_LinkClicked
            RemoveHandler LinkLabel3.LinkClicked, AddressOf LinkLabel3_LinkClicked
            RemoveHandler LinkLabel1.LinkClicked, AddressOf LinkLabel1_LinkClicked
            RemoveHandler LinkLabel2.LinkClicked, AddressOf LinkLabel2_LinkClicked_1
            RemoveHandler LinkLabel16.LinkClicked, AddressOf LinkLabel16_LinkClicked
            RemoveHandler LinkLabel22.LinkClicked, AddressOf LinkLabel22_LinkClicked
            RemoveHandler LinkLabel24.LinkClicked, AddressOf LinkLabel24_LinkClicked
            ' Nine text boxes share TextBox2_LostFocus as their LostFocus handler.
            RemoveHandler TextBox2.LostFocus, AddressOf TextBox2_LostFocus
            RemoveHandler TextBox27.LostFocus, AddressOf TextBox2_LostFocus
            RemoveHandler TextBox8.LostFocus, AddressOf TextBox2_LostFocus
            RemoveHandler TextBox7.LostFocus, AddressOf TextBox2_LostFocus
            RemoveHandler TextBox3.LostFocus, AddressOf TextBox2_LostFocus
            RemoveHandler TextBox11.LostFocus, AddressOf TextBox2_LostFocus
            RemoveHandler TextBox12.LostFocus, AddressOf TextBox2_LostFocus
            RemoveHandler TextBox13.LostFocus, AddressOf TextBox2_LostFocus
            RemoveHandler TextBox1.LostFocus, AddressOf TextBox2_LostFocus
            RemoveHandler LinkLabel23.LinkClicked, AddressOf LinkLabel23_LinkClicked
            RemoveHandler MenuItem2.Click, AddressOf MenuItem2_Click
            RemoveHandler MenuItem16.Click, AddressOf MenuItem16_Click
            ' Three radio buttons share a single CheckedChanged handler.
            RemoveHandler RadioButton4.CheckedChanged, AddressOf RadioButton4_CheckedChanged
            RemoveHandler RadioButton2.CheckedChanged, AddressOf RadioButton4_CheckedChanged
            RemoveHandler RadioButton5.CheckedChanged, AddressOf RadioButton4_CheckedChanged
            RemoveHandler Datasource.OnContactRefreshed, AddressOf OnContactRefreshed


            ' Each child item of MenuItem2 is detached from User_Click; removing a delegate that
            ' was never attached does nothing, so no item needs checking first.
            For Each item As MenuItem In MenuItem2.MenuItems
                RemoveHandler item.Click, AddressOf Me.User_Click
            Next

            For Each item As MenuItem In ContextMenu3.MenuItems
                RemoveHandler item.Click, AddressOf Me.Users1_Click
            Next

            ' Address and FullName raise the AddressChange and NameChanged events handled below;
            ' clearing them releases those editors.
            If Address IsNot Nothing Then
                Address = Nothing
            End If
            If FullName IsNot Nothing Then
                FullName = Nothing
            End If

            RemoveHandlers()

            ' Subscribers are notified before Datasource, ds and objParent are set to Nothing.
            RaiseEvent ContactDetailsClosed()

            ' Disposing the panel also disposes the child controls it contains.
            Panel1.Dispose()
            doc = Nothing
            BindingSource1.Dispose()
            BindingSource2.Dispose()
            BindingSource3.Dispose()
            Datasource = Nothing
            Diary = Nothing
            ds = Nothing
            objParent = Nothing
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Commits edits to both dvContacts and BindingSource1, and returns early before setup is done.
    ''' </summary>
    Sub EndEdit()
        Try
            If Not bAlreadySetup Then Exit Sub
            dvContacts.EndEdit()
            ' Moving focus to TextBox1 takes it away from the field being edited, so that field's
            ' pending value can be validated and written back before the commit.
            TextBox1.Focus()
            ' A position of -1 means there is no current row, as after OnClear, so there is
            ' nothing to commit.
            If BindingSource1.Position = -1 Then Exit Sub

            ' When the user has changed TextBox3, CompanyId is emptied before the commit, so both
            ' changes are saved by the same EndEdit.
            If TextBox3.Modified = True Then
                BindingSource1.Current("CompanyId") = ""
            End If
            BindingSource1.EndEdit()
        Catch ex As Exception
            MessageBox.Show("DalroNor " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the earliest diary item of type 3 or 4 for this contact dated from today onward. If
    ''' there is none, it shows the last-called date in red, and otherwise it leaves TextBox17
    ''' blank.
    ''' </summary>
    Sub NextCall()
        ' The thread culture is switched to en-US only around the query and is restored to
        ' RRdata.currentCulture straight afterwards.
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.CreateSpecificCulture("en-US")
        ' Single quotes in the id are doubled so the filter literal stays intact, for example ab'c
        ' becomes ab''c. The T00:00:00 suffix matches items from midnight today, so items earlier
        ' today also qualify.
        Dim dt As DataTable = DataServer.SelectFromTable("DiaryTable", String.Format("ItemDate >= '{1}T00:00:00' AND (Type = 3 OR Type = 4) AND ContactId = '{0}'", Replace(sContactId, "'", "''"), Date.Today.ToString("yyyy-MM-dd")))
        Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
        Dim dv As New DataView(dt)
        If dv.Count > 0 Then
            ' An ascending sort puts the soonest matching item at dv(0).
            dv.Sort = "ItemDate ASC"
            TextBox17.ForeColor = SystemColors.ControlText
            TextBox17.Text = CDate(dv(0)("ItemDate")).ToString("dd MMM yyyy HH:mm")
        ElseIf Datasource.ContactsTable.Columns.Contains("DateLastCalled") Then
            If Not BindingSource1.Current.Row.IsNull("DateLastCalled") Then
                ' Red sets a past call date apart from the default-coloured scheduled date shown
                ' above.
                TextBox17.ForeColor = Color.Red
                TextBox17.Text = CDate(BindingSource1.Current("DateLastCalled")).ToString("dd MMM yyyy HH:mm")
            Else
                TextBox17.Clear()
            End If
        Else
            ' TextBox17 is also cleared when the contacts table has no DateLastCalled column.
            TextBox17.Clear()
        End If
        dt.Dispose()
        dv.Dispose()
    End Sub

    ''' <summary>
    ''' Reassigns the contact's owner to the clicked menu item's text and writes a log note. It
    ''' exits without changes when there is no current row, when the name matches case-insensitively
    ''' (abc versus ABC), or when the user is not a manager.
    ''' </summary>
    Private Sub User_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If (BindingSource1.Current Is Nothing) Then Exit Sub
            If BindingSource1.Current("Username").ToString.ToLower = sender.Text.ToString.ToLower Then Exit Sub
            If RSObjectModel.Application.Settings.IsManager = False Then Exit Sub

            ' Log Note
            Dim sOldName As String = BindingSource1.Current("Username").ToString
            ' The old name is captured above because after this assignment Current holds the new
            ' value.
            BindingSource1.Current("Username") = sender.Text
            BindingSource1.EndEdit()
            ' The note records the old owner, the new owner and the logged-in user, and is stamped
            ' with the current time.
            Datasource.CreateLog(0, sContactId, "Owner changed from " + sOldName + " to " + sender.text + " by " + sLogInName, "", 1, Date.Now, "")

        Catch ex As Exception
            MessageBox.Show("DalroNor " & ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Blanks the form when the contact is cleared. Binding is suspended first so that emptying the
    ''' controls does not write blank values into the row, and it is resumed at the end.
    ''' </summary>
    Private Sub OnClear()

        Try

            BindingSource1.SuspendBinding()
            BindingSource1.Position = -1

            For Each c As Control In Panel1.Controls
                ' Exact type comparison means subclasses of TextBox or CheckBox are skipped. Only
                ' direct children of Panel1 are visited, not controls inside nested containers.
                If c.GetType Is GetType(TextBox) Then
                    c.Text = ""
                ElseIf c.GetType Is GetType(CheckBox) Then
                    DirectCast(c, CheckBox).Checked = False
                End If
            Next

            ListBox1.Items.Clear()
            TreeView1.Nodes.Clear()

            If Datasource.ContactsTable.Rows.Count > 0 Then
                ' ClearNulls is only called when at least one contact row exists, and it receives
                ' the first column of the first row.
                ClearNulls(Datasource.ContactsTable.Rows(0)(0).ToString)
            End If
            ' The form stays disabled until something enables it again.
            Enabled = False

            BindingSource1.ResetBindings(False)

            If BindingSource1.IsBindingSuspended Then BindingSource1.ResumeBinding()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Resets the back colour of every Panel1 child except LinkLabels and empties Label2; any
    ''' exception is ignored.
    ''' </summary>
    Private Sub ClearBackgrounds()
        Try
            For Each c As Control In Panel1.Controls
                If Not c.GetType Is GetType(LinkLabel) Then
                    c.BackColor = SystemColors.Window
                End If
            Next
            Label2.Text = ""
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Switches the form to a reduced layout by hiding or disabling links and fields. It sets
    ''' isPartForm for other code to test.
    ''' </summary>
    Sub PartForm()
        isPartForm = True
        TextBox10.Visible = False
        TextBox27.Visible = False
        LinkLabel1.Enabled = False
        LinkLabel16.Visible = False
        LinkLabel17.Enabled = False
        LinkLabel18.Enabled = False
        LinkLabel19.Enabled = False
        LinkLabel2.Enabled = False
        LinkLabel20.Enabled = False
        LinkLabel13.Enabled = False
        LinkLabel4.Enabled = False
        LinkLabel5.Enabled = False
        LinkLabel8.Enabled = False
        LinkLabel21.Enabled = False
        LinkLabel22.Enabled = False
        Label39.Visible = False
        LinkLabel14.Enabled = False
        LinkLabel15.Enabled = False
        LinkLabel38.Visible = False
        ' TextBox14 moves into the hidden TextBox27's slot with TextBox9's size, and LinkLabel17
        ' takes the hidden Label39's position.
        TextBox14.Location = TextBox27.Location
        TextBox14.Size = TextBox9.Size
        LinkLabel17.Location = Label39.Location
        ' A width of 430 keeps a horizontal scroll minimum, and a height of 0 sets no vertical
        ' minimum.
        Me.AutoScrollMinSize = New Size(430, 0)
        LinkLabel26.Visible = False
    End Sub

    ''' <summary>
    ''' The handler detaches itself first, so it runs once per subscription. Its parameters are
    ''' ignored because the row already holds the new values, which are committed and then used to
    ''' rebuild the list.
    ''' </summary>
    Private Sub AddressChanged(ByVal postcode As String, ByVal email As String, ByVal telNo As String)
        RemoveHandler Address.AddressChange, AddressOf AddressChanged
        BindingSource1.EndEdit()
        SetAddress()

    End Sub

    ''' <summary>
    ''' Like AddressChanged, this is a one-shot handler: it refreshes the name, then unsubscribes.
    ''' </summary>
    Private Sub NameChange()
        SetName()
        RemoveHandler FullName.NameChanged, AddressOf NameChange
    End Sub

    ''' <summary>
    ''' Copies DisplayName and Email into their text boxes and mirrors the name into a tooltip so it
    ''' can be read even if the box is too narrow. It then raises ContactNameChanged.
    ''' </summary>
    Sub SetName()

        TextBox1.Text = BindingSource1.Current("DisplayName").ToString

        TextBox7.Text = BindingSource1.Current("Email").ToString
        ToolTip4.SetToolTip(TextBox1, TextBox1.Text)
        RaiseEvent ContactNameChanged()

    End Sub

    ''' <summary>
    ''' Rebuilds the address list and skips blank or whitespace-only fields. For example, Title Dr,
    ''' DisplayName A B, Address1 1 High St, City Town and an empty PostCode give the items "Dr A
    ''' B", "1 High St", "Town" and "".
    ''' </summary>
    Sub SetAddress()
        ListBox1.Items.Clear()
        ' The name line appears only when Title is non-blank, so a contact with no title shows no
        ' name line.
        If BindingSource1.Current("Title").ToString.Trim <> "" Then ListBox1.Items.Add(BindingSource1.Current("Title").ToString & " " & BindingSource1.Current("DisplayName").ToString)
        If BindingSource1.Current("Address1").ToString.Trim <> "" Then ListBox1.Items.Add(BindingSource1.Current("Address1").ToString)
        If BindingSource1.Current("Address2").ToString.Trim <> "" Then ListBox1.Items.Add(BindingSource1.Current("Address2").ToString)
        If BindingSource1.Current("Address3").ToString.Trim <> "" Then ListBox1.Items.Add(BindingSource1.Current("Address3").ToString)
        If BindingSource1.Current("City").ToString.Trim <> "" Then ListBox1.Items.Add(BindingSource1.Current("City").ToString)
        If BindingSource1.Current("County").ToString.Trim <> "" Then ListBox1.Items.Add(BindingSource1.Current("County").ToString)
        If BindingSource1.Current("Country").ToString.Trim <> "" Then ListBox1.Items.Add(BindingSource1.Current("Country").ToString)
        ' PostCode is always added, even when it is empty.
        ListBox1.Items.Add(BindingSource1.Current("PostCode").ToString)
        ' VoIPReference is optional in the contacts table, so its column is checked first.
        If Datasource.ContactsTable.Columns.Contains("VoIPReference") Then
            If Not String.IsNullOrEmpty(BindingSource1.Current("VoIPReference").ToString) Then ListBox1.Items.Add("Skype: " & BindingSource1.Current("VoIPReference").ToString)
        End If
        ListBox1.BackColor = SystemColors.Window
    End Sub

    ''' <summary>
    ''' Shows today's date in TextBox15 unconditionally. It stamps the row with the current time and
    ''' commits only when the DateCVAdded column exists.
    ''' </summary>
    Private Sub OnCVAdded()
        TextBox15.Text = Date.Today.ToString("dd MMM yyyy")
        If Datasource.ContactsTable.Columns.Contains("DateCVAdded") Then
            BindingSource1.Current("DateCVadded") = Date.Now
            BindingSource1.EndEdit()
            TextBox15.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' The body is empty, so OnSectorChanged notifications routed here have no effect; CloseDown
    ''' still detaches it.
    ''' </summary>
    Private Sub SectorChanged(Id As String, sector As String)

    End Sub

End Class
