' Shows one company record on a form and lets the user edit it, with which controls are editable
' depending on the user's settings and rights. The load handler fills the status and source lists,
' sets which links are visible from the settings, and applies the colour style. OnOpenCompany
' connects the controls to the Companies table in dsData through BindingSource1, but only on its
' first call, which bAlreadySetup records. On each call it moves the binding to the chosen
' company, refreshes the date, hot-list, last-user, address, segment and detail displays, and then
' applies the user's permissions through UserControl. UserControl relies on the companyId that
' OnOpenCompany has just stored.
Imports RSDatasave2

Partial Public Class CompanyPanel
    Inherits System.Windows.Forms.Form

    Protected WithEvents TextBox1 As TextBox
    Protected WithEvents TextBox3 As TextBox
    Protected WithEvents TextBox5 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents CheckBox3 As CheckBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents TextBox7 As TextBox
    Protected WithEvents TextBox8 As TextBox
    Protected WithEvents TextBox6 As TextBox
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Private WithEvents BindingSource1 As BindingSource
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents ComboBox1 As ComboBox

    ''' <summary>
    ''' Set by OnOpenCompany before UserControl runs, because UserControl passes it to
    ''' IsReadOnlyUser.
    ''' </summary>
    Private companyId As String
    ''' <summary>
    ''' When False, each later company opened has its SectorInstances rows merged into dsData.
    ''' </summary>
    Private includesSectorInstances As Boolean

    Public Event NextCompany As NextCompanyEventHandler
    Public Event ShowWebSite As ShowWebSiteEventHandler
    Public Event ShowDataTables As ShowDataTablesEventHandler
    Public Event CompanyNameEntered As CompanyNameEnteredEventHandler
    Public Event CompanyAddressEntered As CompanyAddressEnteredEventHandler
    Public Event ShowMap As ShowMapEventHandler
    Private DataSource As BusinessComponent
    ''' <summary>
    ''' Must already hold a Companies table before OnOpenCompany runs, because BindingSource1 and
    ''' every column check read it.
    ''' </summary>
    Private dsData As DataSet
    ''' <summary>
    ''' Guards the one-time binding setup. Adding a second binding for the same control property
    ''' makes WinForms throw, so the bindings must be added only once.
    ''' </summary>
    Private bAlreadySetup As Boolean

    Private Sub CompanyPanel_Load(sender As Object, e As EventArgs)
        ' The saved style is applied straight away if there is one, and the handler below picks up
        ' any later style change.
        If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then
            Style(RSObjectModel.Application.UIStyle)
        End If
        AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected

        If RSObjectModel.Application.Settings.SectorMenuOnly Then
            TextBox2.ReadOnly = True
            TextBox5.ReadOnly = True
        End If

        ' Status values are sorted and trimmed before they are listed. Each view is disposed once
        ' its items have been copied.
        Dim statusView As DataView = RRdata.menuSource.CompanyStatus()
        statusView.Sort = "StatusValue ASC"
        For Each row As DataRowView In statusView
            ComboBox1.Items.Add(row("StatusValue").ToString.Trim)
        Next
        statusView.Dispose()

        Dim sourceView As DataView = RRdata.menuSource.SourceType()
        sourceView.Sort = "TypeValue ASC"
        For Each row As DataRowView In sourceView
            ' Reads the third column by position rather than by name.
            ComboBox2.Items.Add(row(2).ToString)
        Next
        sourceView.Dispose()

        If CType(RSObjectModel.Application.Settings, Settings).AllowRestrictedAccess() Then
            CheckBox2.Visible = True
        Else
            CheckBox2.Visible = False
        End If

        ' Both conditions are required. LinkLabel16 below also accepts an administrator, not only
        ' a DB admin.
        If (CType(RSObjectModel.Application.Settings, Settings).IsDBAdmin()) And (CType(RSObjectModel.Application.Settings, Settings).ApplyTeamRules) Then
            LinkLabel15.Visible = True
        Else
            LinkLabel15.Visible = False
        End If

        LinkLabel16.Visible = False
        If CType(RSObjectModel.Application.Settings, Settings).ApplyTeamRules AndAlso (CType(RSObjectModel.Application.Settings, Settings).IsAdministrator() Or CType(RSObjectModel.Application.Settings, Settings).IsDBAdmin()) Then
            LinkLabel16.Visible = True
        End If

        ' When the location link is not allowed, the location box is still typed freely but
        ' suggests entries from the Locations list. UserControl later works out LinkLabel11 again
        ' with the read-only rule added.
        If LocationLinkAllowed() Then
            LinkLabel11.Enabled = True
        Else
            LinkLabel11.Enabled = False
            Dim locationView As DataView = RRdata.menuSource.Locations()
            Dim LocationSource As New AutoCompleteStringCollection()
            For Each row As DataRowView In locationView
                LocationSource.Add(row("Location").ToString.Trim)
            Next
            locationView.Dispose()
            TextBox6.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            TextBox6.AutoCompleteSource = AutoCompleteSource.CustomSource
            TextBox6.AutoCompleteCustomSource = LocationSource
        End If

        AddHandler ComboBox2.SelectedValueChanged, AddressOf ComboBox2_SelectedValueChanged
    End Sub

    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)
        Style(e.Data)
    End Sub

    Private Sub Style(ByVal Style As String)
        ' The checks run in order, so a style beginning "O" wins. For example, "Silver" matches
        ' none of the first two checks and gives Gainsboro.
        If Style.StartsWith("O") Then
            Me.BackColor = Color.FromArgb(187, 206, 230)
        ElseIf Style.StartsWith("ID") Then
            Me.BackColor = SystemColors.ControlLight
        ElseIf Style.StartsWith("Sil") Then
            Me.BackColor = Color.Gainsboro
        Else
            ' For an unmatched style only the form gets the lightest colour. The labels below keep
            ' whatever colour they already had.
            Me.BackColor = SystemColors.ControlLightLight
        End If
        Dim ctrl As Control
        For Each ctrl In Me.Controls
            ' Only direct children of the form are recoloured, and GetType Is matches the exact
            ' type, so derived or nested controls are skipped.
            If ctrl.GetType Is GetType(Label) Or ctrl.GetType Is GetType(CheckBox) Or ctrl.GetType Is GetType(LinkLabel) Then
                If Style.StartsWith("O") Then
                    ctrl.BackColor = Color.FromArgb(187, 206, 230)
                ElseIf Style.StartsWith("ID") Then
                    ctrl.BackColor = SystemColors.ControlLight
                ElseIf Style.StartsWith("Sil") Then
                    ctrl.BackColor = Color.Gainsboro
                End If
            End If
        Next ctrl
    End Sub

    Private Sub UserControl(ByRef ctrl As Control)
        ' The read-only flag comes from DataSource for the current companyId, so it is only valid
        ' after OnOpenCompany has stored that id.
        Dim ReadOnlyUser As Boolean = DataSource.IsReadOnlyUser(companyId)
        Dim c As Control
        ' Only the direct children of ctrl are visited. Link labels, check boxes and buttons are
        ' disabled for a read-only user, and text boxes are made read-only.
        For Each c In ctrl.Controls
            If c.GetType Is GetType(LinkLabel) Or c.GetType Is GetType(CheckBox) Or c.GetType Is GetType(Button) Then c.Enabled = Not ReadOnlyUser
            If c.GetType Is GetType(TextBox) Then CType(c, TextBox).ReadOnly = ReadOnlyUser
        Next c
        ' A user whose UserStatus is 4 loses LinkLabel7, whatever the read-only flag says.
        If CInt(RRdata.dtUsers.Rows.Find(RRdata.userId).Item("UserStatus")) = 4 Then LinkLabel7.Enabled = False
        If RSObjectModel.Application.Settings.SectorMenuOnly Then TextBox2.ReadOnly = True
        ' These settings come after the loop so that they override it. TextBox5 and TextBox1 end
        ' up read-only for every user, even when the loop has just unlocked them.
        TextBox5.ReadOnly = True
        If CType(RSObjectModel.Application.Settings, Settings).IsDradeLioGroup And Not CType(RSObjectModel.Application.Settings, Settings).IsAdministrator() Then
            CheckBox1.Enabled = False
        End If
        TextBox1.ReadOnly = True
        LinkLabel11.Enabled = Not ReadOnlyUser AndAlso LocationLinkAllowed()
    End Sub

    ''' <summary>
    ''' The Location link is offered when any of these three conditions holds.
    ''' </summary>
    Private Function LocationLinkAllowed() As Boolean
        ' Or evaluates all three conditions. The third one counts the settings rows whose Id is
        ' 165 and is true when there is at least one.
        Return CType(RSObjectModel.Application.Settings, Settings).IsCoreCompany Or CType(RSObjectModel.Application.Settings, Settings).IsDradeLioGroup Or RRdata.dtSettings.Select.Count(Function(p) p("Id") = 165) > 0
    End Function
    Private Sub OnOpenCompany(ByVal Id As String)
        Try
            Dim dr As DataRow
            ' An id that is missing from CompaniesTable leaves the panel showing the previous
            ' company.
            dr = DataSource.CompaniesTable.Rows.Find(Id)
            If dr Is Nothing Then Exit Sub
            ' The row state is captured before any binding work so that it can be restored at the
            ' end.
            Dim rowState As DataRowState = dr.RowState

            If Not bAlreadySetup Then
                BindingSource1.DataSource = dsData
                BindingSource1.DataMember = "Companies"

                ' The first time, only this company's sector instances are queried, with any
                ' single quotes in the id doubled. The result is added as a new table.
                If dsData.Tables.Contains("SectorInstances") = False Then
                    includesSectorInstances = False
                    Dim dtSectorInstances As DataTable = RSObjectModel.Application.DataService.DataServer.SQLQuery("SectorInstances",
                    $"Select * from SectorInstances Where ObjectId = '{Replace(Id, "'", "''")}'")
                    dsData.Tables.Add(dtSectorInstances)
                End If

                TextBox1.DataBindings.Add(New Binding("Text", BindingSource1, "CompanyName"))
                TextBox3.DataBindings.Add(New Binding("Text", BindingSource1, "WebSite"))
                TextBox2.DataBindings.Add(New Binding("Text", BindingSource1, "Sector"))
                TextBox5.DataBindings.Add(New Binding("Text", BindingSource1, "Owner"))
                TextBox6.DataBindings.Add(New Binding("Text", BindingSource1, "Location"))
                TextBox8.DataBindings.Add(New Binding("Text", BindingSource1, "AccountsContact"))

                TextBox7.DataBindings.Add(New Binding("Text", BindingSource1, "Postcode"))
                Dim TelNoBind As New Binding("Text", BindingSource1, "TelNo")
                TextBox4.DataBindings.Add(TelNoBind)

                TextBox9.ReadOnly = True
                ' The box is always read-only and is bound only when the column exists.
                If dsData.Tables("Companies").Columns.Contains("ParentCompany") Then TextBox9.DataBindings.Add(New Binding("Text", BindingSource1, "ParentCompany"))

                ' Optional columns follow one pattern: bind when the column exists, otherwise
                ' disable the control and any link that goes with it.
                If DataSource.CompaniesTable.Columns.Contains("SubLocation") Then
                    TextBox10.DataBindings.Add(New Binding("Text", BindingSource1, "SubLocation"))
                Else
                    TextBox10.Enabled = False
                    LinkLabel14.Enabled = False
                End If

                If dsData.Tables("Companies").Columns.Contains("TermsAgreed") Then
                    Dim TickBind As New Binding("Checked", Me.BindingSource1, "TermsAgreed")
                    ' The Format and Parse handlers turn a null database value into False, so that
                    ' Checked never receives DBNull.
                    AddHandler TickBind.Format, AddressOf TermsFormat
                    AddHandler TickBind.Parse, AddressOf TermsParse
                    CheckBox1.DataBindings.Add(TickBind)
                End If

                If CType(RSObjectModel.Application.Settings, Settings).HasRestricted Then
                    Dim restrictedBind As New Binding("Checked", Me.BindingSource1, "Restricted")
                    AddHandler restrictedBind.Format, AddressOf TermsFormat
                    AddHandler restrictedBind.Parse, AddressOf TermsParse
                    CheckBox2.DataBindings.Add(restrictedBind)
                End If

                Try
                    If dsData.Tables("Companies").Columns.Contains("CompanyStatus") Then
                        ComboBox1.DataBindings.Add(New Binding("Text", BindingSource1, "CompanyStatus"))
                        ' Only a security code starting with 149 applies the menu access rule. A
                        ' shorter code does not match.
                        If RRdata.sSecurityCode.StartsWith("149") Then
                            Dim menuUserRow As DataRow = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Users").Rows.Find(RRdata.userId)
                            ' AndAlso means that a user with no row in Users keeps the combo
                            ' enabled, and only an explicit AllowMenuAccess of false disables it.
                            If menuUserRow IsNot Nothing AndAlso Not menuUserRow.Item("AllowMenuAccess") Then
                                ComboBox1.Enabled = False
                            End If
                        End If
                    Else
                        ComboBox1.Enabled = False
                    End If

                    If dsData.Tables("Companies").Columns.Contains("CompanySource") Then
                        ComboBox2.DataBindings.Add(New Binding("Text", BindingSource1, "CompanySource"))
                    Else
                        ComboBox2.Enabled = False
                    End If

                Catch ex As Exception

                End Try

                If dsData.Tables("Companies").Columns.Contains("Email") Then
                    TextBox14.DataBindings.Add(New Binding("Text", BindingSource1, "Email"))
                Else
                    TextBox14.Text = "Update database to activate"
                    TextBox14.Enabled = False
                End If

                If DataSource.CompaniesTable.Columns.Contains("RedFlag") Then
                    Dim RedFlagBind As New Binding("Checked", BindingSource1, "RedFlag")
                    AddHandler RedFlagBind.Format, AddressOf TermsFormat
                    AddHandler RedFlagBind.Parse, AddressOf TermsParse
                    CheckBox5.DataBindings.Add(RedFlagBind)
                Else
                    CheckBox5.Enabled = False
                End If

                ' Every control is bound by now. Later calls only move the position.
                bAlreadySetup = True
            Else
                RemoveHandler CheckBox3.CheckedChanged, AddressOf CheckBox3_CheckedChanged
                ' preserveChanges True keeps edits that have not been saved.
                ' MissingSchemaAction.Ignore drops any incoming columns that the existing table
                ' lacks.
                If Not includesSectorInstances Then dsData.Merge(RSObjectModel.Application.DataService.DataServer.SQLQuery("SectorInstances", $"Select * from SectorInstances Where ObjectId = '{Replace(Id, "'", "''")}'"), True, MissingSchemaAction.Ignore)
            End If

            companyId = Id

            Dim position As Integer

            ' Moving the position is what switches every bound control to the chosen company.
            position = BindingSource1.Find("CompanyId", Id)

            BindingSource1.Position = position

            ' The handler is detached while the value is set from code, so loading a company is
            ' not treated as the user picking a date. A null date shows the quoted literal text
            ' and leaves the picker's previous value in place.
            RemoveHandler DateTimePicker1.ValueChanged, AddressOf DateTimePicker1_ValueChanged
            If BindingSource1.Current("DateNextCall") Is DBNull.Value Then
                DateTimePicker1.CustomFormat = "'Not Entered'"
            Else
                DateTimePicker1.CustomFormat = "dd MMM yyyy"
                DateTimePicker1.Value = CDate(BindingSource1.Current("DateNextCall"))
            End If
            AddHandler DateTimePicker1.ValueChanged, AddressOf DateTimePicker1_ValueChanged

            ' The checkbox is reset and set again from HotListCheck with its handler detached, so
            ' only a change made by the user fires CheckBox3_CheckedChanged.
            RemoveHandler CheckBox3.CheckedChanged, AddressOf CheckBox3_CheckedChanged
            CheckBox3.Checked = False
            If HotListCheck() Then CheckBox3.Checked = True
            AddHandler CheckBox3.CheckedChanged, AddressOf CheckBox3_CheckedChanged

            If DataSource.CompaniesTable.Columns.Contains("LastUser") Then
                ' ToString turns a null LastUser into an empty key. If no user is found, TextBox13
                ' is cleared.
                Dim dr2 As DataRow = RRdata.dtUsers.Rows.Find(BindingSource1.Current("LastUser").ToString)
                If dr2 IsNot Nothing Then TextBox13.Text = dr2.Item("Username").ToString Else TextBox13.Text = ""
            End If

            ' These refreshes rely on the new position, so they must follow it. The tooltip shows
            ' the full sector text, which may not fit in the box.
            ShowAddress()
            ShowSegments(Id, BindingSource1.Current("Sector").ToString)
            ToolTip1.SetToolTip(TextBox2, TextBox2.Text)
            SetBackGround()
            ShowDetailsPanel()

            ' AcceptChanges puts the row back to Unchanged when it was unchanged before opening.
            ' This keeps an unedited company from being left marked as modified after the panel
            ' has been filled.
            If rowState = DataRowState.Unchanged Then
                dr.AcceptChanges()
            End If
            ' Permissions are applied last so that they override any enabling done during setup.
            UserControl(Me)
            ' Removing the handler before adding it keeps exactly one subscription however many
            ' times a company is opened.
            RemoveHandler CheckBox5.CheckedChanged, AddressOf CheckBox5_CheckedChanged
            AddHandler CheckBox5.CheckedChanged, AddressOf CheckBox5_CheckedChanged
        Catch ex As Exception
            ' The whole exception text is shown, and the panel may be left partly updated.
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Keeps only the digits: " (01) 234-5 " becomes "012345". Null or empty input returns "".
    ''' </summary>
    Private Function StripTelNumber(telNo As String) As String
        If String.IsNullOrEmpty(telNo) Then Return ""
        Dim no = telNo.Trim
        Return New String(no.Where(Function(c) Char.IsDigit(c)).ToArray())
    End Function

    Private Sub ParseTelNo(sender As Object, e As System.Windows.Forms.ConvertEventArgs)
    End Sub

    Private Sub TermsParse(sender As Object, e As System.Windows.Forms.ConvertEventArgs)
        ' The same null-to-False mapping is used in both directions, for reading and for writing.
        If e.Value Is DBNull.Value Or e.Value Is Nothing Then e.Value = False
    End Sub

    Private Sub TermsFormat(sender As Object, e As System.Windows.Forms.ConvertEventArgs)
        If e.Value Is DBNull.Value Or e.Value Is Nothing Then e.Value = False
    End Sub

    Private Sub OnShowItem(ByVal Id As String)
        ' Only ids that exist in CompaniesTable reach OnOpenCompany.
        If DataSource.CompaniesTable.Rows.Find(Id) IsNot Nothing Then OnOpenCompany(Id)
    End Sub

    ''' <summary>
    ''' The tree is cleared and rebuilt from the current row on each call, and each line appears
    ''' only when its value is present.
    ''' </summary>
    Private Sub ShowDetailsPanel()
        Dim tn As TreeNode
        TreeView2.Nodes.Clear()
        TreeView2.ShowLines = False

        If dsData.Tables("Companies").Columns.Contains("HeadCount") AndAlso Not DirectCast(BindingSource1.Current, DataRowView).Row.IsNull("HeadCount") Then
            ' A zero or negative head count is left out. A value of 25 shows "Employees: 25".
            If CInt(BindingSource1.Current("HeadCount")) > 0 Then
                tn = NewNode("Employees: " & CInt(BindingSource1.Current("HeadCount")).ToString)
                TreeView2.Nodes.Add(tn)
            End If
        End If

        ' ToString turns DBNull into "", so a null registration or VAT number adds no node.
        If Not String.IsNullOrEmpty(BindingSource1.Current("CompanyRegNo").ToString) Then
            TreeView2.Nodes.Add("Company: " & BindingSource1.Current("CompanyRegNo").ToString)
        End If

        If Not String.IsNullOrEmpty(BindingSource1.Current("VATNo").ToString) Then
            TreeView2.Nodes.Add("VAT No: " & BindingSource1.Current("VATNo").ToString)
        End If

        If dsData.Tables("Companies").Columns.Contains("CreditLimit") Then
            If Not DirectCast(BindingSource1.Current, DataRowView).Row.IsNull("CreditLimit") Then
                ' Shown with two decimals and a percent sign, so 2.5 gives "Fee Rate1: 2.50%". The
                ' second rate is checked only when the CreditLimit column exists.
                TreeView2.Nodes.Add("Fee Rate1: " & CDec(BindingSource1.Current("CreditLimit")).ToString("F2") & "%")
            End If
            If Not DirectCast(BindingSource1.Current, DataRowView).Row.IsNull("CurrentInvoiceTotal") Then
                TreeView2.Nodes.Add("Fee Rate2: " & CDec(BindingSource1.Current("CurrentInvoiceTotal")).ToString("F2") & "%")
            End If
        End If

        If dsData.Tables("Companies").Columns.Contains("PrePaidDays") AndAlso Not DirectCast(BindingSource1.Current, DataRowView).Row.IsNull("PrePaidDays") Then
            ' Two decimals with no unit, so 30 shows "PrePaid Days: 30.00".
            TreeView2.Nodes.Add("PrePaid Days: " & CDec(BindingSource1.Current("PrePaidDays")).ToString("F2"))
        End If

    End Sub

    Private Function NewNode(ByVal text As String) As TreeNode
        Return New TreeNode(text)
    End Function

End Class
