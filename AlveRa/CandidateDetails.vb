''' <summary>
''' Edits the candidate-specific fields of the active document's contact through BindingSource1,
''' which is bound to the "Candidates" table of the business component's DataSet. The constructor
''' subscribes to component and application events and announces editing, and Load fills
''' autocomplete lists and currency combos and adjusts labels from settings. Control bindings are
''' created once, on the first OnOpenContact call, which then moves to the contact's row, sets null
''' Boolean columns to False and copies some values into the matching row of the component's
''' contacts table. Pickers, link labels and context-menu items write straight into the current row
''' and call EndEdit so each change reaches the DataSet at once. ContextMenu1, drContact and
''' dvContact are shared across those handlers, and CloseDown detaches every handler the constructor
''' added before closing the form.
''' </summary>
Public Class CandidateDetails

    Private Datasource As AlveRa.BusinessComponent
    Private dsdata As DataSet
    ''' <summary>
    ''' Guards the one-time binding set-up in OnOpenContact; EndEdit does nothing while it is still
    ''' False.
    ''' </summary>
    Private setUp As Boolean = False
    ''' <summary>
    ''' Position of the opened contact in BindingSource1, as returned by Find on ContactId.
    ''' </summary>
    Private index As Integer
    ''' <summary>
    ''' Row view of the opened candidate; OnMandatoryField and the references and bank dialogs use
    ''' its first column as the contact key.
    ''' </summary>
    Private dvContact As System.Data.DataRowView
    ''' <summary>
    ''' One menu shared by the segment, type, location and availability pickers; each opener clears
    ''' it first, and the item handlers look items up by the sender's index, so it must not be
    ''' rebuilt between showing and clicking.
    ''' </summary>
    Private ContextMenu1 As New ContextMenu
    ''' <summary>
    ''' Contacts-table row with the same key as the candidate, set in OnOpenContact; salary, DoB
    ''' copy, placements and the read-only check read or write it, and it stays Nothing until the
    ''' first open.
    ''' </summary>
    Private drContact As DataRow
    Private contactId As String
    ''' <summary>
    ''' DateFormat1 shows a field holding exactly this value as empty.
    ''' </summary>
    Private nullDate As Date = Date.Parse("2000-01-01")
    Private DateTimeBinding1 As Binding
    Private DateTimeBinding2 As Binding
    Private DateTimeBinding3 As Binding
    Private Notes As ContactNotes

    Public Sub New()
        InitializeComponent()
        ' The cast throws if the active document's data object is not a BusinessComponent, so the
        ' form can only be built for such a document.
        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        dsdata = Datasource.GetDataSet()
        'add eventhandlers
        AddHandler Datasource.OnOpenContact, AddressOf OnOpenContact
        ' Opening and clicking a contact both run OnOpenContact, so either event moves the form to
        ' that contact's row.
        AddHandler Datasource.OnContactClicked, AddressOf OnOpenContact
        AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
        AddHandler Datasource.OnSectorChanged, AddressOf OnSectorChanged
        AddHandler Datasource.OnPositionChanged, AddressOf OnPositionChanged
        ' Each subscription here has a matching RemoveHandler in CloseDown; a new one must be
        ' added there too.
        AddHandler Datasource.OnMandatoryField, AddressOf OnMandatoryField
        'attach datasources
        Me.BindingSource1.DataSource = dsdata
        ' Every binding in Bindings names a column of this table, so the column names must match
        ' it.
        Me.BindingSource1.DataMember = "Candidates"
        'tell everyone we are editing
        Datasource.EditStart(Me)
        'register for being closed
        Datasource.RegisterForClose(Me)
    End Sub

    Private Sub CandidateDetails_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Applies the application's current style only when one is set.
        If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then Style(RSObjectModel.Application.UIStyle)
        Dim dvc As DataRowView
        'set Nationality Autocomplete
        Dim DestinationCollection As New AutoCompleteStringCollection()
        ' One collection feeds both nationality boxes, so TextBox23 and TextBox24 offer the same
        ' suggestions.
        Dim source As DataView = RRdata.menuSource.Nationalities()
        For Each dvc In source
            DestinationCollection.Add(dvc("StatusValue").ToString())
        Next
        ' The strings have been copied into the collection, so the view is no longer needed.
        source.Dispose()
        TextBox23.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        TextBox23.AutoCompleteSource = AutoCompleteSource.CustomSource
        TextBox23.AutoCompleteCustomSource = DestinationCollection
        TextBox24.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        TextBox24.AutoCompleteSource = AutoCompleteSource.CustomSource
        TextBox24.AutoCompleteCustomSource = DestinationCollection

        ' Setting the picker before attaching its handler keeps this default from being written
        ' into DoB; DoBFormat treats the same value as "Not Entered".
        DateTimePicker2.Value = Date.Parse("1980-01-01")
        AddHandler DateTimePicker2.ValueChanged, AddressOf DateTimePicker2_ValueChanged

        ' The three currency combos get identical item lists, one entry per currency row.
        For Each dv As DataRowView In RRdata.menuSource.Currencies()
            ComboBox2.Items.Add(dv("TypeValue").ToString)
            ComboBox3.Items.Add(dv("TypeValue").ToString)
            ComboBox4.Items.Add(dv("TypeValue").ToString)
        Next

        'set changes for core candidate
        If CType(RSObjectModel.Application.Settings, Settings).IsCoreCompany Then
            ' Only the caption changes; the box stays bound to IsContractor.
            CheckBox8.Text = "Interim"
        End If

        ' Only the first service row with ServiceType 0 is checked, and a null SiteCode leaves the
        ' caption unchanged.
        Dim drs() As DataRow = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Services").Select("ServiceType = 0")
        If drs.Length > 0 Then
            If Not drs(0).IsNull("SiteCode") Then
                ' Only the caption changes; the box stays bound to CanRelocate.
                If CInt(drs(0)("SiteCode")) = 415 Then CheckBox3.Text = "App Form"
            End If
        End If

        ' Locations stay free typing if either settings flag is set or any settings row has Id
        ' 165; all three tests are evaluated because Or does not short-circuit.
        If CType(RSObjectModel.Application.Settings, Settings).IsCoreCompany Or CType(RSObjectModel.Application.Settings, Settings).IsDradeLioGroup _
        Or RRdata.dtSettings.Select.Count(Function(p) p("Id") = 165) > 0 Then
            'leave Locations free typing
            LinkLabel5.Enabled = True

        Else
            ' Otherwise TextBox8 suggests trimmed location names from the menu source.
            Dim SourceOfData As DataView = RRdata.menuSource.Locations()
            Dim DestinationCollectionofData As New AutoCompleteStringCollection()
            For Each dvc In SourceOfData
                DestinationCollectionofData.Add(dvc("Location").ToString.Trim)
            Next
            SourceOfData.Dispose()
            TextBox8.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            TextBox8.AutoCompleteSource = AutoCompleteSource.CustomSource
            TextBox8.AutoCompleteCustomSource = DestinationCollectionofData
        End If
        ' Runs after everything else, so on load this "O" colouring replaces whatever the earlier
        ' call with the application style set.
        Style("Office")
    End Sub

    ''' <summary>
    ''' Only the first call creates bindings and stores contactId, so a later call for another Id
    ''' moves the form but keeps the first contactId.
    ''' </summary>
    Private Sub OnOpenContact(ByVal Id As String)
        Try
            If setUp = False Then
                'throw away the dummy row
                If BindingSource1.Count > 0 Then ClearNulls(0)
                'set up bindings
                Bindings()
                setUp = True
                'store unique ID of this document
                contactId = Id
            End If
            'goto the selected record
            index = BindingSource1.Find("ContactId", Id)
            dvContact = CType(BindingSource1.Item(index), System.Data.DataRowView)
            'clear null checkbox entries
            RemoveHandler CheckBox5.CheckedChanged, AddressOf CheckBox5_CheckedChanged
            ClearNulls(index)
            BindingSource1.Position = index
            BindingSource1.ResumeBinding()
            AddHandler CheckBox5.CheckedChanged, AddressOf CheckBox5_CheckedChanged
            'get corresponding contact record for data duplication
            drContact = Datasource.ContactsTable.Rows.Find(Id)
            Dim drCand As DataRow = dsdata.Tables("Candidates").Rows.Find(Id)
            If Not drCand Is Nothing Then
                ' Accepting a Modified row makes its current values the originals, so changes made
                ' while opening (such as nulls set to False) do not leave it marked as edited.
                If drCand.RowState = DataRowState.Modified Then drCand.AcceptChanges()
                If RRdata.dtServices.Select("ServiceType=0 AND SiteCode=581").Count > 0 Then
                    'copy duplicate data if SiteCode=581 - Universities
                    If drCand.IsNull("DoB") Then
                        drContact("Discipline") = "" ' use discipline field
                    Else
                        ' Example: a stored DoB at noon on the tenth of March is written as "10
                        ' Mar" plus the year, the same text DoBFormat produces.
                        drContact("Discipline") = CDate(drCand("DoB")).ToString("dd MMM yyyy")
                    End If
                    drContact.EndEdit()
                End If
            End If
            'setup userControls
            UserControl(GroupBox1)
            UserControl(GroupBox2)
            UserControl(GroupBox3)
            UserControl(GroupBox5)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the constructor's subscriptions and also detaches the picker and link-label
    ''' handlers, including those wired by Handles.
    ''' </summary>
    Public Sub CloseDown()
        Try
            'remove eventhandlers, tidy up datasource etc.
            RemoveHandler Datasource.OnOpenContact, AddressOf OnOpenContact
            RemoveHandler Datasource.OnContactClicked, AddressOf OnOpenContact
            RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
            RemoveHandler Datasource.OnSectorChanged, AddressOf OnSectorChanged
            RemoveHandler Datasource.OnPositionChanged, AddressOf OnPositionChanged
            RemoveHandler Datasource.OnMandatoryField, AddressOf OnMandatoryField
            RemoveHandler DateTimePicker2.ValueChanged, AddressOf DateTimePicker2_ValueChanged
            RemoveHandler LinkLabel1.LinkClicked, AddressOf LinkLabel1_LinkClicked
            RemoveHandler LinkLabel2.LinkClicked, AddressOf LinkLabel2_LinkClicked
            RemoveHandler LinkLabel3.LinkClicked, AddressOf LinkLabel3_LinkClicked
            RemoveHandler LinkLabel4.LinkClicked, AddressOf LinkLabel4_LinkClicked
            RemoveHandler LinkLabel5.LinkClicked, AddressOf LinkLabel5_LinkClicked
            RemoveHandler LinkLabel6.LinkClicked, AddressOf LinkLabel6_LinkClicked
            RemoveHandler LinkLabel7.LinkClicked, AddressOf LinkLabel7_LinkClicked

            ' Committing before Datasource is dropped lets pending edits in the bound row reach
            ' the DataSet.
            BindingSource1.EndEdit()
            Datasource = Nothing
            If Not Notes Is Nothing Then Notes.Dispose()
            Notes = Nothing
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub OnSectorChanged(ByVal Id As String, ByVal sector As String)
        ' The event covers any contact; the first column of the current row is compared so only
        ' the shown candidate reacts.
        If BindingSource1.Current(0) <> Id Then Exit Sub

        ' A sector is filled in only when the field is empty, so a value already entered is kept,
        ' but the highlight is cleared either way.
        If BindingSource1.Current("SectorWanted").ToString = "" Then
            BindingSource1.Current("SectorWanted") = sector
            TextBox4.Text = sector
        End If
        TextBox4.BackColor = SystemColors.Window
    End Sub

    Private Sub OnPositionChanged(ByVal Id As String, ByVal position As String)
        ' Same rule as OnSectorChanged, applied to PositionWanted and TextBox6.
        If BindingSource1.Current(0) <> Id Then Exit Sub

        If BindingSource1.Current("PositionWanted").ToString = "" Then
            BindingSource1.Current("PositionWanted") = position
            TextBox6.Text = position
        End If
        TextBox6.BackColor = SystemColors.Window
    End Sub

    ''' <summary>
    ''' Read-only status comes from the contact row's key; exact type tests mean only direct
    ''' children of these types change, not subclasses or controls inside nested containers.
    ''' </summary>
    Private Sub UserControl(ByRef ctrl As Control)
        Dim isReadOnly As Boolean = Datasource.IsReadOnlyUser(drContact(0).ToString)
        For Each grpCtrl As Control In ctrl.Controls
            If grpCtrl.GetType Is GetType(LinkLabel) Or grpCtrl.GetType Is GetType(CheckBox) Or grpCtrl.GetType Is GetType(Button) Then
                grpCtrl.Enabled = Not isReadOnly
            End If
            If grpCtrl.GetType Is GetType(TextBox) Then
                CType(grpCtrl, TextBox).ReadOnly = isReadOnly
            End If
            If grpCtrl.GetType Is GetType(ComboBox) Then
                CType(grpCtrl, ComboBox).Enabled = Not isReadOnly
            End If
            If grpCtrl.GetType Is GetType(DateTimePicker) Then
                CType(grpCtrl, DateTimePicker).Enabled = Not isReadOnly
            End If
        Next
        ' Availability status is set only through the LinkLabel8 menu, so the box is read-only for
        ' every user.
        TextBox19.ReadOnly = True
        'hide new fields for other clients who have not updated fulldb
        If Not dsdata.Tables("Candidates").Columns.Contains("Negotiable") Then CheckBox9.Enabled = False
    End Sub

    Private Sub Bindings()
        ' Checkbox bindings sit in their own Try so a failure here still lets the text bindings
        ' below be created.
        Try
            'set notes length to limit of currrent version
            TextBox11.MaxLength = CType(RSObjectModel.Application.Settings, Settings).CandidatesNotesLength
            ' These checkboxes have no Format handler; ClearNulls sets their null columns to False
            ' before binding so Checked never receives DBNull.
            CheckBox1.DataBindings.Add("Checked", Me.BindingSource1, "WorkPermitRequired")
            CheckBox2.DataBindings.Add("Checked", Me.BindingSource1, "DriveLicence")
            CheckBox3.DataBindings.Add("Checked", Me.BindingSource1, "CanRelocate")
            CheckBox4.DataBindings.Add("Checked", Me.BindingSource1, "RefsChecked")
            CheckBox5.DataBindings.Add("Checked", Me.BindingSource1, "Placed")
            CheckBox6.DataBindings.Add("Checked", Me.BindingSource1, "HasWorkPermit")
            CheckBox8.DataBindings.Add("Checked", Me.BindingSource1, "IsContractor")
        Catch ex As Exception
            MessageBox.Show("Candidate's Checkbox " & ex.ToString)
        End Try


        Try
            ' Columns that may be absent follow one rule: bind if the table has them, otherwise
            ' disable the control.
            If dsdata.Tables("Candidates").Columns.Contains("Bonus") Then
                TextBox1.DataBindings.Add(New Binding("Text", Me.BindingSource1, "Bonus"))
            Else : TextBox1.Enabled = False
            End If
            ' Salary uses the default update mode, so ParseSalary runs when the box is validated,
            ' not on each keystroke.
            Dim salaryBinder As Binding = New Binding("Text", Me.BindingSource1, "CurrentSalary")
            AddHandler salaryBinder.Parse, AddressOf ParseSalary
            AddHandler salaryBinder.Format, AddressOf FormatSalary
            TextBox3.DataBindings.Add(salaryBinder)
            ' OnPropertyChanged bindings write to the row on each change of the control's text.
            ComboBox7.DataBindings.Add(New Binding("Text", Me.BindingSource1, "SubLocation", True, DataSourceUpdateMode.OnPropertyChanged))
            TextBox23.DataBindings.Add(New Binding("Text", Me.BindingSource1, "Nationality", True, DataSourceUpdateMode.OnPropertyChanged))
            TextBox2.DataBindings.Add(New Binding("Text", Me.BindingSource1, "NINumber", True, DataSourceUpdateMode.OnPropertyChanged))
            TextBox4.DataBindings.Add(New Binding("Text", Me.BindingSource1, "SectorWanted", True, DataSourceUpdateMode.OnPropertyChanged))
            TextBox5.DataBindings.Add(New Binding("Text", Me.BindingSource1, "SegmentWanted", True, DataSourceUpdateMode.OnPropertyChanged))
            TextBox6.DataBindings.Add(New Binding("Text", Me.BindingSource1, "PositionWanted", True, DataSourceUpdateMode.OnPropertyChanged))
            TextBox7.DataBindings.Add(New Binding("Text", Me.BindingSource1, "SalaryWanted", True, DataSourceUpdateMode.OnPropertyChanged))
            If dsdata.Tables("Candidates").Columns.Contains("LocationWanted") Then _
             TextBox8.DataBindings.Add(New Binding("Text", Me.BindingSource1, "LocationWanted", True, DataSourceUpdateMode.OnPropertyChanged))
            TextBox9.DataBindings.Add(New Binding("Text", Me.BindingSource1, "JobType", True, DataSourceUpdateMode.OnPropertyChanged))
            TextBox10.DataBindings.Add(New Binding("Text", Me.BindingSource1, "StartingSalary", True, DataSourceUpdateMode.OnPropertyChanged))
            TextBox11.DataBindings.Add(New Binding("Text", Me.BindingSource1, "ReasonDeclined", True, DataSourceUpdateMode.OnPropertyChanged))
            TextBox12.DataBindings.Add(New Binding("Text", Me.BindingSource1, "PayRollNo", True, DataSourceUpdateMode.OnPropertyChanged))
            TextBox13.DataBindings.Add(New Binding("Text", Me.BindingSource1, "ContactId"))
            TextBox14.DataBindings.Add(New Binding("Text", Me.BindingSource1, "Benefits", True, DataSourceUpdateMode.OnPropertyChanged))
            ' The placement handler is attached only once bindings exist; OnOpenContact detaches
            ' and reattaches it around record moves.
            AddHandler CheckBox5.CheckedChanged, AddressOf CheckBox5_CheckedChanged
            If dsdata.Tables("Candidates").Columns.Contains("Currency1") Then
                ComboBox2.DataBindings.Add(New Binding("Text", Me.BindingSource1, "Currency1"))
                ComboBox3.DataBindings.Add(New Binding("Text", Me.BindingSource1, "Currency2"))
                ComboBox4.DataBindings.Add(New Binding("Text", Me.BindingSource1, "Currency3"))
            End If
            If dsdata.Tables("Candidates").Columns.Contains("Nationality2") Then
                TextBox24.Enabled = True
                TextBox24.DataBindings.Add(New Binding("Text", Me.BindingSource1, "Nationality2", True, DataSourceUpdateMode.OnPropertyChanged))
            End If
            If dsdata.Tables("Candidates").Columns.Contains("NoticePeriod") Then
                ComboBox6.Enabled = True
                ComboBox6.DataBindings.Add(New Binding("Text", Me.BindingSource1, "NoticePeriod", True, DataSourceUpdateMode.OnPropertyChanged))
            End If
            ' StartDate is shown through DateFormat1; DateTimePicker3 writes the value.
            Dim StartDateBinding1 As Binding = New Binding("Text", Me.BindingSource1, "StartDate")
            AddHandler StartDateBinding1.Format, AddressOf DateFormat1
            TextBox16.DataBindings.Add(StartDateBinding1)
            Dim AvailabilityBinding1 As Binding = New Binding("Text", Me.BindingSource1, "Availability", True, DataSourceUpdateMode.OnPropertyChanged)
            AddHandler AvailabilityBinding1.Format, AddressOf DateFormat1
            TextBox17.DataBindings.Add(AvailabilityBinding1)
            ' DoB display and age are produced by DoBFormat each time the binding formats.
            Dim DoBBinding As Binding = New Binding("Text", Me.BindingSource1, "DoB", True, DataSourceUpdateMode.OnPropertyChanged)
            AddHandler DoBBinding.Format, AddressOf DoBFormat
            TextBox22.DataBindings.Add(DoBBinding)
            If dsdata.Tables("Candidates").Columns.Contains("CanWorkAbroad") Then
                Dim abroadBinding As Binding = New Binding("Checked", Me.BindingSource1, "CanWorkAbroad")
                AddHandler abroadBinding.Format, AddressOf CheckBoxFormat
                CheckBox7.DataBindings.Add(abroadBinding)
            Else : CheckBox7.Enabled = False
            End If
            If dsdata.Tables("Candidates").Columns.Contains("Negotiable") Then
                Dim negotiableBinding As Binding = New Binding("Checked", Me.BindingSource1, "Negotiable")
                AddHandler negotiableBinding.Format, AddressOf CheckBoxFormat
                CheckBox9.DataBindings.Add(negotiableBinding)
            Else : CheckBox9.Enabled = False
            End If
            If dsdata.Tables("Candidates").Columns.Contains("DateSalaryEntered") Then
                Dim salaryDateBinding As Binding = New Binding("Text", Me.BindingSource1, "DateSalaryEntered")
                AddHandler salaryDateBinding.Format, AddressOf DateFormat1
                TextBox20.DataBindings.Add(salaryDateBinding)
            Else : DateTimePicker4.Enabled = False
            End If
            TextBox19.ReadOnly = True
            If dsdata.Tables("Candidates").Columns.Contains("AvailabilityStatus") Then
                TextBox19.DataBindings.Add(New Binding("Text", Me.BindingSource1, "AvailabilityStatus", True, DataSourceUpdateMode.OnPropertyChanged))
            Else : LinkLabel8.Enabled = False
            End If
            If dsdata.Tables("Candidates").Columns.Contains("JobNotes") Then
                TextBox18.DataBindings.Add(New Binding("Text", Me.BindingSource1, "JobNotes", True, DataSourceUpdateMode.OnPropertyChanged))
            Else : TextBox18.Enabled = False
            End If
            If dsdata.Tables("Candidates").Columns.Contains("SalaryWanted2") Then
                TextBox21.DataBindings.Add(New Binding("Text", Me.BindingSource1, "SalaryWanted2", True, DataSourceUpdateMode.OnPropertyChanged))
            Else : TextBox21.Enabled = False
            End If

            ' Hides location controls, which also hides the free-typing link enabled in Load.
            If CType(RSObjectModel.Application.Settings, Settings).IsCoreCompany Then
                LinkLabel5.Visible = False : TextBox8.Visible = False : ComboBox7.Visible = False : Label18.Visible = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Null shows empty and zero shows "0", and both clear the salary date box; other values are
    ''' rounded by CInt, for example 45000.6 shows as "45001".
    ''' </summary>
    Private Sub FormatSalary(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        If e.Value Is DBNull.Value Then
            e.Value = "" : TextBox20.Clear()
        ElseIf e.Value = 0 Then
            e.Value = "0" : TextBox20.Clear()
        Else
            e.Value = CInt(e.Value).ToString
        End If
    End Sub

    ''' <summary>
    ''' Empty text is stored as 0; any other text stamps today into DateTimePicker4, whose
    ''' ValueChanged handler then writes DateSalaryEntered if the date changed.
    ''' </summary>
    Private Sub ParseSalary(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        If String.IsNullOrEmpty(e.Value.ToString) Then
            e.Value = 0
        Else
            If DateTimePicker4.Enabled Then DateTimePicker4.Value = Date.Today
        End If
        e.Value = CInt(e.Value)
        'update contact table when Candidate updated
        Dim SalaryVal As Integer
        ' Mirrors the salary into the contacts row when that table has the column and notifies the
        ' component; example: "52000" stores 52000 in both rows.
        If drContact.Table.Columns.Contains("CurrentSalary") AndAlso Integer.TryParse(CStr(e.Value), SalaryVal) Then
            drContact("CurrentSalary") = SalaryVal
            drContact.EndEdit()
            Datasource.SalaryUpdated((SalaryVal))
        End If
    End Sub
    Private Sub CheckBoxFormat(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        ' Lets Checked bindings on optional columns show unchecked instead of failing on DBNull.
        If e.Value Is DBNull.Value Or e.Value Is Nothing Then e.Value = False
    End Sub
    ''' <summary>
    ''' Null passes through unchanged, nullDate and unparsable text become DBNull, and other dates
    ''' show as "dd MMM yyyy"; Compare is exact, so only midnight of nullDate counts as empty.
    ''' </summary>
    Private Sub DateFormat1(ByVal sender As Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        If e.Value Is DBNull.Value Or e.Value Is Nothing Then Exit Sub
        Dim val As Date
        If Date.TryParse(CStr(e.Value), val) Then
            If Date.Compare(val, nullDate) = 0 Then
                e.Value = DBNull.Value
            Else
                e.Value = val.ToString("dd MMM yyyy")
            End If
        Else
            e.Value = DBNull.Value
        End If
    End Sub

    Private Sub DoBFormat(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        Dim age As Integer = 0
        ' The age box is cleared first so a null DoB leaves it blank.
        TextBox15.Text = ""
        Try
            If e.Value Is DBNull.Value Or e.Value Is Nothing Then Exit Sub
            Dim curDoB As Date = CDate(e.Value)
            ' The date part is compared, so the picker's default at any time of day shows as "Not
            ' Entered" with no age.
            If Date.Compare(curDoB.Date, New Date(1980, 1, 1)) = 0 Then
                TextBox22.Text = "Not Entered" : TextBox15.Text = ""
                e.Value = New Date(1980, 1, 1) 'bug in binder changes 01/01/1980 to 01/01/1900.
                Return
            End If
            TextBox22.Text = CDate(e.Value).Date.ToString("dd MMM yyyy")
            ' Uses the same age rule as DateTimePicker2_ValueChanged.
            age = Date.Now.Year - CDate(e.Value).Year
            If Date.Today < CDate(e.Value).Date.AddYears(age) Then age -= 1
            TextBox15.Text = age.ToString
            e.Value = CDate(e.Value).ToString("dd MMM yyyy")
            'copy duplicate data if SiteCode=581 - Universities
            If RRdata.dtServices.Select("ServiceType=0 AND SiteCode=581").Count > 0 AndAlso Not drContact Is Nothing Then
                drContact("Discipline") = e.Value ' use discipline field
                drContact.EndEdit()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DoBParse(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ConvertEventArgs)
        If CDate(e.Value).Date = Date.Parse("1980-01-01") Then e.Value = DBNull.Value
    End Sub

    Private Sub ClearNulls(ByVal index As Integer)
        Try
            ' The Find below takes the key from the first column of the row at this index.
            If BindingSource1.Count = 0 Then Exit Sub

            Dim prevRowState As DataRowState = DataRowState.Modified
            Dim key As String = BindingSource1(index)(0).ToString
            Dim dr As DataRow = dsdata.Tables("Candidates").Rows.Find(key)
            ' If no row matches, the state stays Modified, so AcceptChanges below is skipped.
            If Not dr Is Nothing Then prevRowState = dr.RowState
            ' Every Boolean column that is null becomes False; non-Boolean columns are untouched.
            For Each dc As DataColumn In dsdata.Tables("Candidates").Columns
                If dc.DataType Is GetType(Boolean) Then
                    If BindingSource1(index).Row.IsNull(dc.ColumnName) Then
                        BindingSource1(index)(dc.ColumnName) = False
                    End If
                End If
            Next
            BindingSource1(index).EndEdit()
            ' Example: an Unchanged row with Placed null becomes Modified after EndEdit and is set
            ' back to Unchanged here.
            If prevRowState = DataRowState.Unchanged Then dr.AcceptChanges()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)
        ' Lets an application-wide style change recolour an open form.
        Style(e.Data)
    End Sub

    Private Sub Style(ByVal Style As String)
        ' GroupBox1 is not in this list, so it keeps its own colour.
        Dim controls() As Control = New Control() {GroupBox2, GroupBox3, GroupBox4, GroupBox5}
        ' Prefixes are tested in order and case-sensitively, so "office" in lower case falls to
        ' the last branch; "RIS" gives the form its own colour but the group boxes the light
        ' system colour.
        If Style.StartsWith("O") Then
            Me.BackColor = Color.FromArgb(235, 236, 240)
        ElseIf Style.StartsWith("ID") Then
            Me.BackColor = SystemColors.ControlLight
        ElseIf Style.StartsWith("Sil") Then
            Me.BackColor = SystemColors.ControlLightLight
        ElseIf Style.StartsWith("RIS") Then
            Me.BackColor = Color.FromArgb(252, 249, 252)
        Else
            Me.BackColor = SystemColors.ControlLightLight
        End If
        For Each ctrl As Control In controls
            If Style.StartsWith("O") Then
                ctrl.BackColor = Color.FromArgb(235, 236, 240)
            ElseIf Style.StartsWith("ID") Then
                ctrl.BackColor = SystemColors.ControlLight
            ElseIf Style.StartsWith("Sil") Then
                ctrl.BackColor = SystemColors.ControlLightLight
            ElseIf Style.StartsWith("RIS") Then
                ctrl.BackColor = SystemColors.ControlLightLight
            Else
                ctrl.BackColor = SystemColors.ControlLightLight
            End If
        Next
    End Sub

    Private Sub ButtonWithStyle10_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ButtonWithStyle1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ButtonWithStyle2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ButtonWithStyle3_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Segments_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The clicked item's index selects its text; the OnPropertyChanged binding then writes
            ' SegmentWanted before EndEdit commits.
            Me.TextBox5.Text = Me.ContextMenu1.MenuItems.Item(sender.index).Text
            Me.TextBox5.BackColor = SystemColors.Window
            BindingSource1.EndEdit()
        Catch ex As Exception
            MessageBox.Show("CandidateDetails " & ex.ToString)
        End Try
    End Sub

    Private Sub ButtonWithStyle4_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Positions_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same pattern as Segments_Click, for PositionWanted.
        Me.TextBox6.Text = Me.ContextMenu1.MenuItems.Item(sender.index).Text
        Me.TextBox6.BackColor = SystemColors.Window
        BindingSource1.EndEdit()
    End Sub

    Private Sub ButtonWithStyle7_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Type_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Same pattern for JobType; exceptions here are ignored.
            Me.TextBox9.Text = Me.ContextMenu1.MenuItems.Item(sender.index).Text
            Me.TextBox9.BackColor = SystemColors.Window
            BindingSource1.EndEdit()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Moving focus away makes the Checked binding push its value before EndEdit commits;
    ''' CheckBox5, 7, 8 and 9 are not wired here.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged, CheckBox2.CheckedChanged, CheckBox3.CheckedChanged, CheckBox4.CheckedChanged, CheckBox6.CheckedChanged
        GroupBox1.Focus()
        BindingSource1.EndEdit()
    End Sub

    Private Sub CheckBox5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        GroupBox1.Focus()
        BindingSource1.EndEdit()
        ' Unchecking does nothing further; checking looks up existing placements on the server
        ' before asking.
        If Me.CheckBox5.Checked Then
            Dim dtp As DataTable = dsdata.Tables("Placements")
            Dim dres As DialogResult
            Dim dt As DataTable = RRdata.DataServer.SQLQuery("Placements", _
              String.Format("SELECT PlacementId FROM Placements WHERE ContactId = '{0}'", drContact(0).ToString.Replace("'", "''")))
            If dt.Rows.Count > 0 Then
                dres = MessageBox.Show(drContact("DisplayName") + " is already in the Placements list - Add again ?", _
                 "Candidate Placed", MessageBoxButtons.YesNo)
            Else
                ' ask if an addition Placements entry is wanted
                dres = MessageBox.Show("Do you want to add this Candidate to the Placements list ?", _
                "Candidate Placed", MessageBoxButtons.YesNo)
            End If
            dt.Dispose()
            ' A Yes adds a local Placements row with a new key, the contact's names, the login
            ' name, today as placement date and now as registration time, then logs a journal
            ' entry.
            If dres <> DialogResult.No Then
                Dim newRow As DataRow = dtp.NewRow()
                newRow(0) = RSObjectModel.Application.Factory.GetStringKey()
                newRow("CandFirstName") = drContact("FirstName")
                newRow("CandLastName") = drContact("LastName")
                newRow("DisplayName") = drContact("DisplayName")
                newRow("ContactId") = drContact(0)
                newRow("Username") = RSObjectModel.Application.LoginName
                newRow("DatePlaced") = Date.Today
                newRow("RegDate") = Date.Now
                dtp.Rows.Add(newRow)
                Datasource.AddJournalEntry(RRdata.JournalEvent.Placement, CStr(newRow(0)), CStr(drContact("DisplayName")), "Not Known")
                RSObjectModel.Application.ShowStatus(Me, drContact("DisplayName") + " added to Placements list")
            End If
        End If
    End Sub

    Public Sub EndEdit()
        Try
            ' Before the first OnOpenContact there are no bindings to commit.
            If Not setUp Then Exit Sub
            ' Moving focus to the key box makes the edited control push its value before EndEdit.
            TextBox13.Focus()
            If Not BindingSource1 Is Nothing Then BindingSource1.EndEdit()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DateTimePicker2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Stores noon of the picked day, not the picker's time of day.
        BindingSource1.Current("DoB") = Me.DateTimePicker2.Value.Date.AddHours(12.0)
        BindingSource1.EndEdit()
        TextBox22.Text = Me.DateTimePicker2.Value.Date.ToString("dd MMM yyyy")
        Dim iage As Integer = 0
        ' Age is the difference in years, minus one if this year's birthday has not been
        ' reached. For example, born 10 Mar 1990 and checked on 1 Mar 2024 gives 34 - 1 = 33.
        iage = Date.Now.Year - Me.DateTimePicker2.Value.Year
        If Date.Today < Me.DateTimePicker2.Value.Date.AddYears(iage) Then iage -= 1
        TextBox15.Text = iage.ToString
    End Sub

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        ' Same noon rule as the DoB picker, for Availability.
        BindingSource1.Current("Availability") = Me.DateTimePicker1.Value.Date.AddHours(12.0)
        BindingSource1.EndEdit()
    End Sub

    Private Sub DateTimePicker4_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker4.ValueChanged
        ' Also runs when ParseSalary sets today's date on this picker.
        BindingSource1.Current("DateSalaryEntered") = Me.DateTimePicker4.Value.Date.AddHours(12.0)
        BindingSource1.EndEdit()
    End Sub

    Private Sub DateTimePicker3_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker3.ValueChanged
        ' Same noon rule, for StartDate.
        BindingSource1.Current("StartDate") = Me.DateTimePicker3.Value.Date.AddHours(12.0)
        BindingSource1.EndEdit()
    End Sub

    Private Sub Locations_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        TextBox8.Focus()
        BindingSource1.EndEdit()
        ContextMenu1.MenuItems.Clear()
        Dim dv As DataRowView
        Dim source As DataView = RRdata.menuSource.Locations()
        If Not String.IsNullOrEmpty(TextBox8.Text) Then
            ' Text of one or two characters is refused; longer text becomes a contains filter, and
            ' more than 20 matches are refused.
            If TextBox8.Text.Count < 3 Then
                MessageBox.Show("Put in 3 or more characters as a filter") : source.Dispose() : Exit Sub
            Else
                source.RowFilter = $"Location like '*{LikeText(TextBox8.Text)}*'"
                If source.Count > 20 Then MessageBox.Show("Too many locations - please refine the filter") : source.Dispose() : Exit Sub
            End If
            For Each dv In source
                ContextMenu1.MenuItems.Add(dv("Location").ToString, AddressOf Users6_Click)
            Next
            'Open Context Menu
            ContextMenu1.Show(TextBox8, New Point(10, 10))
            source.Dispose()
        Else
            ' collation=1 to the top
            If source.Table.Columns.Contains("Collation") Then
                source.RowFilter = "Collation=1"
                For Each dv In source
                    ContextMenu1.MenuItems.Add(dv("Location").ToString, AddressOf Users6_Click)
                Next
                source.RowFilter = ""
                For Each dv In source
                    If dv.Row.IsNull("Collation") Then
                        ContextMenu1.MenuItems.Add(dv("Location").ToString, AddressOf Users6_Click)
                    ElseIf dv("Collation") = 0 Then
                        ContextMenu1.MenuItems.Add(dv("Location").ToString, AddressOf Users6_Click)
                    End If
                Next
            Else
                For Each dv In source
                    ContextMenu1.MenuItems.Add(dv("Location").ToString, AddressOf Users6_Click)
                Next
            End If
            'Open Context Menu
            ContextMenu1.Show(TextBox8, New Point(10, 10))
            source.Dispose()
        End If
    End Sub

    Private Sub Users6_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If BindingSource1.Current Is Nothing Then Exit Sub
            Dim punctMark As String = ","
            'if control key pressed add to existing textbox value
            If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                If TextBox8.Text = "" Then punctMark = ""
                TextBox8.Text = TextBox8.Text + (punctMark + ContextMenu1.MenuItems(sender.index).Text)
            Else
                Me.TextBox8.Text = Me.ContextMenu1.MenuItems.Item(sender.index).Text
            End If
            BindingSource1.Current("LocationWanted") = TextBox8.Text
            BindingSource1.EndEdit()
            TextBox8.BackColor = SystemColors.Window
            ' Items stay in the menu but their handlers are removed, so another click does nothing
            ' until the menu is rebuilt.
            For Each m As MenuItem In ContextMenu1.MenuItems
                RemoveHandler m.Click, AddressOf Users6_Click
            Next
            ' SubLocation is bound OnPropertyChanged, so clearing the combo blanks that column
            ' before the second commit.
            ComboBox7.Text = ""
            BindingSource1.EndEdit()
        Catch ex As Exception
            MessageBox.Show("CandidateDetails " & ex.ToString)
        End Try
    End Sub

    Private Sub OnMandatoryField(ByVal table As String, ByVal field As String, ByVal Id As String)
        'make mandatory colours as per setting
        If dvContact(0).ToString = Id AndAlso table.Trim.ToLower = "candidates" Then
            Dim ctrl As GroupBox
            For Each ctrl In Me.Controls
                If ctrl.Name = "GroupBox2" Or ctrl.Name = "GroupBox3" Then
                    For Each child As Control In ctrl.Controls
                        If child.DataBindings.Count > 0 Then
                            ' Highlights a child of GroupBox2 or GroupBox3 when its first
                            ' binding's member equals the field name, ignoring case.
                            If child.DataBindings(0).BindingMemberInfo.BindingMember.ToLower = field.Trim.ToLower Then
                                child.BackColor = Color.LawnGreen
                                child.ForeColor = Color.Black
                            End If
                        End If
                    Next
                End If
            Next
        End If
    End Sub

    Private Sub ComboBox_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedValueChanged
        sender.BackColor = SystemColors.Window
        ' Uses contactId, the Id stored on the first open.
        CType(RSObjectModel.Application.ActiveDocument.Inspector, Contact2).PersonalPanel.ShowTreePanel(contactId)
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        GroupBox1.Focus()
        Try
            TextBox4.Focus()
            BindingSource1.EndEdit()
            Dim punctMark As String = ","
            Dim SelectCandidateSector As New SelectSector(CType(RSObjectModel.Application.Settings, Settings).ShowTeamSectors)
            If SelectCandidateSector.ShowDialog = DialogResult.OK Then
                'if control key pressed add to existing textbox value
                If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                    If TextBox4.Text = "" Then punctMark = ""
                    Dim tb As TextBox = TextBox4
                    tb.Text = tb.Text & punctMark & SelectCandidateSector.SelectedSector
                Else
                    Me.TextBox4.Text = SelectCandidateSector.SelectedSector
                End If
                Me.TextBox4.BackColor = SystemColors.Window
            End If
            SelectCandidateSector.Dispose()
            BindingSource1.EndEdit()
        Catch ex As Exception
            MessageBox.Show("CandidateDetails " & ex.ToString)
        End Try
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        GroupBox1.Focus()
        BindingSource1.EndEdit()
        Try
            ContextMenu1.MenuItems.Clear()
            ' Segments are listed for the contacts row's Sector, with item text from the view's
            ' second column; errors here are ignored.
            For Each dv As DataRowView In RRdata.menuSource.Segments(drContact("Sector").ToString)
                ContextMenu1.MenuItems.Add(dv(1).ToString, AddressOf Segments_Click)
            Next
            'Open Context Menu
            Me.ContextMenu1.Show(TextBox5, New Point(10, 10))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        GroupBox1.Focus()
        BindingSource1.EndEdit()
        Dim SelectJobPosition As New SelectJobTitle
        SelectJobPosition.SingleSelect()
        If SelectJobPosition.ShowDialog = DialogResult.OK Then
            ' Only the first title with a non-empty value is used.
            For Each kvp As KeyValuePair(Of String, String) In SelectJobPosition.SelectedTitles
                If Not String.IsNullOrEmpty(kvp.Value) Then
                    Me.TextBox6.Text = kvp.Value
                    BindingSource1.Current("PositionWanted") = TextBox6.Text
                    Exit For
                End If
            Next
        End If
        BindingSource1.EndEdit()
        SelectJobPosition.Dispose()
    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        GroupBox1.Focus()
        BindingSource1.EndEdit()
        Try
            'Clear MenuItem
            ContextMenu1.MenuItems.Clear()

            Dim typesView As DataView

            'pass table into Dataview
            typesView = New DataView(RSObjectModel.Application.CustomTables.Tables.Item("Types"))

            'create Filter
            typesView.RowFilter = "TypeIdentifier = 0"

            Dim dv As DataRowView
            For Each dv In typesView
                ContextMenu1.MenuItems.Add(dv(2).ToString, AddressOf Type_Click)
            Next

            Me.ContextMenu1.Show(TextBox9, New Point(10, 10))
        Catch ex As Exception
            MessageBox.Show("CandidateDetails " & ex.ToString)
        End Try
    End Sub

    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        Locations_Click(Me, Nothing)

    End Sub

    Private Sub LinkLabel6_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked
        GroupBox1.Focus()
        BindingSource1.EndEdit()
        ' The references dialog is keyed by the first column of the shown candidate row.
        With RSObjectModel.Application.Factory.GetContactRefs(dvContact(0))
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub LinkLabel7_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel7.LinkClicked
        GroupBox1.Focus()
        BindingSource1.EndEdit()
        Try
            ' Same key for the bank form; errors here are ignored.
            With RSObjectModel.Application.Factory.GetBankForm(dvContact(0))
                .ShowDialog()
                .Dispose()
            End With
        Catch
        End Try
    End Sub

    Private Sub LinkLabel8_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel8.LinkClicked
        TextBox19.Focus()
        BindingSource1.EndEdit()
        ContextMenu1.MenuItems.Clear()
        Dim dv As DataRowView
        Dim source As DataView = RRdata.menuSource.AvailStatus()
        ' Statuses are listed in ascending order; AvailType_Click writes the chosen one into the
        ' read-only box.
        source.Sort = "StatusValue ASC"
        For Each dv In source
            ContextMenu1.MenuItems.Add(dv("StatusValue").ToString, AddressOf AvailType_Click)
        Next
        'Open Context Menu
        ContextMenu1.Show(TextBox19, New Point(10, 10))
        source.Dispose()
    End Sub

    Private Sub AvailType_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        TextBox19.Text = ContextMenu1.MenuItems(sender.index).Text
        BindingSource1.EndEdit()
    End Sub

    Private Sub TextBox3_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox2.Leave, TextBox3.Leave, TextBox7.Leave, TextBox11.Leave, TextBox10.Leave, TextBox14.Leave, _
        TextBox18.Leave, TextBox12.Leave, TextBox1.Leave
        ' Commits only when the user changed the text, so tabbing through does not end an edit.
        If CType(sender, TextBox).Modified Then BindingSource1.EndEdit()
    End Sub

    Private Sub LinkLabel9_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel9.LinkClicked
        ' Uses the contactId stored on the first open and the contacts row's display name.
        Dim pf As New PreferredCompanies(contactId, drContact("DisplayName").ToString)
        pf.ShowDialog()
        pf.Dispose()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Clears the value in the row without EndEdit, so it is committed by the next EndEdit.
        BindingSource1.Current("Availability") = DBNull.Value
        TextBox17.Clear()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        BindingSource1.Current("AvailabilityStatus") = DBNull.Value
        TextBox19.Clear()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        ' Clears DoB in the row and blanks both the date and age boxes.
        BindingSource1.Current("DoB") = DBNull.Value
        TextBox22.Clear()
        TextBox15.Clear()
    End Sub
End Class
