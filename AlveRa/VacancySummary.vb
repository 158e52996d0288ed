' Shows and edits one vacancy row of the shared data object's DataSet through BindingSource1, with
' pick lists for clients, job types, statuses, disciplines, locations, sublocations, sources and
' users. The constructor takes the active document's data object and subscribes to its open,
' clear, click, mandatory-field and show events; the first OnOpen fetches the DataSet, binds every
' field once and calls EditStart, and later opens only move the position by JobNumber. Most
' pickers share ContextMenu1: a link handler clears and refills it, and the item's click handler
' writes the chosen text into both the textbox and the current row, usually followed by EndEdit.
' UserControl reapplies the read-only rules after each open, and CloseDown removes the handlers
' and must be the last call, since it drops Datasource.
Imports RSFunctions2
Public Class VacancySummary
    ''' <summary>
    ''' Raised after a contact picked from the client menu, with its terms, has been committed to
    ''' the current row and before ReShow.
    ''' </summary>
    Public Event ClientAssignedToVacancy()
    ''' <summary>
    ''' Raised after a job title from the title dialog has been committed to the current row.
    ''' </summary>
    Public Event PositionEntered()
    ''' <summary>
    ''' DataSet fetched on the first open; LinkLabel2 reads its Contacts table and Client_Click
    ''' merges fetched ClientTerms rows into it.
    ''' </summary>
    Dim dsData As DataSet
    Dim objParent As Object
    Dim index As Integer
    Dim bSetup As Boolean = False

    Dim dvContacts As DataView
    ''' <summary>
    ''' Set once the first OnOpen has added the bindings; adding a second Binding for the same
    ''' control property would throw, so later opens only reposition.
    ''' </summary>
    Dim alreadySet As Boolean = False
    ''' <summary>
    ''' Id from the latest open; OnMandatoryField ignores other Ids, and IsReadOnlyUser,
    ''' DisciplineChanged and SectorChanged receive it.
    ''' </summary>
    Dim vacancyId As String
    Dim Datasource As BusinessComponent

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The same data object's events are removed in CloseDown; a handler added here must be
        ' removed there too, or the data object keeps a reference to this form.
        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        Datasource.RegisterForClose(Me)

        ' Opening and clicking a vacancy both go through OnOpen, so they bind and reposition the
        ' same way.
        AddHandler Datasource.OnOpenVacancy, AddressOf OnOpen
        AddHandler Datasource.OnClearVacancy, AddressOf Disable
        AddHandler Datasource.OnVacancyClicked, AddressOf OnOpen
        AddHandler Datasource.OnMandatoryField, AddressOf OnMandatoryField
        AddHandler Datasource.OnShowItem, AddressOf OnShowItem

    End Sub

    Private Sub VacancySummary_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' Applies the current style now and follows later changes; CloseDown removes this handler.
        Style(RSObjectModel.Application.UIStyle)
        AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected

        Dim item As DataRowView


        ' Currency names fill ComboBox1's list; OnOpen later binds the combo's Text to Currency1.
        For Each item In RRdata.menuSource.Currencies()

            Me.ComboBox1.Items.Add(item("TypeValue").ToString)
        Next
        ' Under SectorMenuOnly the job type box is locked and location stays typed; UserControl
        ' resets these flags on every open.
        If CType(RSObjectModel.Application.Settings, Settings).SectorMenuOnly Then
            Me.TextBox3.ReadOnly = True
            Me.TextBox6.ReadOnly = False
        End If
        ' Position-RU needs both the QuataRex setting and the PositionRU column; the same pair is
        ' tested again when binding in OnOpen.
        If CType(RSObjectModel.Application.Settings, Settings).IsQuataRex And Datasource.VacanciesTable.Columns.Contains("PositionRU") Then
            Me.TextBox11.ReadOnly = True
            Me.TextBox5.ReadOnly = True
            Me.TextBox16.Visible = True
            Me.LinkLabel10.Visible = True

        Else
            Me.TextBox16.Visible = False
            Me.LinkLabel10.Visible = False
        End If


        ' The location picker link is enabled for either flag or when the settings table holds a
        ' row with Id 165; otherwise location is typed with autocomplete. UserControl repeats the
        ' same three-way test.
        If CType(RSObjectModel.Application.Settings, Settings).IsCoreCompany Or CType(RSObjectModel.Application.Settings, Settings).IsQuataRex Or RRdata.dtSettings.Select().Count(Function(p) p("Id") = 165) > 0 Then
            Me.LinkLabel6.Enabled = True
            TextBox6.ReadOnly = False
        Else
            TextBox6.ReadOnly = False
            Me.LinkLabel6.Enabled = False

            ' Trimmed names from the Locations view become the autocomplete source for TextBox6.
            Dim dvLoc As DataView = RRdata.menuSource.Locations
            Dim col As New AutoCompleteStringCollection()
            For Each item In dvLoc
                col.Add(item("Location").ToString.Trim)
            Next
            dvLoc.Dispose()

            Me.TextBox6.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            Me.TextBox6.AutoCompleteSource = AutoCompleteSource.CustomSource
            Me.TextBox6.AutoCompleteCustomSource = col
        End If

        Dim dvStatus As DataView
        ' Status rows of StatusType 11, sorted by value, fill ComboBox2, whose Text OnOpen binds
        ' to ProgressStage when that column exists.
        dvStatus = New DataView(RSObjectModel.Application.CustomTables.Tables("Status"))
        dvStatus.RowFilter = "StatusType=11"
        dvStatus.Sort = "StatusValue ASC"

        For Each M As DataRowView In dvStatus
            Me.ComboBox2.Items.Add(M("StatusValue").ToString)
        Next
        dvStatus.Dispose()
        If CType(RSObjectModel.Application.Settings, Settings).IsEnergize Then
            Label4.Text = "Job Grade"


        End If

    End Sub
    ''' <summary>
    ''' Called for open, click and show events. Panel1 is re-enabled here because Disable turns it
    ''' off on clear.
    ''' </summary>
    Private Sub OnOpen(ByVal Id As String)

        Me.Panel1.Enabled = True
        ' Stored before binding, so UserControl's IsReadOnlyUser check sees the vacancy just
        ' opened.
        vacancyId = Id
        Try
            If alreadySet Then
                BindingSource1.Position = BindingSource1.Find("JobNumber", Id)
            Else
                dsData = Datasource.GetDataSet()
                BindingSource1.DataSource = dsData
                BindingSource1.DataMember = "Vacancies"
                ' The sort is set before Find, so the position found indexes the sorted list.
                BindingSource1.Sort = "JobNumber ASC"
                BindingSource1.Position = BindingSource1.Find("JobNumber", Id)
                index = BindingSource1.Position
                Me.TextBox1.DataBindings.Add(New Binding("Text", BindingSource1, "JobTitle"))

                Me.TextBox2.DataBindings.Add(New Binding("Text", BindingSource1, "DisplayName"))
                Me.TextBox3.DataBindings.Add(New Binding("Text", BindingSource1, "PermanentJob"))
                Me.TextBox4.DataBindings.Add(New Binding("Text", BindingSource1, "VacancyId"))
                Me.TextBox17.DataBindings.Add(New Binding("Text", BindingSource1, "JobNumber"))
                Me.TextBox5.DataBindings.Add(New Binding("Text", BindingSource1, "JobStatus"))
                Me.TextBox6.DataBindings.Add(New Binding("Text", BindingSource1, "Location"))
                Me.TextBox7.DataBindings.Add(New Binding("Text", BindingSource1, "Salary"))
                Me.TextBox8.DataBindings.Add(New Binding("Text", BindingSource1, "Salary1"))
                Me.TextBox9.DataBindings.Add(New Binding("Text", BindingSource1, "Benefits"))
                Me.TextBox10.DataBindings.Add(New Binding("Text", BindingSource1, "Fee"))
                Me.RichTextBox1.DataBindings.Add(New Binding("Text", BindingSource1, "VacancyDetails"))
                Me.TextBox12.DataBindings.Add(New Binding("Text", BindingSource1, "RegDate"))
                Me.TextBox13.DataBindings.Add(New Binding("Text", BindingSource1, "Company"))
                Me.ComboBox1.DataBindings.Add(New Binding("Text", BindingSource1, "Currency1"))
                Me.TextBox14.DataBindings.Add(New Binding("Text", BindingSource1, "Sector"))
                Me.TextBox15.DataBindings.Add(New Binding("Text", BindingSource1, "Postcode"))
                Me.ComboBox3.DataBindings.Add(New Binding("Text", BindingSource1, "Username2"))
                Me.TextBox19.DataBindings.Add(New Binding("Text", BindingSource1, "SubLocation"))
                Me.TextBox18.DataBindings.Add(New Binding("Text", BindingSource1, "VacancySource"))

                ' When the table lacks Discipline, TextBox11 stays unbound and read-only and its
                ' picker link is hidden.
                If Datasource.VacanciesTable.Columns.Contains("Discipline") Then
                    Me.TextBox11.DataBindings.Add(New Binding("Text", BindingSource1, "Discipline"))

                Else
                    Me.TextBox11.ReadOnly = True
                    Me.LinkLabel5.Visible = False
                End If
                If CType(RSObjectModel.Application.Settings, Settings).IsQuataRex And Datasource.VacanciesTable.Columns.Contains("PositionRU") Then
                    Me.TextBox16.DataBindings.Add(New Binding("Text", BindingSource1, "PositionRU"))
                End If
                ' With no ProgressStage column the status combo stays unbound and disabled.
                If Datasource.VacanciesTable.Columns.Contains("ProgressStage") Then
                    ComboBox2.DataBindings.Add(New Binding("Text", BindingSource1, "ProgressStage"))
                Else
                    ComboBox2.Enabled = False
                End If
                ' EditStart runs only on the first open, because alreadySet becomes True straight
                ' after.
                Datasource.EditStart(Me)
                alreadySet = True
            End If

            ' A Status of 0 keeps the normal text colour on the job status box; any other value
            ' shows it in red.
            If BindingSource1.Current("Status") = 0 Then
                Me.TextBox5.ForeColor = SystemColors.ControlText

            Else
                Me.TextBox5.ForeColor = Color.Red

            End If
            ' Under IsCoreCompany Label10 reads Priority and the user picker button is hidden;
            ' otherwise ComboBox3's list is emptied and only its bound text remains.
            If CType(RSObjectModel.Application.Settings, Settings).IsCoreCompany() Then
                Me.Label10.Text = "Priority"
                Button2.Visible = False
            Else
                ComboBox3.Items.Clear()
            End If
            ' Runs after the bindings move, because it picks the panel colour from the new row's
            ' JobStatus.
            SetBackColor()


            ' Read-only state is recomputed on every open, as it depends on the vacancy.
            UserControl(Me.Panel1)
        Catch ex As Exception
            MessageBox.Show("OnOpen " + ex.ToString)

        End Try

    End Sub
    ''' <summary>
    ''' Replaces a DBNull value with False during binding conversion, so a Boolean property never
    ''' receives DBNull.
    ''' </summary>
    Private Sub FormatNulls(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        If e.Value Is DBNull.Value Then
            e.Value = False
        End If

    End Sub
    ''' <summary>
    ''' Ids absent from VacanciesTable are ignored; Rows.Find looks up the table's primary key.
    ''' </summary>
    Private Sub OnShowItem(Id As String)
        If Datasource.VacanciesTable.Rows.Find(Id) Is Nothing Then
            Exit Sub
        End If

        OnOpen(Id) 'Ensures that next vacancy gets a link when new position is used
    End Sub
    ''' <summary>
    ''' Resets the panel to the style colour, then compares the current JobStatus with each
    ''' VacancyStatus value, both trimmed and lower-cased, so " Open " matches "open". The first
    ''' match with a BackColour sets the panel; no match keeps the style colour. Errors are ignored.
    ''' </summary>
    Sub SetBackColor()
        Try
            Style(RSObjectModel.Application.UIStyle)
            Dim dv As DataView
            dv = RRdata.menuSource.VacancyStatus

            For Each m As DataRowView In dv

                If m("StatusValue").ToString.ToLower.Trim = Me.BindingSource1.Current("JobStatus").ToString.ToLower.Trim Then
                    ' BackColour holds a packed ARGB Integer, which Color.FromArgb(Int32) unpacks.
                    If Not m.Row.IsNull(("BackColour")) Then Me.Panel1.BackColor = Color.FromArgb(m("BackColour"))
                    dv.Dispose()
                    Exit Sub
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Detaches every event handler and drops the data object and binding source before closing, so
    ''' no other method that touches either may run afterwards.
    ''' </summary>
    Sub CloseDown()
        RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
        RemoveHandler Datasource.OnOpenVacancy, AddressOf OnOpen
        RemoveHandler Datasource.OnClearVacancy, AddressOf Disable
        RemoveHandler Datasource.OnVacancyClicked, AddressOf OnOpen
        RemoveHandler Datasource.OnMandatoryField, AddressOf OnMandatoryField
        RemoveHandler Datasource.OnShowItem, AddressOf OnShowItem
        RemoveHandler LinkLabel6.LinkClicked, AddressOf LinkLabel6_LinkClicked
        RemoveHandler LinkLabel5.LinkClicked, AddressOf LinkLabel5_LinkClicked
        RemoveHandler LinkLabel4.LinkClicked, AddressOf LinkLabel4_LinkClicked
        RemoveHandler LinkLabel3.LinkClicked, AddressOf LinkLabel3_LinkClicked
        RemoveHandler LinkLabel2.LinkClicked, AddressOf LinkLabel2_LinkClicked
        RemoveHandler LinkLabel1.LinkClicked, AddressOf LinkLabel1_LinkClicked


        Datasource = Nothing

        BindingSource1 = Nothing
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only the direct children of ctrl are touched, so the notes box inside GroupBox1 is left
    ''' alone. The type test is exact, so a subclass of TextBox or LinkLabel is skipped. After the
    ''' loop, fixed rules apply: client, job type and Position-RU are read-only. For QuataRex,
    ''' discipline, status and source are read-only and Position-RU is editable. Location is
    ''' editable for every user.
    ''' </summary>
    Private Sub UserControl(ByRef ctrl As Control)

        ' One check per vacancy: it disables every LinkLabel and locks every TextBox directly
        ' inside Panel1.
        Dim bReadOnly As Boolean = Datasource.IsReadOnlyUser(vacancyId)


        For Each cntrl As Control In ctrl.Controls
            If cntrl.GetType Is GetType(LinkLabel) Then cntrl.Enabled = Not bReadOnly
            If cntrl.GetType Is GetType(TextBox) Then CType(cntrl, TextBox).ReadOnly = bReadOnly
        Next

        Me.TextBox2.ReadOnly = True
        Me.TextBox3.ReadOnly = True
        Me.TextBox16.ReadOnly = True
        If CType(RSObjectModel.Application.Settings, Settings).IsQuataRex Then
            Me.TextBox11.ReadOnly = True
            Me.TextBox5.ReadOnly = True
            Me.TextBox18.ReadOnly = True
            Me.TextBox16.ReadOnly = False
        End If

        Me.TextBox6.ReadOnly = False

        ' Same test as in Load, so the location picker link agrees with the Load setup after every
        ' open.
        If CType(RSObjectModel.Application.Settings, Settings).IsCoreCompany Or CType(RSObjectModel.Application.Settings, Settings).IsQuataRex Or RRdata.dtSettings.Select().Count(Function(p) p("Id") = 165) > 0 Then
            Me.LinkLabel6.Enabled = True
            Exit Sub
        End If
        Me.LinkLabel6.Enabled = False

    End Sub

    ''' <summary>
    ''' Handler for the application's style change; e.Data carries the style name.
    ''' </summary>
    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)
        Style(e.Data)
    End Sub
    ''' <summary>
    ''' Chooses by case-sensitive prefix in this order: "O", then "ID", then "Sil". For example
    ''' "Sil…" gives Gainsboro; a name matching none leaves the colour as it is.
    ''' </summary>
    Private Sub Style(Style As String)
        If Style.StartsWith("O") Then
            Panel1.BackColor = Color.FromArgb(235, 236, 240)
        ElseIf Style.StartsWith("ID") Then
            Panel1.BackColor = SystemColors.ControlLight
        ElseIf Style.StartsWith("Sil") Then
            Panel1.BackColor = Color.Gainsboro
        End If

    End Sub


    ''' <summary>
    ''' Handler for the clear event: disables the panel and blanks only TextBoxes that are direct
    ''' children of Panel1; OnOpen enables it again.
    ''' </summary>
    Public Sub Disable()
        Try
            Dim ctrl As Control
            Me.Panel1.Enabled = False

            For Each ctrl In Me.Panel1.Controls
                If ctrl.GetType Is GetType(TextBox) Then
                    ctrl.Text = ""
                End If
            Next
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Focusing LinkLabel1 moves the focus off the control being edited (under Mono a LinkLabel's
    ''' Select() moves nothing). That control then validates and pushes its text into the row
    ''' before the pending edit is committed.
    ''' </summary>
    Public Sub EndEdit()
        Try
            Me.LinkLabel1.Focus()
            Me.BindingSource1.EndEdit()
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Menu item handler from LinkLabel2; sender is the MenuItem, whose Tag holds the contact key
    ''' and whose index points at its menu text.
    ''' </summary>
    Private Sub Client_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' A key missing from ContactsTable ends the handler with nothing changed.
            Dim ctcRow As DataRow = Datasource.ContactsTable.Rows.Find(sender.Tag)
            If ctcRow Is Nothing Then Exit Sub

            Me.BindingSource1.Current("DisplayName") = ctcRow("DisplayName").ToString
            Me.TextBox2.Text = Me.ContextMenu1.MenuItems.Item(sender.index).Text
            Me.TextBox2.BackColor = SystemColors.Window
            Me.BindingSource1.Current("ContactId") = sender.Tag
            Me.BindingSource1.Current("Department") = ctcRow("Department").ToString

            'Find Terms
            dvContacts.Dispose()
            'FIRST - try to find terms in dataset
            Dim terms As DataRow = dsData.Tables("ClientTerms").Rows.Find(Me.BindingSource1.Current("ContactId"))
            ' Terms come from the dataset first; only if absent is the server queried by
            ' ContactId, with quotes doubled, so ab'c is sent as 'ab''c'.
            If terms Is Nothing Then
                Dim dtTerms As DataTable = RRdata.DataServer.SQLQuery("ClientTerms", $"Select * FROM ClientTerms WHERE ContactId='{Me.BindingSource1.Current("ContactId").ToString.Replace("'", "''")}'")
                If dtTerms.Rows.Count > 0 Then
                    ' The fetched rows are merged, so the next pick of this client finds its terms
                    ' locally without a query.
                    dsData.Merge(dtTerms)
                    terms = dtTerms.Rows(0)
                End If
            End If
            ' With no terms found, PaymentTerms, RebatePeriod and Fee keep their old values.
            If terms IsNot Nothing Then
                Me.BindingSource1.Current("PaymentTerms") = terms("PaymentTerms")
                Me.BindingSource1.Current("RebatePeriod") = terms("RebatePeriod").ToString
                Me.BindingSource1.Current("Fee") = terms("Fee").ToString
            End If

            Me.BindingSource1.EndEdit()
            RaiseEvent ClientAssignedToVacancy()

            Datasource.ReShow()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the same menu text to both PermanentJob and VacancyType; the row edit stays pending
    ''' until a later EndEdit.
    ''' </summary>
    Private Sub JobType_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.TextBox3.Text = Me.ContextMenu1.MenuItems.Item(sender.index).Text
        Me.TextBox3.BackColor = SystemColors.Window
        Me.BindingSource1.Current("PermanentJob") = Me.ContextMenu1.MenuItems.Item(sender.index).Text
        Me.BindingSource1.Current("VacancyType") = Me.ContextMenu1.MenuItems.Item(sender.index).Text

    End Sub
    Private Sub Status_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.TextBox5.Text = Me.ContextMenu1.MenuItems.Item(sender.index).Text
        Me.BindingSource1.Current("JobStatus") = Me.ContextMenu1.MenuItems.Item(sender.index).Text
        Me.TextBox5.BackColor = SystemColors.Window
        ' The panel colour is recomputed from the new JobStatus before the data object redisplays.
        SetBackColor()
        Datasource.ReShow()
    End Sub
    ''' <summary>
    ''' Commits the picked location, then under IsQuataRex takes a sublocation from its bracketed
    ''' part.
    ''' </summary>
    Private Sub Location_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.TextBox6.Text = Me.ContextMenu1.MenuItems.Item(sender.index).Text
        Me.TextBox6.BackColor = SystemColors.Window
        Me.BindingSource1.Current("Location") = Me.ContextMenu1.MenuItems.Item(sender.index).Text
        Me.BindingSource1.EndEdit()

        If CType(RSObjectModel.Application.Settings, Settings).IsQuataRex Then

            MoscowLocation(Me.TextBox6.Text)
        End If


    End Sub
    ''' <summary>
    ''' Takes the text after the first "(" and removes every ")": "City (North)" gives "North", and
    ''' "City (A) (B)" gives "A (B". Text with no "(" changes nothing.
    ''' </summary>
    Private Sub MoscowLocation(location As String)
        If Not String.IsNullOrEmpty(location) Then
            If location.Contains("(") Then
                Dim i As Integer = location.IndexOf("(")

                Me.TextBox19.Text = location.Substring(i + 1).Replace(")", "")

                Me.BindingSource1.Current("Sublocation") = TextBox19.Text
                Me.BindingSource1.EndEdit()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The edit is committed before DisciplineChanged runs, so the data object reads the new value
    ''' from the row.
    ''' </summary>
    Private Sub Discip_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.TextBox11.Text = Me.ContextMenu1.MenuItems.Item(sender.index).Text
        Me.TextBox11.BackColor = SystemColors.Window
        Me.BindingSource1.Current("Discipline") = Me.ContextMenu1.MenuItems.Item(sender.index).Text
        Me.BindingSource1.EndEdit()
        Datasource.DisciplineChanged(vacancyId, Me.BindingSource1.Current("Discipline").ToString)

    End Sub
    ''' <summary>
    ''' Sets the style of ButtonWithStyle controls directly inside Panel1: index 0 gives IDE, 1
    ''' gives IDE2005 with gradient back; any other index leaves them as they are.
    ''' </summary>
    Private Sub OnUIStyleSelected(ByVal index As Integer)
        Dim ctrl As Control
        For Each ctrl In Me.Panel1.Controls
            If ctrl.GetType Is GetType(Crownwood.DotNetMagic.Controls.ButtonWithStyle) Then
                Select Case index
                    Case 0
                        CType(ctrl, Crownwood.DotNetMagic.Controls.ButtonWithStyle).Style = Crownwood.DotNetMagic.Common.VisualStyle.IDE
                    Case 1
                        CType(ctrl, Crownwood.DotNetMagic.Controls.ButtonWithStyle).Style = Crownwood.DotNetMagic.Common.VisualStyle.IDE2005
                        CType(ctrl, Crownwood.DotNetMagic.Controls.ButtonWithStyle).IDE2005GradBack = True
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' Accepts any drag over the details box or the panel; DragDrop decides what is used.
    ''' </summary>
    Private Sub RichTextBox1_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles RichTextBox1.DragEnter, Panel1.DragEnter
        e.Effect = DragDropEffects.All
    End Sub
    ''' <summary>
    ''' Reads comma-separated drop text and acts only when the first field is "0"; the second field,
    ''' for example 123 in "0,123", is looked up with FindContact and becomes ContactId, with
    ''' Company and DisplayName copied. A SocketException shows a service message; other errors are
    ''' ignored.
    ''' </summary>
    Private Sub RichTextBox1_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles RichTextBox1.DragDrop, Panel1.DragDrop

        Dim iData As DataObject = CType(e.Data, DataObject)
        Try

            If iData.GetDataPresent(DataFormats.CommaSeparatedValue, False) = True Then

                Dim arrData() As String = iData.GetData(DataFormats.CommaSeparatedValue, False).split(",")

                If arrData(0) = "0" Then
                    Dim ctcRow As DataRow
                    ctcRow = Datasource.FindContact(arrData(1))
                    Me.BindingSource1.Current("ContactId") = arrData(1)
                    Me.BindingSource1.Current("Company") = ctcRow("Company").ToString
                    Me.BindingSource1.Current("DisplayName") = ctcRow("DisplayName").ToString
                    Me.BindingSource1.EndEdit()
                    Datasource.ReShow()
                    ' The first column of the vacancy row is passed as the log key.
                    Datasource.CreateLog(EnumLogCategory.Vacancy, Me.BindingSource1.Current(0), "Client changed to " + ctcRow("DisplayName").ToString, "", 1, Date.Today, "")
                End If

            End If

        Catch ex As System.Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Restores the normal background, which OnMandatoryField may have turned green, and commits
    ''' the edit each time a bound box loses focus.
    ''' </summary>
    Private Sub TextBox_Leave(sender As System.Object, e As System.EventArgs) Handles TextBox1.Leave, TextBox2.Leave, TextBox3.Leave, TextBox5.Leave, TextBox6.Leave, TextBox6.Leave, TextBox7.Leave, TextBox8.Leave, TextBox9.Leave, TextBox10.Leave, TextBox12.Leave, TextBox13.Leave, TextBox4.Leave
        CType(sender, TextBox).BackColor = SystemColors.Window
        Me.BindingSource1.EndEdit()
    End Sub

    Private Sub PasteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        Me.RichTextBox1.Paste()
        ' Pasting counts as filling the field, so any mandatory-field highlight is cleared.
        Me.RichTextBox1.BackColor = SystemColors.Window
    End Sub
    ''' <summary>
    ''' Highlights a missing field only for the vacancy on show and table "vacancies", trimmed and
    ''' case-insensitive. The first control directly in Panel1 whose first binding's member matches
    ''' the field, such as " JobTitle " matching TextBox1, turns green; pickers and TextBox_Leave
    ''' restore the background.
    ''' </summary>
    Private Sub OnMandatoryField(ByVal table As String, ByVal field As String, ByVal Id As String)

        If vacancyId = Id Then
            Select Case table.Trim.ToLower
                Case "vacancies"
                    For Each ctrl As Control In Me.Panel1.Controls
                        If ctrl.DataBindings.Count > 0 Then
                            If ctrl.DataBindings(0).BindingMemberInfo.BindingMember.ToLower = field.Trim.ToLower Then
                                ctrl.BackColor = Color.LawnGreen
                                ctrl.ForeColor = Color.Black
                                Exit For
                            End If
                        End If
                    Next
                Case Else
            End Select

        End If

    End Sub
    ''' <summary>
    ''' Commits any pending edit, then takes the first non-empty title from the single-select
    ''' dialog, commits it and logs it in the Contact category against the row's ContactId and
    ''' CompanyId. Errors are ignored.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try

            Me.BindingSource1.EndEdit()

            Dim dlg As New SelectJobTitle
            dlg.SingleSelect()
            If dlg.ShowDialog = DialogResult.OK Then
                For Each kvpJobTitle As KeyValuePair(Of String, String) In dlg.SelectedTitles
                    If Not String.IsNullOrEmpty(kvpJobTitle.Value) Then
                        Me.TextBox1.Text = kvpJobTitle.Value
                        Me.BindingSource1.Current("JobTitle") = TextBox1.Text
                        Exit For
                    End If
                Next
                Me.TextBox1.BackColor = SystemColors.Window
                Me.BindingSource1.EndEdit()
                RaiseEvent PositionEntered()
                Datasource.CreateLog(EnumLogCategory.Contact, CType(Me.BindingSource1.Current("ContactId"), String), "Vacancy entered for " + Me.BindingSource1.Current("JobTitle").ToString + " at " + Me.BindingSource1.Current("Company"), "", 1, Date.Now, Me.BindingSource1.Current("CompanyId").ToString)
            End If

            dlg.Dispose()


        Catch

        End Try


    End Sub

    ''' <summary>
    ''' Builds the client menu from dataset Contacts rows with Descriptor 1, sorted by FirstName;
    ''' each item's Tag is the row's first column, the key Client_Click looks up.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

        Dim drv As DataRowView
        Try
            Me.Panel1.Focus()
            Me.ContextMenu1.MenuItems.Clear()
            dvContacts = New DataView(dsData.Tables("Contacts"))
            dvContacts.RowFilter = "Descriptor =1"
            dvContacts.Sort = "FirstName ASC"
            For Each drv In dvContacts
                Me.ContextMenu1.MenuItems.Add(drv("DisplayName"), AddressOf Client_Click)
                Me.ContextMenu1.MenuItems.Item(Me.ContextMenu1.MenuItems.Count - 1).Tag = drv(0)
            Next
            ' Every picker opens the shared menu at offset (10,10) inside the textbox it fills.
            Me.ContextMenu1.Show(Me.TextBox2, New System.Drawing.Point(10, 10))
            dvContacts.Dispose()
        Catch

        End Try

    End Sub
    ''' <summary>
    ''' Job types sorted by TypeValue; JobType_Click uses the clicked item's text.
    ''' </summary>
    Private Sub LinkLabel3_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked

        Dim drv As DataRowView
        Try
            Me.Panel1.Focus()
            Me.BindingSource1.EndEdit()

            Me.ContextMenu1.MenuItems.Clear()
            Dim dvJobTitle As DataView = RRdata.menuSource.JobType
            dvJobTitle.Sort = "TypeValue ASC"
            For Each drv In dvJobTitle
                Me.ContextMenu1.MenuItems.Add(drv("TypeValue"), AddressOf JobType_Click)
            Next
            Me.ContextMenu1.Show(Me.TextBox3, New System.Drawing.Point(10, 10))
            dvJobTitle.Dispose()
        Catch

        End Try

    End Sub
    ''' <summary>
    ''' Vacancy statuses sorted by StatusValue; Status_Click writes the choice and recolours the
    ''' panel.
    ''' </summary>
    Private Sub LinkLabel4_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked

        Dim drv As DataRowView
        Try


            Me.Panel1.Focus()
            Me.BindingSource1.EndEdit()

            Me.ContextMenu1.MenuItems.Clear()
            Dim dvStatus As DataView = RRdata.menuSource.VacancyStatus

            dvStatus.Sort = "StatusValue ASC"
            For Each drv In dvStatus
                Me.ContextMenu1.MenuItems.Add(drv("StatusValue"), AddressOf Status_Click)
            Next
            Me.ContextMenu1.Show(Me.TextBox5, New System.Drawing.Point(10, 10))

            dvStatus.Dispose()
        Catch

        End Try

    End Sub
    Private Sub LinkLabel5_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked

        Dim drv As DataRowView
        Try


            Me.Panel1.Focus()
            Me.BindingSource1.EndEdit()
            ' When disciplines have a ParentId column, a hierarchical dialog replaces the flat
            ' menu. For QuataRex, a vacancy not yet saved (state Added) is then asked for its
            ' financial details.
            If RSObjectModel.Application.CustomTables.Tables("Disciplines").Columns.Contains("ParentId") Then
                Dim dlg As New SelectDisciplines
                If dlg.ShowDialog = DialogResult.OK Then
                    Me.BindingSource1.Current("Discipline") = dlg.SelectedDiscipline
                    Datasource.DisciplineChanged(vacancyId, dlg.SelectedDiscipline)
                End If
                dlg.Dispose()
                If CType(RSObjectModel.Application.Settings, Settings).IsQuataRex AndAlso CType(Me.BindingSource1.Current, DataRowView).Row.RowState = DataRowState.Added Then
                    ' VacancyFinancial starts from the row's current currencies, salaries and fee,
                    ' and its values are written back after it closes; CInt rounds halves to even,
                    ' so 2.5 becomes 2, and a failed conversion ends in the empty Catch.
                    Dim vf As New VacancyFinancial(Me.BindingSource1.Current("Currency1").ToString, Me.BindingSource1.Current("Currency2").ToString, Me.BindingSource1.Current("Salary").ToString, Me.BindingSource1.Current("Salary1").ToString, Me.BindingSource1.Current("Fee").ToString)

                    vf.ShowDialog()
                    Me.BindingSource1.Current("Currency1") = vf.FinDetails.Currency1
                    Me.BindingSource1.Current("Currency2") = vf.FinDetails.Currency1
                    Me.BindingSource1.Current("Salary") = CInt(vf.FinDetails.Salary1)
                    Me.BindingSource1.Current("Salary1") = CInt(vf.FinDetails.Salary2)
                    Me.BindingSource1.Current("Fee") = vf.FinDetails.Fee
                    Me.BindingSource1.Current("PaymentTerms") = CInt(vf.FinDetails.PaymentTerms)
                    Me.BindingSource1.EndEdit()
                    vf.Dispose()
                End If
                Exit Sub
            End If

            ' The flat menu is used only when disciplines have no ParentId; a missing Disciplines
            ' view shows nothing.
            Me.ContextMenu1.MenuItems.Clear()
            Dim dvDisciplines As DataView = RRdata.menuSource.Disciplines

            If dvDisciplines Is Nothing Then Exit Sub

            dvDisciplines.Sort = "Discipline ASC"
            For Each drv In dvDisciplines
                Me.ContextMenu1.MenuItems.Add(drv("Discipline"), AddressOf Discip_Click)
            Next
            Me.ContextMenu1.Show(Me.TextBox11, New System.Drawing.Point(10, 10))

            dvDisciplines.Dispose()
        Catch

        End Try

    End Sub
    ''' <summary>
    ''' With text in the location box, the text is a filter: fewer than 3 characters, or more than
    ''' 20 matches, shows a message instead of a menu. With an empty box, all locations are listed.
    ''' </summary>
    Private Sub LinkLabel6_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked

        Dim drv As DataRowView
        Try
            Me.Panel1.Focus()
            Me.ContextMenu1.MenuItems.Clear()

            Dim dvLocations As DataView = RRdata.menuSource.Locations
            If Not String.IsNullOrEmpty(TextBox6.Text.Trim) Then
                ' The emptiness test trims but the length test does not, so "  a" passes as three
                ' characters.
                If TextBox6.Text.Count < 3 Then
                    MessageBox.Show("Put in 3 or more characters as a filter")
                    dvLocations.Dispose()
                    Exit Sub
                End If
                ' LikeText's result is wrapped in * wildcards, so "ham" matches any location
                ' containing it.
                dvLocations.RowFilter = $"Location like '*{LikeText(TextBox6.Text)}*'"
                If dvLocations.Count > 20 Then
                    MessageBox.Show("Too many locations - please refine the filter")
                    dvLocations.Dispose()
                    Exit Sub
                End If
                For Each drv In dvLocations
                    Me.ContextMenu1.MenuItems.Add(drv("Location").ToString, AddressOf Location_Click)
                Next
                Me.ContextMenu1.Show(Me.TextBox6, New System.Drawing.Point(10, 10))
                dvLocations.Dispose()
                Exit Sub
            End If
            ' Rows with Collation 1 head the menu, followed by rows with Collation null or 0; rows
            ' with any other value are left out.
            If dvLocations.Table.Columns.Contains("Collation") Then
                dvLocations.RowFilter = "Collation=1"
                For Each drv In dvLocations
                    Me.ContextMenu1.MenuItems.Add(drv("Location").ToString, AddressOf Location_Click)
                Next
                ' The filter is cleared for the second pass, which picks the null and 0 rows
                ' itself.
                dvLocations.RowFilter = ""
                For Each drv In dvLocations
                    If drv.Row.IsNull("Collation") Then
                        Me.ContextMenu1.MenuItems.Add(drv("Location").ToString, AddressOf Location_Click)
                    ElseIf drv("Collation") = 0 Then
                        Me.ContextMenu1.MenuItems.Add(drv("Location").ToString, AddressOf Location_Click)
                    End If
                Next
            Else
                For Each drv In dvLocations
                    Me.ContextMenu1.MenuItems.Add(drv("Location").ToString, AddressOf Location_Click)
                Next
            End If

            Me.ContextMenu1.Show(Me.TextBox6, New System.Drawing.Point(10, 10))
            dvLocations.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Focus moves to TextBox1 first; a chosen sector is written to the row, reported through
    ''' SectorChanged and then shown in TextBox14.
    ''' </summary>
    Private Sub LinkLabel7_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel7.LinkClicked
        Try
            TextBox1.Focus()
            Dim dlg As New SelectSector(CType(RSObjectModel.Application.Settings, Settings).ShowTeamSectors)
            If dlg.ShowDialog = DialogResult.OK Then
                Me.BindingSource1.Current("Sector") = dlg.SelectedSector
                Datasource.SectorChanged(vacancyId, Me.BindingSource1.Current("Sector"))
                Me.TextBox14.Text = Me.BindingSource1.Current("Sector").ToString
            End If

            dlg.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Needs an exact location name, with quotes doubled; the first matching row's first column
    ''' filters SubLocations by LocationId, and a location with no sublocations shows no menu.
    ''' </summary>
    Private Sub LinkLabel9_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel9.LinkClicked
        If Not String.IsNullOrEmpty(TextBox6.Text.Trim) Then
            Dim locations As DataRow() = RRdata.dtLocations.Select($"Location = '{TextBox6.Text.Trim.Replace("'", "''")}'")
            ' A non-zero count converts to True, so any match goes on.
            If locations.Length Then

                Dim dvSublocations As New DataView(RSObjectModel.Application.CustomTables.Tables("SubLocations"))
                dvSublocations.RowFilter = $"LocationId = '{locations(0)(0).ToString.Trim}'"
                If dvSublocations.Count = 0 Then
                    dvSublocations.Dispose()
                    Exit Sub
                End If
                dvSublocations.Sort = "SubLocation ASC"
                ContextMenu1.MenuItems.Clear()
                For Each drv As DataRowView In dvSublocations
                    ' The second column of each SubLocations row is the menu text.
                    ContextMenu1.MenuItems.Add(drv(1).ToString, AddressOf SubLocationSelection)
                Next
                Me.ContextMenu1.Show(Me.TextBox19, New System.Drawing.Point(10, 10))
                dvSublocations.Dispose()

            End If

        End If

    End Sub
    ''' <summary>
    ''' Uses the clicked item's text, commits, then detaches this handler from every current menu
    ''' item.
    ''' </summary>
    Private Sub SubLocationSelection(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.TextBox19.Text = sender.text
        Me.BindingSource1.Current("SubLocation") = sender.text
        Me.BindingSource1.EndEdit()
        For Each item As MenuItem In ContextMenu1.MenuItems
            RemoveHandler item.Click, AddressOf SubLocationSelection
        Next
    End Sub
    ''' <summary>
    ''' Each source menu item shows the third column of a VacancySource row.
    ''' </summary>
    Private Sub LinkLabel8_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel8.LinkClicked

        Dim drv As DataRowView
        Try


            Me.Panel1.Focus()
            Me.ContextMenu1.MenuItems.Clear()

            Dim dvSource As DataView = RRdata.menuSource.VacancySource
            For Each drv In dvSource
                Me.ContextMenu1.MenuItems.Add(drv.Item(2).ToString, AddressOf Users3_Click)
            Next
            Me.ContextMenu1.Show(Me.TextBox18, New System.Drawing.Point(10, 10))

            dvSource.Dispose()
        Catch ex As Exception
            MessageBox.Show("VacancySummary " + ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Writes the chosen source and commits, then detaches this handler from every current menu
    ''' item, as SubLocationSelection does.
    ''' </summary>
    Private Sub Users3_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.TextBox18.Text = Me.ContextMenu1.MenuItems.Item(sender.index).Text
        Me.BindingSource1.Current("VacancySource") = Me.ContextMenu1.MenuItems.Item(sender.index).Text
        Me.BindingSource1.EndEdit()
        For Each item As MenuItem In ContextMenu1.MenuItems
            RemoveHandler item.Click, AddressOf Users3_Click
        Next

    End Sub

    ''' <summary>
    ''' Cancel leaves the user field untouched; the Finally block disposes the dialog on every path,
    ''' the early Exit Sub included.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim explorer As UsersExplorer
        explorer = New UsersExplorer()
        Try
            If explorer.ShowDialog = DialogResult.Cancel Then
                'do nothing - clicked on Cancel
                Exit Sub
            End If
            Me.ComboBox3.Text = explorer.SelectedUser
            Me.BindingSource1.Current("Username2") = explorer.SelectedUser
            Me.BindingSource1.EndEdit()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            If explorer IsNot Nothing Then explorer.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Not offered under IsCoreCompany and refused with a message without the PositionRU column;
    ''' otherwise it fills Position-RU from the title dialog as LinkLabel1 fills JobTitle, with no
    ''' log or event.
    ''' </summary>
    Private Sub LinkLabel10_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel10.LinkClicked
        Dim dlg As SelectJobTitle
        If CType(RSObjectModel.Application.Settings, Settings).IsCoreCompany Then Exit Sub
        Try
            Me.BindingSource1.EndEdit()
            If Not Datasource.VacanciesTable.Columns.Contains("PositionRU") Then
                MessageBox.Show("You must update your database to use Position-RU")
                Exit Sub
            End If
            dlg = New SelectJobTitle
            dlg.SingleSelect()
            If dlg.ShowDialog = DialogResult.OK Then

                For Each kvpJobTitle As KeyValuePair(Of String, String) In dlg.SelectedTitles
                    If Not String.IsNullOrEmpty(kvpJobTitle.Value) Then
                        Me.TextBox16.Text = kvpJobTitle.Value
                        Me.BindingSource1.Current("PositionRU") = TextBox16.Text
                        Exit For
                    End If
                Next
                Me.TextBox16.BackColor = SystemColors.Window
                Me.BindingSource1.EndEdit()
            End If


            dlg.Dispose()


        Catch

        End Try
    End Sub


End Class
