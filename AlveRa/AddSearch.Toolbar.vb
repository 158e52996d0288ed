' Builds the individual criteria of a search from the toolbar and three combo boxes. Each toolbar
' button switches the form into a mode kept in currentType and fills ComboBox2 with fields,
' ComboBox1 with operators or distances, and ComboBox3 with values. CreateSearchItem then turns
' the current combo texts into a SearchItem2 and adds it to Controller.SearchItems. Each item is
' named from its field plus a per-field counter held in searchItemNames, and AddToSearchString and
' ListSearchItems are called after it is added. The grid's include checkboxes write back into
' those items and rebuild the search text in RichTextBox1.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native
Imports System.ComponentModel.Design
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.CheckBox
Imports Contact2020
Imports AlveRa.CVsDownloadController

Partial Public Class AddSearch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hides the toolbar entries that do not apply to searchObject.SearchFor. The two If blocks
    ''' after the Select run afterwards on purpose: Clients first gets menu items 2 and 4 disabled
    ''' by the shared case and then has them re-enabled. Vacancies shows CheckBox3, whose state
    ''' CreateSearchItem stores as IncludeClosedVacancies.
    ''' </summary>
    Private Sub SetToolBar()
        Select Case searchObject.SearchFor
            Case "Clients", "Companies", "Vacancies"
                ToolStripButton5.Visible = False
                ToolStripButton6.Visible = False
                ' The primary-skills button is shown for these entities only when the
                ' EnablePrimarySkills setting is on. For Candidates it is only ever hidden here,
                ' never made visible.
                If CType(RSObjectModel.Application.Settings, Settings).EnablePrimarySkills Then
                    ToolStripButton10.Visible = True
                Else
                    ToolStripButton10.Visible = False
                End If
                ToolStripMenuItem4.Enabled = False
                ToolStripButton7.Visible = False
                ToolStripMenuItem2.Enabled = False

            Case "Candidates"
                If CType(RSObjectModel.Application.Settings, Settings).EnablePrimarySkills = False Then
                    ToolStripButton10.Visible = False
                End If
                CheckBox2.Visible = True

        End Select

        If searchObject.SearchFor = "Clients" Then
            ToolStripMenuItem2.Enabled = True
            ToolStripMenuItem4.Enabled = True
        End If
        If searchObject.SearchFor = "Vacancies" Then
            CheckBox3.Visible = True
            ToolStripMenuItem3.Enabled = False
            AllHotListsToolStripMenuItem.Enabled = False

        End If
    End Sub



    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As RSObjectModel.StringArgs)

    End Sub
    Private Sub Style(ByVal Style As String)
    End Sub
    ''' <summary>
    ''' Rebuilds the per-field counters from the items already in this search, so new names continue
    ''' after the highest index in use. For example, existing items Town1 and Town3 leave the Town
    ''' counter at 3, and the next Town item becomes Town4. Every matching item's name is also added
    ''' to ComboBox5.
    ''' </summary>
    Private Sub ReBuildNameList()

        Dim x As SearchItem2
        For Each x In Controller.SearchItems
            If x.SearchId = searchObject.SearchId Then
                If Not searchItemNames.Contains(x.SearchField) Then
                    searchItemNames.Add(x.SearchField, x.Index)
                ElseIf x.Index > searchItemNames.Item(x.SearchField) Then
                    searchItemNames.Item(x.SearchField) = x.Index
                End If
                ComboBox5.Items.Add(x.Name)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checkbox edits in the grid normally stay pending until the cell loses focus. Committing at
    ''' once lets the bound row hold the new tick before it is copied into the items.
    ''' </summary>
    Private Sub DataGridView1_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles DataGridView1.CurrentCellDirtyStateChanged
        If DataGridView1.CurrentCell.ValueType Is GetType(Boolean) Then
            DataGridView1.CommitEdit(DataGridViewDataErrorContexts.RowDeletion)
            DataGridView1.EndEdit()
            DataGridView1.ClearSelection()
            ' Copies each row's IncludeInSearch flag into the SearchItem2 stored in the same row.
            ' The search text is then rebuilt from only the included items of this search, in
            ' Controller.SearchItems order.
            For Each x As DataRowView In BindingSource1
                CType(x.Item("SearchItem"), SearchItem2).IncludeInSearch = CBool(x.Item("IncludeInSearch"))
            Next
            RichTextBox1.Clear()
            For Each x As SearchItem2 In Controller.SearchItems
                If x.SearchId = searchObject.SearchId And x.IncludeInSearch Then
                    AddToSearchString(x.Name)
                End If
            Next
            HighlightLogicals()
        End If
    End Sub
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        ClearChecks()
        ToolStripButton1.Checked = True
        GroupBox5.Enabled = True
        ComboBox3.Enabled = True
        ' Settings rows with Id 167 turn the proximity button into a country picker. Each row's
        ' StrValue1 becomes a menu caption and StrValue2 becomes the tag read by CountrySelection.
        ' The method then returns early, and the mode is set by the menu handler instead.
        Dim rows() As DataRow = RRdata.dtSettings.Select("Id=167")
        If rows.Length > 0 Then
            Dim cms As New ContextMenu()
            For Each r As DataRow In rows
                cms.MenuItems.Add(r("StrValue1").ToString, AddressOf CountrySelection).Tag = r("StrValue2").ToString
            Next
            cms.Show(ToolStrip1, New Point(10, 10))
            Exit Sub
        End If

        ' This is the fallback when no country rows exist, and it only resets the combos when the
        ' mode actually changes. proximityFactor is assigned only when the configured country does
        ' not start with "UK"; otherwise it keeps its current value. The radius is reset to 30 in
        ' every case.
        If currentType <> "Proximity" Then
            ComboBox2.Text = "Proximity"
            ComboBox3.Text = ""
            currentType = "Proximity"
            ComboBox1.Items.Clear()
            For Each ds In distance
                Dim d As String = ds
                ComboBox1.Items.Add(d)
            Next
            Label5.Text = CType(RSObjectModel.Application.Settings, Settings).ProximityCountry
            Label4.Text = "Miles Radius"
            If Not Label5.Text.StartsWith("UK") Then
                Label4.Text = "Kilometres Radius"
                proximityFactor = 0.62D
            End If

        End If
        ComboBox1.Text = "30"
    End Sub
    ''' <summary>
    ''' Handles a country menu choice. currentType and ComboBox2.Text become "Proximity-" plus the
    ''' tag, which still starts with "Prox", so CreateSearchItem applies the distance conversion and
    ''' the postcode trimming. The lower-cased tag picks the unit label, proximityFactor and
    ''' geoTable. Any country other than uk, us, usa or germany gets kilometres and an empty
    ''' geoTable.
    ''' </summary>
    Private Sub CountrySelection(ByVal sender As Object, ByVal e As System.EventArgs)
        ComboBox2.Text = "Proximity-" + sender.tag
        ComboBox3.Text = ""
        currentType = ComboBox2.Text
        ComboBox1.Items.Clear()
        For Each ds In distance
            Dim d As String = ds
            ComboBox1.Items.Add(d)
        Next
        Select Case sender.tag.ToString.ToLower
            Case "uk"
                Label4.Text = "Miles Radius"
                proximityFactor = 1
                geoTable = "GeoPostcodes"
            Case "us", "usa"
                Label4.Text = "Miles Radius"
                proximityFactor = 1
                geoTable = "GeoPostcodesUS"
            Case "germany"
                Label4.Text = "Kilometres Radius"
                proximityFactor = 0.62D
                geoTable = "GeoPostcodesD"
            Case Else
                Label4.Text = "Kilometres Radius"
                proximityFactor = 0.62D
                geoTable = ""
        End Select
        ComboBox1.Text = "30"
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        ClearChecks()
        ToolStripButton2.Checked = True
        AddOperators()
        ' The field list is refilled only on a mode change. Clients and Candidates share the
        ' Contacts field list. The field drop-down is opened afterwards in every case, so the user
        ' can pick a field straight away.
        If currentType <> "Properties" Then
            currentType = "Properties"
            ComboBox2.Text = ""
            ComboBox2.Items.Clear()
            If searchObject.SearchFor = "Clients" Or searchObject.SearchFor = "Candidates" Then
                SetItemsList(Contacts)

            ElseIf searchObject.SearchFor = "Companies" Then
                SetItemsList(Companies)
            ElseIf searchObject.SearchFor = "Vacancies" Then
                SetItemsList(Vacancies)
            End If
            GroupBox5.Enabled = True
            Label6.Visible = False
            ComboBox4.Visible = False
            ComboBox3.Enabled = True
        End If
        ComboBox2.DroppedDown = True
    End Sub

    Private Sub ToolStripButton8_Click(sender As Object, e As EventArgs) Handles ToolStripButton8.Click
        ClearChecks()
        ToolStripButton8.Checked = True
        AddOperators()
        If currentType <> "Compliance" Then
            currentType = "Compliance"
            ComboBox2.Text = ""
            ComboBox2.Items.Clear()
            If searchObject.SearchFor = "Clients" Or searchObject.SearchFor = "Candidates" Then
                SetComplianceSelection(2)

            ElseIf searchObject.SearchFor = "Companies" Then
                SetComplianceSelection(3)
            ElseIf searchObject.SearchFor = "Vacancies" Then
                SetComplianceSelection(4)
            End If
            GroupBox5.Enabled = True
            Label6.Visible = False
            ComboBox4.Visible = False
            ComboBox3.Enabled = True
        End If
        ComboBox2.DroppedDown = True
    End Sub
    ''' <summary>
    ''' Fills ComboBox2 with the ReportHeaderText of the Profiles rows whose Entity equals the given
    ''' code, sorted by that text. The callers pass 2 for Clients and Candidates, 3 for Companies
    ''' and 4 for Vacancies. The only values offered are "1" and "0", compared with Equals.
    ''' </summary>
    Private Sub SetComplianceSelection(ByVal entity As Integer)

        Dim vwCompliance As New DataView(CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Profiles"))
        vwCompliance.Sort = "ReportHeaderText ASC"
        vwCompliance.RowFilter = String.Format("Entity = {0}", entity.ToString)
        For Each r As DataRowView In vwCompliance
            ComboBox2.Items.Add(r.Item("ReportHeaderText").ToString)
        Next
        vwCompliance.Dispose()
        ComboBox1.Text = "Equals"
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add("1")
        ComboBox3.Items.Add("0")
    End Sub
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        ClearChecks()
        ToolStripButton3.Checked = True
        ' Opens the skill picker in mode 0 and does nothing more if it is cancelled. Each selected
        ' skill is put into ComboBox3 and Button3 is clicked through code. Button3 calls
        ' CreateSearchItem, so one search item is added per chosen skill, all sharing the KeySkill
        ' field.
        Dim x As New SelectSkills(0)
        If x.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            x.Dispose()
            Exit Sub
        End If
        selectedType = 0
        If currentType <> "KeySkills" Then
            currentType = "KeySkills"
            ComboBox2.Items.Clear()
            GroupBox5.Enabled = True
            ComboBox2.Text = "KeySkill"
            ComboBox1.Text = "Equals"
            ComboBox1.Items.Clear()
            ' Label6 and ComboBox4 are shown only for the skill modes. ComboBox4's text becomes
            ' the item's HitsCount.
            Label6.Visible = True
            ComboBox4.Visible = True
            ComboBox3.Enabled = True
        End If
        For Each k As KeyValuePair(Of String, String) In x.SelectedSkills
            ComboBox3.Text = k.Value
            Button3.PerformClick()
        Next
        x.Dispose()
    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        ClearChecks()
        ToolStripButton4.Checked = True
        GroupBox5.Enabled = True
        selectedType = 0
        If currentType <> "Segments" Then
            ComboBox2.Items.Clear()
            currentType = "Segments"
            ComboBox2.Text = "Segment"
            ComboBox1.Text = "Equals"
            ComboBox1.Items.Clear()
            ComboBox4.Visible = False
            Label6.Visible = False
            ' PutInSegments is called only when entering the Segments mode. Returning to this mode
            ' reuses what ComboBox3 already holds.
            PutInSegments()
            ComboBox3.Enabled = True
        End If
        ComboBox3.DroppedDown = True
    End Sub

    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
        ClearChecks()
        ToolStripButton5.Checked = True
        AddOperators()
        selectedType = 0
        If currentType <> "JobRelated" Then
            GroupBox5.Enabled = True
            currentType = "JobRelated"
            ComboBox2.Items.Clear()
            ComboBox2.Text = "JobRelated"
            ' Candidate job-related fields reuse SetItemsList. Because Candidates is not the
            ' Companies or Vacancies array, the column checks in its final branch apply to it.
            SetItemsList(Candidates)
            ComboBox4.Visible = False
            Label6.Visible = False
            ComboBox3.Enabled = True
        End If
        ComboBox2.DroppedDown = True
    End Sub
    Private Sub ToolStripButton6_Click(sender As Object, e As EventArgs) Handles ToolStripButton6.Click
        ClearChecks()
        ToolStripButton6.Checked = True
        If currentType <> "Salary" Then
            GroupBox5.Enabled = True
            currentType = "Salary"
            ComboBox2.Text = "Salary Wanted"
            ComboBox1.Items.Clear()
            ComboBox2.Items.Clear()
            ComboBox3.Items.Clear()
            ComboBox4.Visible = False
            Label6.Visible = False
            For Each s In Salary
                ComboBox3.Items.Add(s)
            Next
            ' The operator shown here is only display text. CreateSearchItem replaces it with "<="
            ' and renames the field to SalaryWanted.
            ComboBox1.Text = "Less than Or Equal To"
            ComboBox3.Enabled = True

        End If
        ComboBox3.DroppedDown = True
    End Sub

    Private Sub ToolStripButton10_Click(sender As Object, e As EventArgs) Handles ToolStripButton10.Click
        ClearChecks()
        ToolStripButton10.Checked = True
        ' Works the same way as the key-skills button, but opens the picker in mode 1 and uses the
        ' PrimarySkill field.
        Dim x As New SelectSkills(1)
        If x.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            x.Dispose()
            Exit Sub
        End If
        selectedType = 0
        If currentType <> "PrimarySkills" Then
            currentType = "PrimarySkills"
            ComboBox2.Items.Clear()
            GroupBox5.Enabled = True
            ComboBox2.Text = "PrimarySkill"
            ComboBox1.Text = "Equals"
            ComboBox1.Items.Clear()
            ComboBox4.Visible = True
            Label6.Visible = True
            ComboBox3.Enabled = True
        End If
        For Each k As KeyValuePair(Of String, String) In x.SelectedSkills
            ComboBox3.Text = k.Value
            Button3.PerformClick()
        Next
        x.Dispose()

    End Sub
    Private Sub AddOperators()
        ComboBox1.Items.Clear()
        For Each Op In ops
            ComboBox1.Items.Add(Op)
        Next
        ComboBox1.Text = "StartsWith"
    End Sub
    ''' <summary>
    ''' Unchecks the toolbar buttons so that only the button just pressed shows as checked. The
    ''' exact-type test skips separators and drop-down items. It also resets the two labels that the
    ''' proximity modes relabel.
    ''' </summary>
    Private Sub ClearChecks()
        For Each x In ToolStrip1.Items
            If x.GetType Is GetType(ToolStripButton) Then
                x.Checked = False
            End If
        Next
        Label4.Text = "Compare Using"
        Label5.Text = "With Value Of"
    End Sub

    Private Sub ToolStripButton7_Click(sender As Object, e As EventArgs) Handles ToolStripButton7.Click
        Dim x As New CVSearchString
        If x.ShowDialog = Windows.Forms.DialogResult.OK Then
            ClearChecks()
            ' An empty CV search string closes the dialog without adding anything. The item is
            ' built here directly rather than through CreateSearchItem, using fixed type and field
            ' values.
            If x.SearchString = "" Then x.Dispose() : Exit Sub
            Dim y As SearchItem2 = New SearchItem2
            y.SearchItemId = RSObjectModel.Application.Factory.GetStringKey
            y.SearchId = searchObject.SearchId
            y.SearchType = "CVs"
            y.SearchField = "CVSearch"
            y.SearchString = x.SearchString
            y.Oper = ""
            y.HitsCount = 0
            y.StringValue = ""
            Dim c As String = ""

            Dim p As New StringParser
            ' Collects the search terms into StringValue as a comma-terminated list and drops the
            ' logical keywords. For example, tokens java, and, python produce "java,python,". Only
            ' the single token after a keyword is taken in its place. The loop stops at the first
            ' null or empty token.
            If p.ParseString(y.SearchString) Then
                While Not c Is Nothing
                    c = p.GetNextToken
                    If String.IsNullOrEmpty(c) Then Exit While
                    If c.ToLower = "and" Or c.ToLower = "or" Or c.ToLower = "not" Then
                        c = p.GetNextToken

                    End If
                    If String.IsNullOrEmpty(c) Then Exit While
                    y.StringValue &= c & ","

                End While
            End If
            p = Nothing
            ' Uses the same per-field numbering as CreateSearchItem, so successive CV searches are
            ' named CVSearch1, CVSearch2 and so on.
            If Not searchItemNames.Contains(y.SearchField) Then
                searchItemNames.Add(y.SearchField, 0)
            End If
            searchItemNames.Item(y.SearchField) += 1
            y.Index = CInt(searchItemNames.Item(y.SearchField))
            y.Name = y.SearchField + y.Index.ToString
            Controller.SearchItems.Add(y)
            AddToSearchString(y.Name)
            ListSearchItems()
        End If
        x.Dispose()
    End Sub

    ''' <summary>
    ''' Pressing Enter with a non-empty value adds a criterion. Picking a value from the list adds
    ''' one through SelectedValueChanged, without needing Button3.
    ''' </summary>
    Private Sub ComboBox3_KeyUp(sender As Object, e As KeyEventArgs) Handles ComboBox3.KeyUp
        If e.KeyCode = Keys.Enter Then
            If ComboBox3.Text <> "" Then
                CreateSearchItem()
            End If
        End If
    End Sub
    Private Sub ComboBox3_SelectedValueChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedValueChanged
        CreateSearchItem()
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Button3 is also clicked from code by the skill buttons. The Enabled check keeps it from
        ' adding an item while the value box is disabled.
        If ComboBox3.Enabled Then
            CreateSearchItem()
        End If
    End Sub
    ''' <summary>
    ''' Turns the current texts of ComboBox2 (field), ComboBox1 (operator or distance) and ComboBox3
    ''' (value) into a new SearchItem2 for this search. Date values are validated before anything is
    ''' built. A few field names are then mapped to their stored names and fixed operators. Finally
    ''' the item is numbered, added to Controller.SearchItems and to the search text, and the grid
    ''' is scrolled to its last row.
    ''' </summary>
    Private Sub CreateSearchItem()
        Dim y As SearchItem2 = New SearchItem2
        Dim d As Date
        ' selectedType 3 marks a date field; an unparsable date shows a message and no item is
        ' created. Types 1 and 2 mark numeric fields, and 0 and 3 mark non-numeric ones.
        If selectedType = 3 Then
            If Not Date.TryParse(ComboBox3.Text, d) Then
                GroupBox1.Focus()
                MessageBox.Show("The Date Is Not valid - please correct")
                Exit Sub
            End If
        End If
        y.SearchItemId = RSObjectModel.Application.Factory.GetStringKey
        y.SearchId = searchObject.SearchId
        y.SearchType = currentType
        y.SearchField = ComboBox2.Text
        y.Oper = ComboBox1.Text
        y.HitsCount = ComboBox4.Text.Trim
        y.StringValue = ComboBox3.Text.Trim
        y.IncludeClosedVacancies = CheckBox3.Checked

        Select Case selectedType
            Case 0
                y.IsNumeric = False
            Case 1
                y.IsNumeric = True
            Case 2
                y.IsNumeric = True
            Case 3
                y.IsNumeric = False
        End Select
        If y.SearchType.ToLower = "calllogs" Then
            y.HitsCount = callLogsTag
        End If
        ' In proximity modes the operator box holds the radius. A kilometre radius is converted
        ' with the 0.62 factor, so 30 becomes 18.60.
        If y.SearchField.StartsWith("Prox") And proximityFactor <> 1.0 Then
            y.Oper = (CDec(y.Oper) * proximityFactor).ToString
        End If
        ' Only the part of the value before the first space is kept, upper-cased, and it is
        ' written back to the box. For example, "sw1a 1aa" becomes "SW1A".
        If y.SearchField.StartsWith("Prox") And Not String.IsNullOrEmpty(y.StringValue) Then
            Dim parts() As String = y.StringValue.ToUpper.Split(CType(" ", Char))
            y.StringValue = parts(0)
            ComboBox3.Text = y.StringValue
        End If
        If y.SearchField = "Clearance" Then
            ' Looks up the certificate whose second column equals the typed value and stores that
            ' row's first column as CertificateId. Without a match, CertificateId is not set.
            For Each r As DataRow In CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Certificates").Rows
                If r.Item(1) = y.StringValue Then
                    y.CertificateId = r.Item(0)
                    Exit For
                End If
            Next
        End If
        If ComboBox2.Text = "Sector" Then
            Controller.SelectedSector = ComboBox3.Text
        End If

        ' These renames change only SearchField and Oper. SearchString below is still built from
        ' the displayed combo texts.
        If y.SearchField = "Salary Wanted" Then
            y.Oper = "<="
            y.SearchField = "SalaryWanted"
        End If
        If y.SearchField = "TempAvailability" Then
            y.Oper = "="
            y.SearchField = "Available"
        End If
        If y.SearchField = "TempsUnknown" Then
            y.Oper = "="
            y.SearchField = "Available"
        End If
        If y.SearchField = "VacancyJobType" Then
            y.Oper = "StartsWith"
            y.SearchField = "PermanentJob"
        End If
        ' Counters are kept per final field name, after the renames. For example, the first Salary
        ' Wanted item is named SalaryWanted1 and the second SalaryWanted2.
        If Not searchItemNames.Contains(y.SearchField) Then
            searchItemNames.Add(y.SearchField, 0)
        End If
        searchItemNames.Item(y.SearchField) += 1
        y.Index = CInt(searchItemNames.Item(y.SearchField))
        y.Name = y.SearchField + y.Index.ToString
        y.SearchObject = searchObject
        y.SearchString = ComboBox2.Text + " " + ComboBox1.Text + " " + ComboBox3.Text
        Controller.SearchItems.Add(y)
        AddToSearchString(y.Name)
        ListSearchItems()
        DataGridView1.ClearSelection()
        Dim rc As Integer = DataGridView1.Rows.Count - 1
        DataGridView1.FirstDisplayedScrollingRowIndex = rc
    End Sub

    Private Sub RadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged, RadioButton6.CheckedChanged, RadioButton5.CheckedChanged
        ' Stores the chosen radio button's caption with one space on each side, ready to be placed
        ' between two item names.
        defaultOperator = " " + sender.text + " "
    End Sub
    ''' <summary>
    ''' Sorts the passed array in place, so the shared field array stays sorted for later calls. It
    ''' fills ComboBox2 and then removes fields whose columns do not exist in the loaded tables. The
    ''' branch is chosen by array identity with Is, which works because callers pass the shared
    ''' arrays themselves.
    ''' </summary>
    Private Sub SetItemsList(ByRef items() As String)
        Array.Sort(items)
        ComboBox2.Items.Clear()
        For Each n As String In items
            ComboBox2.Items.Add(n)
        Next
        If items Is Companies Then
            If Not dsData.Tables("Companies").Columns.Contains("StarRating") Then
                ComboBox2.Items.Remove("StarRating")
            End If
            If Not dsData.Tables("Companies").Columns.Contains("RedFlag") Then
                ComboBox2.Items.Remove("RedFlag")
            End If
            If Not dsData.Tables("Companies").Columns.Contains("Country") Then
                ComboBox2.Items.Remove("Country")
            End If
            If Not dsData.Tables("Companies").Columns.Contains("Sublocation") Then
                ComboBox2.Items.Remove("Sublocation")
            End If
            If Not dsData.Tables("Companies").Columns.Contains("Embargoed") Then
                ComboBox2.Items.Remove("Embargoed")
            End If
        ElseIf items Is Vacancies Then
            If Not dsData.Tables("Vacancies").Columns.Contains("Sublocation") Then
                ComboBox2.Items.Remove("Sublocation")
            End If
            If Not dsData.Tables("Vacancies").Columns.Contains("PositionRU") Then
                ComboBox2.Items.Remove("PositionRU")
            End If
            If Not dsData.Tables("Vacancies").Columns.Contains("DateClosed") Then
                ComboBox2.Items.Remove("DateClosed")
            End If
        Else
            If Not CType(RSObjectModel.Application.CustomTables, DataSet).Tables.Contains("Disciplines") Then
                ComboBox2.Items.Remove("Discipline")
            End If
            If Not dsData.Tables("Contacts").Columns.Contains("ExperienceInYears") Then
                ComboBox2.Items.Remove("ExperienceInYears")
            End If
            If Not dsData.Tables("Contacts").Columns.Contains("Embargoed") Then
                ComboBox2.Items.Remove("Embargoed")
            End If
            If Not dsData.Tables("Contacts").Columns.Contains("Sublocation") Then
                ComboBox2.Items.Remove("Sublocation")
            End If
            ' A missing CompanyStartDate column also removes StartYear and IsMaleGender from the
            ' list.
            If Not dsData.Tables("Contacts").Columns.Contains("CompanyStartDate") Then
                ComboBox2.Items.Remove("CompanyStartDate")
                ComboBox2.Items.Remove("StartYear")
                ComboBox2.Items.Remove("IsMaleGender")
            End If
            If Not dsData.Tables("Contacts").Columns.Contains("IsHomeAddress") Then
                ComboBox2.Items.Remove("IsHomeAddress")
            End If
            If Not dsData.Tables("Contacts").Columns.Contains("StarRating") Then
                ComboBox2.Items.Remove("StarRating")
            End If
            If Not dsData.Tables("Candidates").Columns.Contains("CanWorkAbroad") Then
                ComboBox2.Items.Remove("CanWorkAbroad")
            End If
            If Not dsData.Tables("Candidates").Columns.Contains("AvailabilityStatus") Then
                ComboBox2.Items.Remove("AvailabilityStatus")
            End If
            If Not dsData.Tables("Candidates").Columns.Contains("Negotiable") Then
                ComboBox2.Items.Remove("Negotiable")
            End If
            If Not dsData.Tables("Candidates").Columns.Contains("SalaryWanted2") Then
                ComboBox2.Items.Remove("SalaryWanted2")
            End If
            If Not dsData.Tables("Contacts").Columns.Contains("DateCVAdded") Then
                ComboBox2.Items.Remove("DateCVAdded")
            End If
            ' DateLastCalled is offered only when the CallStatus column exists.
            If Not dsData.Tables("Contacts").Columns.Contains("CallStatus") Then
                ComboBox2.Items.Remove("CallStatus")
                ComboBox2.Items.Remove("DateLastCalled")
            End If
            If Not dsData.Tables("Contacts").Columns.Contains("LinkedInConnected") Then
                ComboBox2.Items.Remove("LinkedInConnected")
            End If
            If Not dsData.Tables("Contacts").Columns.Contains("RelocationStatus") Then
                ComboBox2.Items.Remove("RelocationStatus")
            End If
            If Not dsData.Tables("Contacts").Columns.Contains("GDPRStatus") Then
                ComboBox2.Items.Remove("GDPRStatus")
            End If
            If Not dsData.Tables("Contacts").Columns.Contains("Gender") Then
                ComboBox2.Items.Remove("Gender")
            End If


        End If
    End Sub
End Class
