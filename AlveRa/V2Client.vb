''' <summary>
''' Edits one vacancy record from the active document's data set, shows the vacancy's client
''' contact, and manages the vacancy's segment links as a tree. The constructor takes the DataSet
''' from the active document's business component and subscribes to its open-vacancy, open-contact,
''' sector-changed and mandatory-field events. OnOpenVacancy binds the controls to the Vacancies
''' table on its first call only, then moves BindingSource1 to the requested job number and
''' refreshes segments, colours and read-only state. Edits are committed through
''' BindingSource1.EndEdit, and a client dropped as CSV data rewrites the vacancy's contact fields,
''' shortlist and interview rows before saving. CloseDown detaches the handlers and disposes the
''' binding sources, so the owner must call it before discarding the control.
''' </summary>
Public Class V2Client
    ''' <summary>
    ''' DataSet shared with the business component; the bindings, key lookups and link rows in this
    ''' control all read or write it.
    ''' </summary>
    Private dsData As DataSet
    ''' <summary>
    ''' Id of the vacancy now shown; ShowSegments and OnMandatoryField compare incoming ids against
    ''' it and ignore events for other vacancies.
    ''' </summary>
    Private vacancyId As String
    Private sClientId As String
    ''' <summary>
    ''' Contact row shown in the client text boxes, set by OnOpenContact or by a drop; Endedit may
    ''' copy the vacancy's CompanyId into it.
    ''' </summary>
    Private drClient As DataRow
    Private clrDefaultColour As Color = Color.FromArgb(&HFF99A8E6)
    Private pTB2 As Point
    ''' <summary>
    ''' Raised with the new contact's id after a client contact is dropped onto the control.
    ''' </summary>
    Public Event ChangedClient(ByVal ContactId As String)
    ''' <summary>
    ''' Guards the one-time binding setup in OnOpenVacancy; WinForms rejects a second binding to the
    ''' same control property, so the setup must not run twice.
    ''' </summary>
    Private bAlreadySetup As Boolean = False
    ''' <summary>
    ''' VB names are case-insensitive, so "datasource" and "Datasource" below both refer to this
    ''' field.
    ''' </summary>
    Private Datasource As BusinessComponent

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        datasource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = datasource.GetDataSet
        datasource.EditStart(Me)
        datasource.RegisterForClose(Me)
        ' The segment-link table is optional; without it, Button1 (remove link) and LinkLabel4
        ' (segment menu) cannot work and are disabled or hidden.
        If dsData.Tables.Contains("SgmtInstances") Then
            BindingSource2.DataSource = dsData
            BindingSource2.DataMember = "SgmtInstances"
        Else
            Button1.Enabled = False
            LinkLabel4.Visible = False
        End If
        ' These four handlers are removed again in CloseDown; while attached, the component holds
        ' a reference to this control and keeps calling it.
        AddHandler datasource.OnOpenVacancy, AddressOf OnOpenVacancy
        AddHandler datasource.OnOpenContact, AddressOf OnOpenContact
        AddHandler datasource.OnSectorChanged, AddressOf OnSectorChanged
        AddHandler datasource.OnMandatoryField, AddressOf OnMandatoryField
    End Sub


    Private Sub V2Client_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GroupBox1.AllowDrop = True

        ' Job types fill ComboBox1's list; the selected text is stored as PermanentJob once
        ' bindings exist.
        For Each drJob As DataRowView In RRdata.menuSource.JobType

            ComboBox1.Items.Add(drJob.Item("TypeValue").ToString)

        Next

        AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected

        ' The access-list editor (LinkLabel7) is offered only to database admins when team rules
        ' are on.
        If RSObjectModel.Application.Settings.IsDBAdmin And RSObjectModel.Application.Settings.ApplyTeamRules Then
            'is Systems Admin
            LinkLabel7.Visible = True
        Else

            LinkLabel7.Visible = False
        End If

        Dim dvStatus As New DataView(RSObjectModel.Application.CustomTables.Tables("Status"))
        ' Only status rows of type 11 feed ComboBox2, sorted by value.
        ' ComboBox2_SelectedIndexChanged stores SelectedIndex + 1, so this sort order sets the
        ' stored stage numbers: with sorted values A, B, C, choosing B stores 2.
        dvStatus.RowFilter = "StatusType=11"
        dvStatus.Sort = "StatusValue ASC"

        For Each drv As DataRowView In dvStatus
            ComboBox2.Items.Add(drv.Item("StatusValue").ToString)
        Next
        dvStatus.Dispose()

        If RSObjectModel.Application.Settings.IsEnergize Then

            Label2.Text = "Job Grade"

        End If

    End Sub
    ''' <summary>
    ''' Reapplies the panel colours whenever the application's UI style changes.
    ''' </summary>
    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)
        Style(e.Data)

    End Sub


    ''' <summary>
    ''' Matches by prefix, checking "O" first, then "ID", then "Sil"; any other style leaves colours
    ''' as they are. Only direct children of Panel1 whose type is exactly Label or CheckBox are
    ''' retinted, so a LinkLabel, though derived from Label, keeps its own colour.
    ''' </summary>
    Private Sub Style(ByVal Style As String)
        If Style.StartsWith("O") Then
            Panel1.BackColor = Color.FromArgb(187, 206, 230)

        ElseIf Style.StartsWith("ID") Then
            Panel1.BackColor = SystemColors.ControlLight
        ElseIf Style.StartsWith("Sil") Then
            Panel1.BackColor = Color.Gainsboro
        End If
        For Each ctrl As Control In Panel1.Controls
            If ctrl.GetType Is GetType(Label) Or ctrl.GetType Is GetType(CheckBox) Then
                If Style.StartsWith("O") Then
                    ctrl.BackColor = Color.FromArgb(187, 206, 230)
                ElseIf Style.StartsWith("ID") Then
                    ctrl.BackColor = SystemColors.ControlLight
                ElseIf Style.StartsWith("Sil") Then
                    ctrl.BackColor = Color.Gainsboro
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Applies the current user's read-only rights for vacancyId to the direct children of a
    ''' container, so vacancyId must already be set. Exact-type checks mean derived controls and
    ''' controls inside nested containers are left untouched.
    ''' </summary>
    Private Sub UserControl(ByRef ctrl As Control)
        Dim IsReadOnly As Boolean

        IsReadOnly = Datasource.IsReadOnlyUser(vacancyId)

        For Each ctrl1 As Control In ctrl.Controls
            If ctrl1.GetType Is GetType(LinkLabel) Or ctrl1.GetType Is GetType(Button) Then
                ctrl1.Enabled = Not IsReadOnly
            End If
            If ctrl1.GetType Is GetType(TextBox) Then
                CType(ctrl1, TextBox).ReadOnly = IsReadOnly
            End If
            If ctrl1.GetType Is GetType(ComboBox) Then
                CType(ctrl1, ComboBox).Enabled = Not IsReadOnly
            End If
            If ctrl1.GetType Is GetType(DateTimePicker) Then
                CType(ctrl1, DateTimePicker).Enabled = Not IsReadOnly
            End If
        Next
        ' TextBox2 stays editable whatever the user's rights are.
        TextBox2.ReadOnly = False

    End Sub
    ''' <summary>
    ''' Shows a contact picked elsewhere. Rows.Find uses the primary key of the component's
    ''' ContactsTable, and column 0 of the row is taken as the client id.
    ''' </summary>
    Private Sub OnOpenContact(ByVal Id As String)
        Try
            drClient = Datasource.ContactsTable.Rows.Find(Id)
            If drClient Is Nothing Then
                MessageBox.Show("Client not found")
                Exit Sub
            End If
            sClientId = drClient(0)
            ShowClient()
            ' The tooltip copies the company text now in TextBox16.
            ToolTip1.SetToolTip(TextBox16, TextBox16.Text)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub


    Private Sub OnOpenVacancy(ByVal Id As String)
        Dim ndx As Integer
        Dim b As Binding

        Try
            ' First call only: binds controls to the Vacancies table. Optional columns are checked
            ' one by one, and the control for a missing column is hidden or disabled instead.
            If Not bAlreadySetup Then
                BindingSource1.DataSource = dsData
                BindingSource1.DataMember = "Vacancies"
                ComboBox1.DataBindings.Add(New Binding("Text", BindingSource1, "PermanentJob"))
                If datasource.VacanciesTable.Columns.Contains("Username2") Then
                    ComboBox3.DataBindings.Add(New Binding("Text", BindingSource1, "Username2"))
                Else
                    ComboBox3.Enabled = False
                End If

                TextBox1.DataBindings.Add(New Binding("Text", BindingSource1, "JobTitle"))
                TextBox16.DataBindings.Add(New Binding("Text", BindingSource1, "Company"))
                TextBox10.DataBindings.Add(New Binding("Text", BindingSource1, "Postcode"))
                If datasource.VacanciesTable.Columns.Contains("Discipline") Then
                    TextBox3.DataBindings.Add(New Binding("Text", BindingSource1, "Discipline"))
                Else
                    LinkLabel6.Visible = False
                End If
                If datasource.VacanciesTable.Columns.Contains("SignedOff") Then
                    b = New Binding("Checked", BindingSource1, "SignedOff")
                    ' FormatNulls makes a null SignedOff display as unchecked.
                    AddHandler b.Format, AddressOf FormatNulls
                    CheckBox1.DataBindings.Add(b)
                Else
                    CheckBox1.Visible = False
                End If
                If datasource.VacanciesTable.Columns.Contains("ProgressStage") Then
                    ComboBox2.DataBindings.Add(New Binding("Text", BindingSource1, "ProgressStage"))
                    ' The handler is attached only once the binding exists; CloseDown removes it
                    ' again.
                    AddHandler ComboBox2.SelectedIndexChanged, AddressOf ComboBox2_SelectedIndexChanged
                Else
                    ComboBox2.Enabled = False
                End If

                ' PositionRU is bound and shown only when the IsDradeLioGroup setting is on and
                ' the column exists.
                If RSObjectModel.Application.Settings.IsDradeLioGroup And datasource.VacanciesTable.Columns.Contains("PositionRU") Then
                    TextBox2.DataBindings.Add(New Binding("Text", BindingSource1, "PositionRU"))
                    TextBox2.Visible = True
                Else
                    TextBox2.Visible = False
                    LinkLabel9.Visible = False

                End If
                ' For IsCoreCompany, Label26 becomes "Priority" and the user picker button is
                ' hidden; otherwise ComboBox3's preset items are cleared.
                If RSObjectModel.Application.Settings.IsCoreCompany Then
                    Label26.Text = "Priority"
                    Button2.Visible = False
                Else
                    ComboBox3.Items.Clear()
                End If
                Dim rw() As DataRow
                ' Select with no filter returns all settings rows; Confidential is bound only if
                ' some row has Id 255, otherwise both radio buttons are disabled.
                rw = RRdata.dtSettings.Select
                If rw.Count(Function(p) p("Id") = 255) > 0 Then
                    RadioButton1.DataBindings.Add(New Binding("Checked", BindingSource1, "Confidential", True))
                Else
                    RadioButton1.Enabled = False
                    RadioButton2.Enabled = False
                End If
                datasource.EditStart(Me)
                bAlreadySetup = True
            End If
            vacancyId = Id
            ' Detached while the record changes, so that the binding setting CheckBox1 to the new
            ' row's SignedOff value does not create sign-off journal and log entries; it is
            ' reattached at the end.
            RemoveHandler CheckBox1.CheckedChanged, AddressOf CheckBox1_CheckedChanged

            ' Find returns -1 when no row has that JobNumber.
            ndx = BindingSource1.Find("JobNumber", Id)
            BindingSource1.Position = ndx
            ' This runs after the position is set, so it applies to the opened vacancy.
            If BindingSource1.Current("Confidential") Is DBNull.Value Then
                BindingSource1.Current("Confidential") = False
            End If

            ' ShowSegments exits unless its Id equals vacancyId, so vacancyId must be assigned
            ' before this call.
            ShowSegments(Id, BindingSource1.Current("Sector").ToString)

            ' SetBackColor reads JobStatus from the current row, so it must run after the position
            ' is set.
            SetBackColor()

            UserControl(GroupBox1)
            UserControl(GroupBox4)
            AddHandler CheckBox1.CheckedChanged, AddressOf CheckBox1_CheckedChanged

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Format handler for the SignedOff binding: replaces DBNull with False before the value
    ''' reaches the Checked property.
    ''' </summary>
    Private Sub FormatNulls(sender As Object, e As ConvertEventArgs)
        If e.Value Is DBNull.Value Then
            e.Value = False
        End If
    End Sub

    ''' <summary>
    ''' Writes the Confidential value to the row as soon as the radio button changes, instead of
    ''' waiting for validation.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        Dim bind As Binding

        For Each bind In CType(sender, Control).DataBindings
            bind.WriteValue()
        Next
    End Sub

    ''' <summary>
    ''' First resets colours from the application's UI style, then overrides Panel1 with the
    ''' BackColour (an ARGB integer) of the first status whose value matches JobStatus after
    ''' trimming and lowercasing; " Open " matches "open". Any error is swallowed and the style
    ''' colour stays.
    ''' </summary>
    Public Sub SetBackColor()
        Dim dvStatus As DataView

        Try
            Style(RSObjectModel.Application.UIStyle)
            dvStatus = RRdata.menuSource.VacancyStatus
            For Each drvJobStatus As DataRowView In dvStatus
                If drvJobStatus("StatusValue").ToString.ToLower.Trim = BindingSource1.Current("JobStatus").ToString.ToLower.Trim Then
                    If drvJobStatus.Row.IsNull("BackColour") = False Then
                        Panel1.BackColor = Color.FromArgb(CInt(drvJobStatus("BackColour")))

                    End If

                    dvStatus.Dispose()
                    Exit Sub
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Must be called before the control is discarded. Handlers go first, so no event arrives after
    ''' the binding sources are disposed and the datasource reference is cleared.
    ''' </summary>
    Public Sub CloseDown()
        RemoveHandler ComboBox2.SelectedIndexChanged, AddressOf ComboBox2_SelectedIndexChanged
        RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
        RemoveHandler datasource.OnOpenVacancy, AddressOf OnOpenVacancy
        RemoveHandler datasource.OnOpenContact, AddressOf OnOpenContact
        RemoveHandler datasource.OnSectorChanged, AddressOf OnSectorChanged
        RemoveHandler datasource.OnMandatoryField, AddressOf OnMandatoryField
        RemoveHandler LinkLabel6.LinkClicked, AddressOf LinkLabel6_LinkClicked
        RemoveHandler LinkLabel5.LinkClicked, AddressOf LinkLabel5_LinkClicked
        RemoveHandler LinkLabel4.LinkClicked, AddressOf LinkLabel4_LinkClicked
        RemoveHandler LinkLabel3.LinkClicked, AddressOf LinkLabel3_LinkClicked
        RemoveHandler LinkLabel2.LinkClicked, AddressOf LinkLabel2_LinkClicked
        RemoveHandler LinkLabel1.LinkClicked, AddressOf LinkLabel1_LinkClicked
        RemoveHandler CheckBox1.CheckedChanged, AddressOf CheckBox1_CheckedChanged

        BindingSource1.Dispose()
        BindingSource2.Dispose()
        datasource = Nothing


        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        TextBox1.Focus()
        BindingSource1.EndEdit()

        datasource.ParentObject.ShowEmailer()


    End Sub


    ''' <summary>
    ''' The client text boxes are unbound, so they change only when this copies four fields from
    ''' drClient.
    ''' </summary>
    Private Sub ShowClient()
        TextBox6.Text = drClient.Item("DisplayName").ToString
        TextBox7.Text = drClient.Item("JobTitle").ToString
        TextBox8.Text = drClient.Item("DirectTel").ToString
        TextBox9.Text = drClient.Item("WorkTel").ToString

    End Sub
    ''' <summary>
    ''' sender.index is the clicked item's position in ContextMenu1, used to read its text. Setting
    ''' the back colour to Window clears a mandatory-field highlight from OnMandatoryField.
    ''' </summary>
    Private Sub Users_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        BindingSource1.Current("JobTitle") = ContextMenu1.MenuItems.Item(sender.index).Text
        TextBox1.Text = ContextMenu1.MenuItems.Item(sender.index).Text
        TextBox1.BackColor = SystemColors.Window
    End Sub
    Private Sub Users3_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Any drag over the group box or the client name box is accepted; the payload is checked only
    ''' on drop.
    ''' </summary>
    Private Sub GroupBox1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles GroupBox1.DragEnter, TextBox6.DragEnter
        e.Effect = DragDropEffects.All
    End Sub
    ''' <summary>
    ''' Expects comma-separated "type,id" data; only type "0" is handled, so "0,C100" looks up
    ''' contact C100. The local Contacts table is tried first, then the component's FindContact.
    ''' Deleted rows and contacts whose record type (column 1) is not Client are ignored.
    ''' </summary>
    Private Sub Groupbox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox6.DragDrop, GroupBox1.DragDrop
        Dim dropped As DataObject
        Dim drClient As DataRow
        Dim strData() As String

        dropped = e.Data
        If dropped.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
            strData = dropped.GetData(DataFormats.CommaSeparatedValue, False).split(",")
            Try
                Select Case strData(0)
                    Case "0"
                        drClient = dsData.Tables("Contacts").Rows.Find(strData(1))
                        If drClient Is Nothing Then
                            drClient = datasource.FindContact(strData(1))
                        End If

                        If drClient.RowState = DataRowState.Deleted Then Exit Sub
                        If CInt(drClient(1)) <> eRecType.Client Then Exit Sub

                        ' The vacancy's contact and company fields are committed before the
                        ' shortlist and interview rows copy DisplayName and Company from the
                        ' vacancy row.
                        BindingSource1.Current("ContactId") = drClient(0)
                        BindingSource1.Current("DisplayName") = drClient("DisplayName").ToString
                        BindingSource1.Current("Company") = drClient("Company").ToString
                        BindingSource1.Current("CompanyId") = drClient("CompanyId").ToString
                        TextBox16.Text = drClient("Company").ToString
                        BindingSource1.EndEdit()
                        ' The local drClient shadows the field; this line stores the dropped
                        ' contact in the field so ShowClient and Endedit use it.
                        Me.drClient = drClient
                        UpdateShortlist(strData(1).ToString)
                        UpdateInterviews(strData(1).ToString)
                        RaiseEvent ChangedClient(drClient(0))
                        ShowClient()
                        datasource.SaveChanges()
                End Select
            Catch ex As System.Net.Sockets.SocketException
                MessageBox.Show("Data Service not available")
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Only interview rows whose VacancyId equals the current vacancyId change. The client becomes
    ''' both client and interviewer, and names are taken from the vacancy row, not the contact row.
    ''' </summary>
    Private Sub UpdateInterviews(ByVal clientId As String)
        Dim drVacancy As DataRow

        drVacancy = datasource.VacanciesTable.Rows.Find(vacancyId)
        If drVacancy Is Nothing Then
            Exit Sub
        End If

        For Each drShortlist As DataRow In dsData.Tables("Interviews").Rows
            If String.Equals(vacancyId, drShortlist("VacancyId").ToString) Then
                drShortlist("ClientName") = drVacancy("DisplayName").ToString
                drShortlist("ClientId") = clientId
                drShortlist("Interviewer") = drVacancy("DisplayName").ToString
                drShortlist("InterviewerId") = clientId
                drShortlist("Company") = drVacancy("Company").ToString

            End If
        Next
    End Sub
    ''' <summary>
    ''' Rewrites every row of CandidatesList2 with the vacancy's client and company; unlike
    ''' UpdateInterviews, no VacancyId check is made. Nothing changes if the current vacancy is not
    ''' in VacanciesTable.
    ''' </summary>
    Private Sub UpdateShortlist(ByVal clientId As String)
        Dim drVacancy As DataRow

        drVacancy = datasource.VacanciesTable.Rows.Find(vacancyId)
        If drVacancy Is Nothing Then
            Exit Sub
        End If

        For Each drShortlist As DataRow In dsData.Tables("CandidatesList2").Rows
            drShortlist("ClientName") = drVacancy("DisplayName").ToString
            drShortlist("ClientId") = clientId
            drShortlist("Company") = drVacancy("Company").ToString
            drShortlist("CompanyId") = drVacancy("CompanyId").ToString

            drShortlist.EndEdit()
        Next

    End Sub
    ''' <summary>
    ''' Public commit step. Moving focus to TextBox1 makes the previously focused bound control
    ''' validate and push its value before EndEdit. A contact with no CompanyId takes the vacancy's
    ''' CompanyId, and a changed, non-empty postcode is geocoded into Latitude and Longitude.
    ''' </summary>
    Public Sub Endedit()
        Dim geoData As GeoData
        Dim glLookup As GetLatLong



        Try
            TextBox1.Focus()
            If drClient IsNot Nothing AndAlso String.IsNullOrEmpty(drClient("CompanyId").ToString) _
                AndAlso Not String.IsNullOrEmpty(BindingSource1.Current("CompanyId").ToString) Then
                drClient("CompanyId") = BindingSource1.Current("CompanyId").ToString
            End If

            If TextBox10.Modified Then
                If Not String.IsNullOrEmpty(TextBox10.Text) Then
                    glLookup = New GetLatLong
                    geoData = glLookup.GetGeoValues(TextBox10.Text, String.Empty)
                    ' A lookup that returns Nothing leaves the stored coordinates unchanged.
                    If geoData IsNot Nothing Then
                        BindingSource1.Current("Latitude") = geoData.Latitude
                        BindingSource1.Current("Longitude") = geoData.Longitude
                    End If
                End If

            End If

            BindingSource1.EndEdit()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Copies the company of the contact opened through OnOpenContact (sClientId) into the vacancy;
    ''' nothing happens if that contact isn't in the local Contacts table.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Dim drContact As DataRow

        TextBox1.Focus()
        drContact = dsData.Tables("Contacts").Rows.Find(sClientId)
        If drContact IsNot Nothing Then
            TextBox16.Text = drContact("Company")
            BindingSource1.Current("Company") = drContact("Company")

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the segment tree for the current vacancy: a plain root for its sector, then one
    ''' root per sector type with the vacancy's linked segments under it. Each segment node's Tag
    ''' holds its link row id (column 0), which Button1_Click_1 uses to delete that link.
    ''' </summary>
    Private Sub ShowSegments(ByVal Id As String, ByVal sector As String)
        Dim drLink As DataRowView
        Dim drSegmentType As DataRow
        Dim drSegment As DataRow
        Dim n As TreeNode
        Dim dtSegments, dtSegmentType As DataTable
        Dim historyLevel As TreeNode

        Try

            If Id <> vacancyId Then Exit Sub
            TreeView1.Nodes.Clear()


            dtSegments = RSObjectModel.Application.CustomTables.Tables("Segments")
            dtSegmentType = RSObjectModel.Application.CustomTables.Tables("Sectors")


            If BindingSource1.Current("Sector").ToString <> "" Then

                n = New TreeNode
                n.Name = BindingSource1.Current("Sector")
                n.Text = BindingSource1.Current("Sector")
                TreeView1.Nodes.Add(n)
            End If

            ' Narrows BindingSource2 to this vacancy's links; Segments_Click changes the filter,
            ' and this call sets it back.
            BindingSource2.Filter = String.Format("ObjectId = '{0}'", vacancyId)

            For Each drLink In BindingSource2

                drSegment = dtSegments.Rows.Find(drLink("SegmentId"))
                ' A link whose segment or sector-type row is missing ends the whole rebuild here,
                ' so later links and the Last User node are not added.
                If drSegment Is Nothing Then Exit Sub

                drSegmentType = dtSegmentType.Rows.Find(drSegment(2))
                If drSegmentType Is Nothing Then Exit Sub

                ' Sector-type roots are keyed by name (column 1), so two links in type X share one
                ' X root. If a type's name equals the vacancy's sector, its segments go under the
                ' sector root.
                If TreeView1.Nodes.ContainsKey(drSegmentType(1)) = False Then

                    n = New TreeNode
                    n.Name = drSegmentType(1)
                    n.Text = drSegmentType(1)
                    TreeView1.Nodes.Add(n)
                Else
                    n = TreeView1.Nodes.Find(drSegmentType(1), True)(0)

                End If

                Dim n1 As New TreeNode
                n1.Text = drSegment("Segment")
                n1.Tag = drLink(0)
                n.Nodes.Add(n1)
            Next

            historyLevel = Nothing

            If Datasource.VacanciesTable.Columns.Contains("LastUser") Then

                Dim drUser As DataRow

                drUser = RRdata.dtUsers.Rows.Find(BindingSource1.Current("LastUser").ToString)

                If drUser IsNot Nothing Then
                    historyLevel = New TreeNode("Last User")
                    ' An empty Tag marks the node as not deletable; Button1_Click_1 exits for it.
                    historyLevel.Tag = ""


                    Dim n1 As New TreeNode(drUser("Username").ToString)
                    n1.Tag = ""
                    TreeView1.Nodes.Add(historyLevel)
                    historyLevel.Nodes.Add(n1)

                End If

            End If

            TreeView1.ExpandAll()
            ' Everything is expanded first, then only the Last User branch is folded back.
            If historyLevel IsNot Nothing Then
                historyLevel.Collapse()
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Adds a link from the segment menu; the menu item's Tag holds the segment id set in
    ''' LinkLabel4. It exits without adding if this vacancy already links that segment (column 0 of
    ''' the current row is used as the object id) or a tagged top-level node has the same text.
    ''' </summary>
    Private Sub Segments_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim typeValue, segmentId As String
            Dim drLinkView As DataRowView
            Dim drSegment As DataRow
            typeValue = ContextMenu3.MenuItems.Item(sender.index).Text

            segmentId = sender.tag
            drSegment = RSObjectModel.Application.CustomTables.Tables("Segments").Rows.Find(segmentId)
            If drSegment Is Nothing Then Exit Sub

            BindingSource2.Filter = String.Format("ObjectId = '{1}' AND SegmentId = '{0}'", segmentId, BindingSource1.Current(0))
            If BindingSource2.Count > 0 Then Exit Sub

            Dim n As TreeNode
            For Each n In TreeView1.Nodes
                If n.Tag <> "" Then

                    If n.Text = typeValue Then Exit Sub
                End If
            Next


            ' New link columns are, in order, a key from the factory, the vacancy id and the
            ' segment id. The rebuild after it also resets BindingSource2's filter to the whole
            ' vacancy.
            drLinkView = BindingSource2.AddNew()
            drLinkView(0) = RSObjectModel.Application.Factory.GetStringKey
            drLinkView(1) = vacancyId
            drLinkView(2) = segmentId
            drLinkView.EndEdit()

            ShowSegments(vacancyId, BindingSource1.Current("Sector").ToString)
            ' Clears the mandatory-field highlight that OnMandatoryField puts on the tree.
            TreeView1.BackColor = SystemColors.Window

        Catch ex As Exception
            MessageBox.Show("DalroNor " + ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Removes the selected link; nodes without a link id in Tag (sector roots, Last User) are
    ''' skipped. Delete marks the row for deletion in the data set, and the rebuild then leaves it
    ''' out.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            If TreeView1.SelectedNode Is Nothing Then Exit Sub

            If TreeView1.SelectedNode.Tag = "" Then Exit Sub
            Dim drLinks As DataRow

            drLinks = dsData.Tables("SgmtInstances").Rows.Find(TreeView1.SelectedNode.Tag)
            If drLinks IsNot Nothing Then
                drLinks.Delete()
            End If


            ShowSegments(vacancyId, BindingSource1.Current("Sector").ToString)
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the tree only if the id is the open vacancy, since ShowSegments checks it against
    ''' vacancyId.
    ''' </summary>
    Private Sub OnSectorChanged(ByVal Id As String, ByVal sector As String)

        ShowSegments(Id, sector)


    End Sub


    ''' <summary>
    ''' Takes the discipline from the clicked ContextMenu3 item, commits it, tells the component,
    ''' and clears any mandatory-field highlight on TextBox3.
    ''' </summary>
    Private Sub Discip_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        BindingSource1.Current("Discipline") = ContextMenu3.MenuItems.Item(sender.index).Text
        TextBox3.Text = ContextMenu3.MenuItems.Item(sender.index).Text
        BindingSource1.EndEdit()
        datasource.DisciplineChanged(vacancyId, BindingSource1.Current("Discipline").ToString)

        TextBox3.BackColor = SystemColors.Window
    End Sub


    ''' <summary>
    ''' Highlights a missing required field for the open vacancy. A "sector" field, or any field of
    ''' the segment-link table, colours the tree. For the Vacancies table, the first GroupBox4
    ''' control whose first binding member matches the trimmed field name, ignoring case, turns
    ''' green; " Postcode " matches a control bound to "Postcode".
    ''' </summary>
    Private Sub OnMandatoryField(ByVal table As String, ByVal field As String, ByVal Id As String)

        If vacancyId <> Id Then Exit Sub
        If field.ToLower = "sector" Then
            TreeView1.BackColor = Color.LawnGreen
            Exit Sub
        End If

        Select Case table.Trim.ToLower
            Case "vacancies"
                For Each ctl As Control In GroupBox4.Controls
                    If ctl.DataBindings.Count > 0 Then
                        If ctl.DataBindings(0).BindingMemberInfo.BindingMember.ToLower = field.Trim.ToLower Then
                            ctl.BackColor = Color.LawnGreen
                            ctl.ForeColor = Color.Black
                            Exit Sub

                        End If

                    End If
                Next
            Case "sgmtinstances"
                TreeView1.BackColor = Color.LawnGreen
        End Select

    End Sub

    ''' <summary>
    ''' Writes and commits the job type as soon as the selection changes.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        BindingSource1.Current("PermanentJob") = ComboBox1.Text
        BindingSource1.EndEdit()
    End Sub

    ''' <summary>
    ''' Clears the green highlight once the control holds text; an empty control keeps it.
    ''' </summary>
    Private Sub TextBox_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Validated, TextBox10.Validated, TextBox1.Validated, ComboBox1.Validated

        If CStr(sender.text).Length > 0 Then
            sender.backcolor = SystemColors.Window
        End If

    End Sub
    ''' <summary>
    ''' Commits pending edits, then shows ContextMenu4 anchored on the company box.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        TextBox1.Focus()
        BindingSource1.EndEdit()
        ContextMenu4.Show(TextBox16, New Point(10, 10))
    End Sub
    ''' <summary>
    ''' Only the first non-empty title from the picker is used; on Cancel, JobTitle is left
    ''' unchanged.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        TextBox1.Focus()
        BindingSource1.EndEdit()

        Dim frmSelect As New SelectJobTitle

        frmSelect.SingleSelect()

        If frmSelect.ShowDialog = Windows.Forms.DialogResult.OK Then

            For Each jobtitle In frmSelect.SelectedTitles

                If Not String.IsNullOrEmpty(jobtitle.Value) Then

                    TextBox1.Text = jobtitle.Value
                    BindingSource1.Current("JobTitle") = TextBox1.Text
                    Exit For
                End If
            Next
        End If


        frmSelect.Dispose()
        BindingSource1.EndEdit()
    End Sub

    ''' <summary>
    ''' On OK, stores the chosen sector and passes it to the component's SectorChanged with this
    ''' vacancy id; errors are swallowed.
    ''' </summary>
    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Try
            TextBox1.Focus()

            BindingSource1.EndEdit()
            Dim frmSelSector As New SelectSector(RSObjectModel.Application.Settings.ShowTeamSectors)
            If frmSelSector.ShowDialog = Windows.Forms.DialogResult.OK Then
                BindingSource1.Current("Sector") = frmSelSector.SelectedSector

                datasource.SectorChanged(vacancyId, BindingSource1.Current("Sector"))


            End If

            frmSelSector.Dispose()

        Catch
        End Try
    End Sub


    ''' <summary>
    ''' Builds the segment menu: Common segments first when installed, then a separator and the
    ''' current sector's segments. An empty or unknown sector jumps past the sector part, and the
    ''' menu is shown even after an error. Each item's text is column 1 and its Tag the segment id
    ''' from column 0.
    ''' </summary>
    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, _
                                                       ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        Dim drView As DataRowView
        Dim dvSgmt As DataView
        Dim dvSgmtType As DataView

        Try
            BindingSource1.EndEdit()
            ContextMenu3.MenuItems.Clear()

            If RSObjectModel.Application.Settings.IsCommonInstalled Then

                dvSgmtType = RRdata.menuSource.Segments("Common")
                For Each drView In dvSgmtType
                    ContextMenu3.MenuItems.Add(drView(1).ToString, AddressOf Segments_Click)
                    ContextMenu3.MenuItems.Item(ContextMenu3.MenuItems.Count - 1).Tag = drView(0)
                Next
                dvSgmtType.Dispose()
            End If
            If BindingSource1.Current("Sector").ToString = "" Then GoTo WRITEIT
            If RRdata.menuSource.GetSectorId(BindingSource1.Current("Sector").ToString) = "" Then GoTo WRITEIT

            dvSgmt = RRdata.menuSource.Segments(BindingSource1.Current("Sector").ToString)
            ' The separator appears only when both lists have entries.
            If ContextMenu3.MenuItems.Count > 0 And dvSgmt.Count > 0 Then
                ContextMenu3.MenuItems.Add("-------------------")
            End If
            For Each drView In dvSgmt
                ContextMenu3.MenuItems.Add(drView(1).ToString, AddressOf Segments_Click)
                ContextMenu3.MenuItems.Item(ContextMenu3.MenuItems.Count - 1).Tag = drView(0)
            Next
            dvSgmt.Dispose()


WRITEIT:
        Catch ex As Exception
        End Try
        ContextMenu3.Show(TreeView1, New Point(10, 10))
    End Sub

    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        Dim frmSkills As Skills

        ' Column 0 of the current vacancy row is passed to the Skills dialog.
        frmSkills = New Skills(BindingSource1.Current(0))
        frmSkills.ShowDialog()
        frmSkills.Dispose()
    End Sub

    Private Sub LinkLabel6_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked

        Try

            TextBox3.Focus()

            BindingSource1.EndEdit()
            ' When disciplines have a ParentId column, the selection dialog is used and the method
            ' ends; otherwise a flat menu, sorted by name, is built with Discip_Click handlers.
            If RSObjectModel.Application.CustomTables.Tables("Disciplines").Columns.Contains("ParentId") Then
                Dim frmDisc = New SelectDisciplines

                If frmDisc.ShowDialog = Windows.Forms.DialogResult.OK Then
                    BindingSource1.Current("Discipline") = frmDisc.SelectedDiscipline
                    datasource.DisciplineChanged(vacancyId, frmDisc.SelectedDiscipline)

                End If


                frmDisc.Dispose()
                Exit Sub
            End If

            ContextMenu3.MenuItems.Clear()
            Dim dvDisc As DataView

            dvDisc = RRdata.menuSource.Disciplines

            If dvDisc Is Nothing Then Exit Sub
            dvDisc.Sort = "Discipline ASC"
            For Each drDisc As DataRowView In dvDisc
                ContextMenu3.MenuItems.Add(drDisc("Discipline").ToString, AddressOf Discip_Click)

            Next

            ContextMenu3.Show(Me.LinkLabel6, New Point(5, 5))
            dvDisc.Dispose()

        Catch
        End Try

    End Sub

    Private Sub LinkLabel7_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel7.LinkClicked
        ' The current access list seeds the dialog, and the edited list is written back only on
        ' OK.
        Dim t As New TeamsList(BindingSource1.Current("AccessList").ToString)

        If t.ShowDialog = Windows.Forms.DialogResult.OK Then
            BindingSource1.Current("AccessList") = t.AccessList
            BindingSource1.EndEdit()
        End If

        t.Dispose()
    End Sub

    ''' <summary>
    ''' Acts only when the box becomes checked; unchecking logs nothing. It adds journal entry 32, a
    ''' highlighted vacancy log "Signed-Off", and an account log; a title "Engineer" gives "Vacancy
    ''' for Engineer Signed-Off".
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs)
        Dim logId As String
        Dim drLogEntry As DataRow

        If CheckBox1.Checked Then
            datasource.AddJournalEntry(32, vacancyId, "", "")

            logId = datasource.CreateLog(eObjType.Vacancies, vacancyId, "Signed-Off", "", 1, Date.Now, BindingSource1.Current("CompanyId").ToString)

            ' The new vacancy log row is found by the id CreateLog returned and marked
            ' highlighted.
            drLogEntry = dsData.Tables("LogItems").Rows.Find(logId)
            drLogEntry.Item("Highlight") = 1
            drLogEntry.EndEdit()


            datasource.CreateLog(eObjType.Accounts, BindingSource1.Current("CompanyId").ToString, "Vacancy for " + BindingSource1.Current("JobTitle").ToString + " Signed-Off", "", 1, Date.Now, BindingSource1.Current("CompanyId").ToString)

        End If

    End Sub


    Private Sub LinkLabel8_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel8.LinkClicked
        Dim frmC As ContractDetails = Nothing
        Try
            ' Contract details are offered only when the Vacancies table has a MarginPerDay
            ' column; the dialog is disposed in Finally even after an error.
            If Datasource.VacanciesTable.Columns.Contains("MarginPerDay") Then
                frmC = New ContractDetails(vacancyId)
                frmC.ShowDialog()
            End If


        Catch ex As Exception
            MessageBox.Show(ex.ToString)

        Finally
            If frmC IsNot Nothing Then

                frmC.Dispose()
            End If
        End Try


    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Stage numbers start at 1, following the sorted list from Load; no selection (-1) gives
        ' 0.
        BindingSource1.Current("ProgressStageNo") = ComboBox2.SelectedIndex + 1

    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim frmU As UsersExplorer
        frmU = New UsersExplorer
        Try
            ' Cancel leaves Username2 unchanged; Finally still disposes the dialog after Exit Sub.
            If frmU.ShowDialog = DialogResult.Cancel Then
                Exit Sub

            End If


            ComboBox3.Text = frmU.SelectedUser
            BindingSource1.Current("Username2") = frmU.SelectedUser
            BindingSource1.EndEdit()


        Catch ex As Exception
            MessageBox.Show(ex.ToString)

        Finally
            If frmU IsNot Nothing Then
                frmU.Dispose()

            End If

        End Try
    End Sub

    ''' <summary>
    ''' Works like LinkLabel2, but fills TextBox2 and PositionRU from the first non-empty chosen
    ''' title.
    ''' </summary>
    Private Sub LinkLabel9_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel9.LinkClicked
        TextBox1.Focus()
        BindingSource1.EndEdit()

        Dim frmSelect = New SelectJobTitle
        frmSelect.SingleSelect()

        If frmSelect.ShowDialog = DialogResult.OK Then

            For Each jobtitle In frmSelect.SelectedTitles

                If Not String.IsNullOrEmpty(jobtitle.Value) Then

                    TextBox2.Text = jobtitle.Value
                    BindingSource1.Current("PositionRU") = TextBox2.Text
                    Exit For
                End If
            Next
        End If


        frmSelect.Dispose()
        BindingSource1.EndEdit()
    End Sub

    Private Sub LinkLabel10_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel10.LinkClicked
        Dim frm As C3CallBack
        Dim dteCallBack As Date
        Dim bSelected As Boolean = False

        ' The dialog opens for the vacancy's ContactId; the log is written only after OK, once the
        ' dialog is disposed.
        frm = New C3CallBack(BindingSource1.Current("ContactId"), 0)
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            dteCallBack = frm.DateSelected
            bSelected = True
        End If
        frm.Dispose()
        If Not bSelected Then Exit Sub

        ' The log text names the client shown in TextBox6 and formats the date as "dd MMM yyyy
        ' HH:mm".
        Datasource.CreateLog(eObjType.Vacancies, vacancyId, String.Format("Call back to {0} on ", TextBox6.Text) & dteCallBack.ToString("dd MMM yyyy HH:mm"), "", 1, Date.Now, "")

    End Sub
End Class
