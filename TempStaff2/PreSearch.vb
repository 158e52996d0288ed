' Lets a user set search criteria for operatives, run the search, collect results in a grid and
' act on the selected rows. A PreSearchObj held in SearchParams is bound through BindingSource2 to
' the input controls, so typed values, dialog picks and dragged-in clients all end up in one
' object. Button1 hands that object to a ComposePreSearch, which returns a DataTable shown through
' BindingSource1. Dropping a contact with Descriptor 1 sets the client and postcode, while
' Descriptor 2 adds an operative to the results. Selected rows feed a text dialog, an email tab, a
' contact view or a new Contract, and the Contract needs a client to have been dropped first.
Imports System.Text

Public Class PreSearch
    Private Controller1 As Controller
    ''' <summary>
    ''' Created on the first search and reused, with Clear called before each later search.
    ''' </summary>
    Private searcher As ComposePreSearch
    ''' <summary>
    ''' Holds the Contract built by GetBooking; it is Nothing if building it failed.
    ''' </summary>
    Private newBooking As Contract
    ''' <summary>
    ''' Set only when a contact with Descriptor 1 is dropped; Button11 refuses to book while it is
    ''' empty.
    ''' </summary>
    Private clientId As String
    ''' <summary>
    ''' The one criteria object that the controls, the dialogs and the drop handlers all write to;
    ''' Button9 clears it in place rather than replacing it, so the bindings stay attached.
    ''' </summary>
    Private SearchParams As PreSearchObj

    ''' <summary>
    ''' SearchParams is created here, before Load runs, because Load binds the controls to it.
    ''' </summary>
    Public Sub New(ctrl As Controller)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Controller1 = ctrl
        SearchParams = New PreSearchObj
    End Sub

    Private Sub PreSearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Fills the three sector lists from the Sectors table in alphabetical order; CurrentRows
        ' leaves out rows marked as deleted.
        Dim dv As New DataView(RsObjectModel.Application.CustomTables.Tables("Sectors"))
        dv.RowStateFilter = DataViewRowState.CurrentRows
        dv.Sort = "Sector ASC"
        For Each drv As DataRowView In dv
            ComboBox3.Items.Add(drv("Sector").ToString)
            ComboBox4.Items.Add(drv("Sector").ToString)
            ComboBox5.Items.Add(drv("Sector").ToString)
        Next
        dv.Dispose()
        ' The data source is set before Bindings adds the control bindings, so each binding finds
        ' the PreSearchObj properties it names.
        BindingSource2.DataSource = SearchParams
        Bindings()
        GridSetup()
        ' When SectorSelection is off, the sector lists and the job title box are disabled, and
        ' GetBooking then takes its description and skills from the skill boxes instead.
        If Controller1.SectorSelection = False Then
            ComboBox3.Enabled = False
            ComboBox4.Enabled = False
            ComboBox5.Enabled = False
            TextBox5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Binds each control two-way to a PreSearchObj property by name; each property name must exist
    ''' on PreSearchObj or the binding fails.
    ''' </summary>
    Private Sub Bindings()
        DateTimePicker1.DataBindings.Add(New Binding("Value", BindingSource2, "AssignmentDate"))
        TextBox5.DataBindings.Add(New Binding("Text", BindingSource2, "JobTitle"))
        ComboBox3.DataBindings.Add(New Binding("Text", BindingSource2, "Sector1"))
        ComboBox4.DataBindings.Add(New Binding("Text", BindingSource2, "Sector2"))
        ComboBox5.DataBindings.Add(New Binding("Text", BindingSource2, "Sector3"))
        TextBox1.DataBindings.Add(New Binding("Text", BindingSource2, "PrimarySkill"))
        TextBox2.DataBindings.Add(New Binding("Text", BindingSource2, "KeySkill1"))
        TextBox3.DataBindings.Add(New Binding("Text", BindingSource2, "KeySkill2"))
        TextBox4.DataBindings.Add(New Binding("Text", BindingSource2, "Postcode"))
        ComboBox2.DataBindings.Add(New Binding("Text", BindingSource2, "Radius"))
        ComboBox1.DataBindings.Add(New Binding("Text", BindingSource2, "Status"))
        CheckBox1.DataBindings.Add(New Binding("Checked", BindingSource2, "Available"))
        CheckBox2.DataBindings.Add(New Binding("Checked", BindingSource2, "AvailUnknown"))
    End Sub
    ''' <summary>
    ''' AllowDrop lets contacts be dragged onto the results, and MultiSelect lets several operatives
    ''' be sent one text or email.
    ''' </summary>
    Private Sub GridSetup()
        With DataGridView1
            .AllowDrop = True
            .BackgroundColor = Color.FromArgb(237, 237, 237)
            .ReadOnly = False
            .EnableHeadersVisualStyles = False
            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .RowHeadersVisible = True
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .BackgroundColor = Color.WhiteSmoke
            .RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            ' Turn off ability to add or delete rows
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .GridColor = Color.FromArgb(208, 194, 159)
            .MultiSelect = True
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText

        End With

    End Sub
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim oJobTitles As Object = RsObjectModel.Application.Factory.GetJobTitles()
        Try
            ' A cancelled dialog leaves the job title unchanged.
            If CType(oJobTitles.ShowDialog(), DialogResult) = DialogResult.Cancel Then Exit Sub
            ' Only the first selected title is used, because the loop exits after one pass; it is
            ' written both to the box and straight to SearchParams.
            For Each kvpair As KeyValuePair(Of String, String) In oJobTitles.SelectedTitles
                TextBox5.Text = kvpair.Value
                SearchParams.JobTitle = kvpair.Value
                Exit For
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            If Not oJobTitles Is Nothing Then oJobTitles = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Here GetSkillSelector gets 1, while the two key-skill buttons pass 0.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Primary Skill
        Dim os As Object = RsObjectModel.Application.Factory.GetSkillSelector(1)
        Dim dr As DialogResult

        Try
            dr = os.ShowDialog()
            ' An empty selection exits before the cancel check, so either one leaves the primary
            ' skill unchanged.
            If os.SelectedSkills.Count = 0 Then Exit Sub
            If dr = DialogResult.Cancel Then Exit Sub
            For Each kvpair As KeyValuePair(Of String, String) In os.SelectedSkills
                TextBox1.Text = kvpair.Value
                SearchParams.PrimarySkill = kvpair.Value
                Exit For
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            If Not os Is Nothing Then os = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as Button2, but the first chosen skill goes to KeySkill1.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim os As Object = RsObjectModel.Application.Factory.GetSkillSelector(0)
        Dim dr As DialogResult

        Try
            dr = os.ShowDialog()
            If os.SelectedSkills.Count = 0 Then Exit Sub
            If dr = DialogResult.Cancel Then Exit Sub
            For Each kvpair As KeyValuePair(Of String, String) In os.SelectedSkills
                TextBox2.Text = kvpair.Value
                SearchParams.KeySkill1 = kvpair.Value
                Exit For
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            If Not os Is Nothing Then os = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Same flow again, writing the first chosen skill to KeySkill2.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim os As Object = RsObjectModel.Application.Factory.GetSkillSelector(0)
        Dim dr As DialogResult

        Try
            dr = os.ShowDialog()
            If os.SelectedSkills.Count = 0 Then Exit Sub
            If dr = DialogResult.Cancel Then Exit Sub
            For Each kvpair As KeyValuePair(Of String, String) In os.SelectedSkills
                TextBox3.Text = kvpair.Value
                SearchParams.KeySkill2 = kvpair.Value
                Exit For
            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            If Not os Is Nothing Then os = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Clears only the postcode box; clientId and the client name box keep the values from the last
    ''' drop.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        TextBox4.Text = ""
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim oSearch As String

        ' The ComposePreSearch is built with the controller once and then kept for later searches.
        If searcher Is Nothing Then searcher = New ComposePreSearch(Controller1)
        searcher.Clear()
        Label15.Text = ""
        oSearch = searcher.CreateSearchString(SearchParams)

        ' When PerformSearch returns Nothing, the grid and its count keep the previous results,
        ' but Label15 has already been blanked.
        Dim oTable As DataTable = searcher.PerformSearch(oSearch)
        If Not oTable Is Nothing Then
            ShowInGrid(oTable)
        End If
    End Sub
    ''' <summary>
    ''' Binds a result table to the grid and shows only the DisplayName, City, MobileTel and Email
    ''' columns; the table must contain all four, and the drop handler's Contacts rows do.
    ''' </summary>
    Private Sub ShowInGrid(ByRef dt As DataTable)
        BindingSource1.DataSource = dt
        ' Mono's grid makes all its columns again when its window is made, so the window is made
        ' first.
        Dim gridWindow As IntPtr = DataGridView1.Handle
        DataGridView1.DataSource = BindingSource1
        ' Every column is hidden first, so any other columns the table carries, ContactId among
        ' them, stay in BindingSource1 for the row actions without being shown.
        For Each col As DataGridViewColumn In DataGridView1.Columns
            col.Visible = False
        Next
        With DataGridView1
            .Columns("DisplayName").Visible = True
            .Columns("City").Visible = True
            .Columns("MobileTel").Visible = True
            .Columns("Email").Visible = True
            Label15.Text = .Rows.Count.ToString & " Operatives"
            ' Mono's grid fills its width again only on a layout, not when columns are hidden.
            .PerformLayout()
        End With
        DataGridView1.Show()
    End Sub
    ''' <summary>
    ''' Clears the criteria and drops the current results.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        SearchParams.Clear()
        ' Makes the bound controls read the cleared SearchParams values again, because clearing
        ' the object does not change what they show.
        BindingSource2.ResetBindings(False)
        DataGridView1.DataSource = Nothing
        BindingSource1.DataSource = Nothing
        DataGridView1.Show()
    End Sub
    ''' <summary>
    ''' Accepts any drag so the DragDrop handler can decide what to do with the data.
    ''' </summary>
    Private Sub DataGridView1_DragEnter(sender As Object, e As DragEventArgs) Handles DataGridView1.DragEnter
        e.Effect = DragDropEffects.All
    End Sub
    ''' <summary>
    ''' Expects comma-separated drag data whose first field is 0 and whose second field is a
    ''' ContactId, then looks that contact up in Contacts.
    ''' </summary>
    Private Sub DataGridView1_DragDrop(sender As Object, e As DragEventArgs) Handles DataGridView1.DragDrop
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim oMsg As DataObject = e.Data
            Dim oData As String()
            If oMsg.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
                'Gets the data and saves in the String array.
                oData = oMsg.GetData(DataFormats.CommaSeparatedValue, False).split(",")
                ' Any first field other than 0 ends the drop; a first field that is not a number
                ' throws and is reported by the Catch.
                If CInt(oData(0)) <> 0 Then Exit Sub
                Dim sSql As String = "Select * From Contacts Where ContactId='{0}'"
                ' Single quotes are doubled so the id stays inside the quoted SQL literal; for
                ' example O'Neil becomes O''Neil.
                Dim dt As DataTable = RsObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sSql, oData(1).ToString.Replace("'", "''")))
                If dt.Rows.Count = 0 Then Exit Sub
                Dim drow As DataRow = dt.Rows(0)
                ' Descriptor 1 is handled as a client and 2 as an operative; any other value does
                ' nothing.
                Select Case CInt(drow("Descriptor"))
                    Case 1
                        'Drop a Client here
                        clientId = oData(1).ToString
                        TextBox4.Text = drow("PostCode").ToString
                        SearchParams.Postcode = TextBox4.Text
                        TextBox6.Text = drow("DisplayName").ToString
                    Case 2
                        'Drop an Operative  here
                        If Not BindingSource1.DataSource Is Nothing Then
                            ' The dropped operative's row is merged into the existing result
                            ' table, so it adds to the current results instead of replacing them;
                            ' the count label is then rebuilt from the grid.
                            CType(BindingSource1.DataSource, DataTable).Merge(dt)
                            DataGridView1.Refresh()
                            Label15.Text = DataGridView1.Rows.Count.ToString & " Operatives"
                        Else
                            ShowInGrid(dt)
                        End If
                End Select
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default()
        End Try
    End Sub
    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        ' The grid row index is used as the position in BindingSource1, which the grid is bound
        ' to.
        Dim row As Integer = DataGridView1.SelectedRows(0).Index
        RsObjectModel.Application.Factory.ShowContact(BindingSource1(row)("ContactId").ToString, BindingSource1(row)("DisplayName").ToString, 2)
    End Sub
    ''' <summary>
    ''' Sends one text to every selected operative that has a usable mobile number and then logs the
    ''' text once per contact it went to.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        'Build a list of selected operatives
        Dim mobileTels As New StringBuilder
        Dim smsText As New StringBuilder
        Dim Assignment As Boolean = True
        ' The template text is used when present; otherwise the text starts with a plain greeting.
        Dim template As String = RsObjectModel.Application.DataService.DataFiles.GetFileAsString("Templates\Documents\DoYouWantThisJob.txt")
        If Not String.IsNullOrEmpty(template) Then
            smsText.Append(template)
        Else
            smsText.Append("Hi" & Environment.NewLine)
        End If
        ' When the Services table has no row with ServiceType 23, Assignment is False and each
        ' number is sent with the operative's display name and first name.
        If CType(RsObjectModel.Application.CustomTables, DataSet).Tables("Services").Select("ServiceType=23").Length = 0 Then Assignment = False
        Try
            Dim mobile As String = Nothing
            Dim smstargets As New List(Of String)
            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                ' Tries the operatives model first and falls back to the MobileTel field of the
                ' Contacts record.
                mobile = Controller1.OperativesModel.GetOperativesMobileTel(BindingSource1(row.Index)("ContactId").ToString)
                If String.IsNullOrEmpty(mobile) Then
                    mobile = RsObjectModel.Application.DataService.DataServer.GetItem("Contacts", BindingSource1(row.Index)("ContactId").ToString, "MobileTel").ToString
                End If
                If Not String.IsNullOrEmpty(mobile) Then
                    'Item will be added to the list only is the number can be resolved so the list may be empty and no other actions required
                    mobile = MobileTelConditioning(mobile)
                    If Not mobile Is Nothing Then
                        mobileTels.Append(mobile)
                        ' With Assignment False, an entry looks like 447123456789|Jo Smith|Jo;
                        ' entries are joined with commas and the last comma is then removed.
                        If Not Assignment Then mobileTels.Append("|" & BindingSource1(row.Index)("DisplayName").ToString & "|" & BindingSource1(row.Index)("FirstName").ToString)
                        mobileTels.Append(",")
                        ' smstargets holds exactly the contacts whose numbers went into mobileTels, so
                        ' the log below covers only people actually sent the text.
                        smstargets.Add(BindingSource1(row.Index)("ContactId").ToString)
                    End If
                End If
            Next
            'Strip comma
            If mobileTels.Length > 0 Then mobileTels.Length = mobileTels.Length - 1
            ' An empty list means no selected operative had a usable number.
            If Not String.IsNullOrEmpty(mobileTels.ToString) Then
                ' The quick text dialog gets the joined numbers and the starting text; the log
                ' records whatever text it holds after the dialog closes.
                Dim oSender As Object = RsObjectModel.Application.Factory.GetQuickText(mobileTels.ToString)
                oSender.SetText(smsText.ToString)
                oSender.showDialog
                Dim msg As String = oSender.GetText
                oSender.Dispose()
                ' One log entry is written per contact in smstargets, each with the same message.
                For Each item In smstargets
                    Controller1.SMSLog(item, "Are you available text ?", msg)
                Next
            Else
                MessageBox.Show("Cannot send text - there is no mobile number for this person")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try


    End Sub
    ''' <summary>
    ''' Keeps only the digits and turns a leading 0 or a bare 7 into a 44 prefix; anything else is
    ''' returned as digits. For example, 07123 456789 becomes 07123456789 and then 447123456789,
    ''' 7123456789 becomes 447123456789, and input with no digits returns Nothing.
    ''' </summary>
    Private Function MobileTelConditioning(rawNumber As String) As String
        ' Remove spaces and non-numeric characters (leaving only digits)
        rawNumber = New String(rawNumber.Trim().Where(Function(c) Char.IsDigit(c)).ToArray())

        ' Ensure a valid phone number remains
        If String.IsNullOrEmpty(rawNumber) OrElse Not IsNumeric(rawNumber) Then
            Return Nothing ' Return nothing for invalid numbers
        End If

        ' Analyze and handle different mobile number formats
        If rawNumber.StartsWith("0") Then
            ' Only the first character is swapped: 0161 becomes 44161.
            Return "44" & rawNumber.Substring(1) ' Replace leading "0" with "44"
        ElseIf rawNumber.StartsWith("+") Then
            Return rawNumber.Substring(1) ' Remove "+" 
        ElseIf rawNumber.StartsWith("7") Then
            Return "44" & rawNumber ' Add "44" for UK mobile numbers without a "0"
        ElseIf rawNumber.StartsWith("44") Then
            Return rawNumber ' Already in desired format 
        Else
            Return rawNumber
        End If

    End Function
    ''' <summary>
    ''' Opens an email tab with a fixed subject and the template, or a fallback with a [FirstName]
    ''' placeholder, as its body.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim message As New StringBuilder
        Dim template As String = RsObjectModel.Application.DataService.DataFiles.GetFileAsString("Templates\Documents\DoYouWantThisJob.txt")
        If Not String.IsNullOrEmpty(template) Then
            message.Append(template)
        Else
            message.Append("Hi [FirstName]" & Environment.NewLine)
        End If
        ' The tab is opened before any recipient is checked, so it opens even when no selected row
        ' has an email address.
        Dim Email As Object = RsObjectModel.Application.Factory.OpenEmailTab
        Email.MailSubject("Shift Available - Please reply")
        Email.AddBody(message.ToString)
        For Each row As DataGridViewRow In DataGridView1.SelectedRows
            ' Rows without an email address are skipped; each recipient is added with its
            ' ContactId.
            If Not String.IsNullOrEmpty(BindingSource1(row.Index)("Email").ToString) Then
                Email.Recipient(BindingSource1(row.Index)("ContactId").ToString, BindingSource1(row.Index)("Email").ToString)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Lets a contact be dropped onto the postcode box, the client name box or the form itself.
    ''' </summary>
    Private Sub Postcode_DragEnter(sender As Object, e As DragEventArgs) Handles TextBox4.DragEnter, Me.DragEnter, TextBox6.DragEnter
        e.Effect = DragDropEffects.All
    End Sub
    ''' <summary>
    ''' Uses the same drag format and lookup as the grid drop but reads only three columns, and it
    ''' acts only on clients.
    ''' </summary>
    Private Sub Postcode_DragDrop(sender As Object, e As DragEventArgs) Handles TextBox4.DragDrop, Me.DragDrop, TextBox6.DragDrop
        Dim oMsg As DataObject = e.Data
        Dim oData As String()

        Try
        If oMsg.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
            'Gets the data and saves in the String array.
            oData = oMsg.GetData(DataFormats.CommaSeparatedValue, False).split(",")
            ' A first field other than 0 ends the drop here too.
            If CInt(oData(0)) <> 0 Then Return
            Dim sSql As String = "Select DisplayName, Descriptor, Postcode From Contacts Where ContactId='{0}'"
            Dim dt As DataTable = RsObjectModel.Application.DataService.DataServer.SQLQuery(String.Format(sSql, oData(1).ToString.Replace("'", "''")))
            If dt.Rows.Count = 0 Then Exit Sub
            Dim drow As DataRow = dt.Rows(0)
            ' Sets clientId, the postcode box, SearchParams.Postcode and the client name together,
            ' so a later search and booking both use this client.
            If CInt(drow("Descriptor")) = 1 Then
                clientId = oData(1).ToString
                TextBox4.Text = drow("PostCode").ToString
                SearchParams.Postcode = TextBox4.Text
                TextBox6.Text = drow("DisplayName").ToString
            End If
        End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Releases the controller and the criteria and always agrees to close.
    ''' </summary>
    Public Function CloseRequested() As Boolean
        Controller1 = Nothing
        SearchParams = Nothing
        Return True
    End Function
    Public Sub CloseForm()
        CloseRequested()
    End Sub
    ''' <summary>
    ''' The tab is closed through the controller before the controller reference is cleared.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Controller1.CloseActiveTab
        Controller1 = Nothing
        SearchParams = Nothing
    End Sub
    ''' <summary>
    ''' Opens the first selected operative through the controller and then builds a booking from the
    ''' current criteria.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        ' clientId is set only by dropping a client, so searching by postcode alone is not enough
        ' to book.
        If String.IsNullOrEmpty(clientId) Then
            MessageBox.Show("Please drag in a Client")
            Exit Sub
        End If
        Dim row As Integer = DataGridView1.SelectedRows(0).Index
        Controller1.OperativeDblClick(BindingSource1(row)("ContactId").ToString, BindingSource1(row)("DisplayName").ToString, False)
        ' GetBooking reads the grid selection again, so it runs while the same row is still
        ' selected.
        newBooking = GetBooking()   'Create a New booking object form the Pre Search criteria
    End Sub
    ''' <summary>
    ''' Builds a one-day Contract for the dropped client and the first selected operative, taking
    ''' the date and skills from the criteria controls.
    ''' </summary>
    Private Function GetBooking() As Contract
        Try
            Dim row As Integer = DataGridView1.SelectedRows(0).Index
            Dim book As New Contract
            book.NewContract()
            book.PendingContractId = ""
            ' The start and end dates are both the picker's date with the time removed, so the
            ' booking covers one day.
            book.StartDate = DateTimePicker1.Value.Date
            book.EndDate = DateTimePicker1.Value.Date
            book.ClientId = clientId
            ' The company name and company id are read from the client's Contacts record, keyed by
            ' clientId.
            book.CompanyName = RsObjectModel.Application.DataService.DataServer.GetItem("Contacts", book.ClientId, "Company")
            book.DisplayName = TextBox6.Text
            book.ClientName = TextBox6.Text
            book.Shift = ""
            book.ShiftHours = ""
            book.OperativeId = BindingSource1(row)("ContactId").ToString
            book.Operative = BindingSource1(row)("DisplayName").ToString
            book.CompanyId = RsObjectModel.Application.DataService.DataServer.GetItem("Contacts", book.ClientId, "CompanyId")

            ' The booking fields are filled from different controls depending on SectorSelection:
            ' the job title and first sector in one case, the primary skill and the two key
            ' skills in the other.
            If Controller1.SectorSelection Then
                book.Description = TextBox5.Text
                book.KeySkill1 = ComboBox3.Text
                book.KeySkill2 = ""
            Else
                book.Description = TextBox1.Text
                book.KeySkill1 = TextBox2.Text
                book.KeySkill2 = TextBox3.Text
            End If

            book.CustomerOrderNo = ""
            book.SiteName = ""
            book.ShiftHours = ""
            book.WorkHours = ""
            book.SiteReference = ""
            book.Notes = ""
            ' PAYE is taken from the operative's UmbrellaCompany field in Candidates.
            book.PAYE = RsObjectModel.Application.DataService.DataServer.GetItem("Candidates", book.OperativeId, "UmbrellaCompany").ToString
            book.UserId = Controller1.UserId
            book.Username = RsObjectModel.Application.LoginName
            ' Monday to Friday are marked as working days and the weekend is not.
            book.WorkMon = True
            book.WorkTue = True
            book.WorkWed = True
            book.WorkThu = True
            book.WorkFri = True
            book.WorkSat = False
            book.WorkSun = False

            Return book

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        ' Reached only after an exception has been shown, so Button11 then stores Nothing in
        ' newBooking.
        Return Nothing
    End Function
End Class
