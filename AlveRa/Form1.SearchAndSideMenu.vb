' Handles the main form's quick ID lookup box, the reminders drop-down, the name or mobile search
' box and the side accordion navigation. The ToolStripTextBox1 lookup reads the shared findId
' field, which menu handlers such as ToolStripMenuItem10_Click set after SetIDBox, to choose a
' query, and it opens a Contact2 or Vacancy3 form through DisplayForms.ShowForm. OnDiaryUpdate
' rebuilds ToolStripDropDownButton3 from expiring certifications and today's due diary items,
' tagging each entry with an id that its click handler reads. Button1_Click and ShowSearchBox
' route typed names to RRdata.allContactsList or a SearchBox dialog. The accordion handlers select
' a leaf2 tab, set Application.ActiveExplorer and call ShowMenu to restore the panel width.
Imports System.Runtime.InteropServices
Imports System.Threading.Thread
Imports ASNETReportViewer.ReportDialog
Imports AlveRa.Contact2
Imports AlveRa.Vacancy3
Imports RSDatasave2
Imports RSObjectModel
Imports RSProperties2

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Delegate Sub WizardPanelCreatedEventHandler()

    ''' <summary>
    ''' Runs only on Enter. Any exception is reported in the status bar, and Finally always
    ''' restores the cursor.
    ''' </summary>
    Private Sub ToolStripTextBox1_KeyUp(sender As Object, e As KeyEventArgs) Handles ToolStripTextBox1.KeyUp

        ' Declared before the Try so every lookup branch can fill it and the single Dispose after
        ' the Select can release it.
        Dim Id_Table As DataTable = Nothing

        Try
            If e.KeyCode = Keys.Enter Then
                Cursor.Current = Cursors.WaitCursor ' Perform lookup
                ' findId chooses the lookup mode: 0 is a ContactID prefix, 1 a JobNumber prefix, 2
                ' an exact CandidateRef, 3 an exact VacancyId and 4 a telephone fragment.
                Select Case Me.findId
                    Case 0 ' contactID
                        ' Prefix match: typing AB1 finds every ContactID that starts with AB1.
                        ' Single quotes are doubled so that input containing an apostrophe stays
                        ' inside the SQL literal.
                        Id_Table = RRdata.DataServer.SQLQuery("Contacts", "Select ContactId,Descriptor,DisplayName FROM Contacts WHERE (ContactID LIKE '" & ToolStripTextBox1.Text.Replace("'", "''") & "%')")
                        ' A form opens only for a single match; several matches ask for more
                        ' characters so that the prefix narrows to one row.
                        Select Case Id_Table.Rows.Count
                            Case 0
                                Application.ShowStatus(Me, "Contact ID not found - " & ToolStripTextBox1.Text)
                            Case 1
                                Application.ShowStatus(Me, ToolStripTextBox1.Text + " Found")
                                ' The arguments depend on the SELECT column order: DisplayName is
                                ' the title, column 0 is ContactId and column 1 is Descriptor.
                                DisplayForms.ShowForm(GetType(Contact2), Id_Table.Rows(0)!DisplayName, Id_Table.Rows(0)(0), Id_Table.Rows(0)(1))
                                ' After a success the box is emptied and hidden, so the next
                                ' lookup starts clean.
                                ToolStripTextBox1.Text = ""
                                ToolStripTextBox1.Visible = False
                            Case Else
                                Application.ShowStatus(Me, "Contact ID not unique - enter more characters")
                        End Select
                    Case 1 ' Vacancy ID
                        ' Select * keeps the Company column available for the form title, and
                        ' column 0 is the first column of Vacancies.
                        Id_Table = RRdata.DataServer.SQLQuery("Vacancies", "Select * FROM Vacancies WHERE (JobNumber LIKE '" & ToolStripTextBox1.Text.Replace("'", "''") & "%')")
                        Select Case Id_Table.Rows.Count
                            Case 0
                                Application.ShowStatus(Me, "Vacancy not found - " & ToolStripTextBox1.Text)
                            Case 1
                                Application.ShowStatus(Me, ToolStripTextBox1.Text + " Found")
                                DisplayForms.ShowForm(GetType(Vacancy3), Id_Table.Rows(0)("Company").ToString, Id_Table.Rows(0)(0))
                                ToolStripTextBox1.Text = ""
                                ToolStripTextBox1.Visible = False
                            Case Else
                                Application.ShowStatus(Me, "Vacancy Id not unique - enter more characters")
                        End Select
                    Case 2 ' Candidate ID
                        Dim candidateRef As Long
                        ' Non-numeric input such as 12a gets an empty table instead of a query, so
                        ' it falls through to the not-found message.
                        If Long.TryParse(ToolStripTextBox1.Text, candidateRef) Then
                            ' candidateRef is a Long, so the concatenated text can only be digits
                            ' with an optional minus sign.
                            Id_Table = RRdata.DataServer.SQLQuery("Contacts", "Select ContactId,Descriptor,DisplayName FROM Contacts WHERE (CandidateRef = " & candidateRef & ")")
                        Else
                            Id_Table = New DataTable
                        End If
                        Select Case Id_Table.Rows.Count
                            Case 0
                                Application.ShowStatus(Me, "Candidate not found - " & ToolStripTextBox1.Text)
                            Case 1
                                Application.ShowStatus(Me, ToolStripTextBox1.Text + " Found")
                                DisplayForms.ShowForm(GetType(Contact2), Id_Table.Rows(0)!DisplayName, Id_Table.Rows(0)(0), Id_Table.Rows(0)(1))
                                ToolStripTextBox1.Text = ""
                                ToolStripTextBox1.Visible = False
                            Case Else
                                ' Duplicate candidate numbers cannot be narrowed by typing more,
                                ' so the user is sent to the panel selection instead.
                                Application.ShowStatus(Me, "Candidate No is not unique - use Candidate selection in panel")
                        End Select

                    Case 3 ' Vacancy
                        Dim vacancyId As Long
                        If Long.TryParse(ToolStripTextBox1.Text, vacancyId) Then
                            Id_Table = RRdata.DataServer.SQLQuery("Vacancies", "Select * FROM Vacancies WHERE (VacancyId = " & vacancyId & ")")
                        Else
                            Id_Table = New DataTable
                        End If
                        Select Case Id_Table.Rows.Count
                            Case 0
                                Application.ShowStatus(Me, "Vacancy not found - " & ToolStripTextBox1.Text)
                            Case 1
                                Application.ShowStatus(Me, ToolStripTextBox1.Text + " Found")
                                DisplayForms.ShowForm(GetType(Vacancy3), Id_Table.Rows(0)("Company").ToString, Id_Table.Rows(0)(0))
                                ToolStripTextBox1.Text = ""
                                ToolStripTextBox1.Visible = False
                            Case Else
                                Application.ShowStatus(Me, "Vacancy No not unique - use Vacancies selection in panel")
                        End Select
                    Case 4 ' Tel No
                        ' Removes plus signs and spaces before matching: +1 555 0100 becomes
                        ' 15550100, and then quotes are doubled.
                        Dim TelNo As String = String.Join("", ToolStripTextBox1.Text.Replace("+", "").Split(New [Char]() {" "c})).Replace("'", "''")
                        ' Contains-match against all four telephone columns, so a fragment from
                        ' the middle of a number also matches.
                        Id_Table = RRdata.DataServer.SQLQuery("Contacts", "Select ContactId,Descriptor,DisplayName FROM Contacts WHERE (WorkTel LIKE '%" & TelNo & "%' OR MobileTel like '%" & TelNo & "%' or DirectTel Like '%" & TelNo & "%' OR HomeTel like '%" & TelNo & "%')")
                        Select Case Id_Table.Rows.Count
                            Case 0
                                Application.ShowStatus(Me, "Tel No not found - " & ToolStripTextBox1.Text)
                            ' Unlike the ID modes, any number of matches is accepted and the first
                            ' returned row is opened.
                            Case Is > 0
                                Application.ShowStatus(Me, ToolStripTextBox1.Text + " Found")
                                DisplayForms.ShowForm(GetType(Contact2), Id_Table.Rows(0)!DisplayName, Id_Table.Rows(0)(0), Id_Table.Rows(0)(1))
                                ToolStripTextBox1.Text = ""
                                ToolStripTextBox1.Visible = False
                        End Select
                End Select
                ' Reached only on the Enter path, after one of the lookup modes has assigned the
                ' table.
                Id_Table.Dispose()

            End If
        Catch ex As Exception
            Application.ShowStatus(Me, ex.Message)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub ToolStripTextBox1_LostFocus(sender As Object, e As EventArgs) Handles ToolStripTextBox1.LostFocus

        ' Leaving the box hides it and throws away any part-typed value.
        ToolStripTextBox1.Visible = False
        ToolStripTextBox1.Clear()
    End Sub

    ''' <summary>
    ''' Rebuilds the reminders drop-down in two guarded phases: clearance certificates expiring by
    ''' the end of today, then today's due diary reminders. A trailing Clear All Items entry with an
    ''' empty Tag is added and the list is opened when the form is not minimized.
    ''' </summary>
    Private Sub OnDiaryUpdate()

        Dim mnuDiary As ToolStripItem
        Dim Items As DataRow()
        Dim itemFound As Boolean
        Dim dtExpiring As DataTable = Nothing
        Dim ClearanceDate As String
        Dim sCertsQuery As String

        Try
            ' The list is cleared first, so each call starts from nothing and entries from earlier
            ' calls never build up.
            ToolStripDropDownButton3.DropDownItems.Clear()

            ' Returning inside the Try still runs the Finally, and it also skips the diary phase
            ' below, so the drop-down stays empty.
            If Application.Settings.IsSolsano Then Return

            Cursor.Current = Cursors.WaitCursor

            ' Checks which of the Username and Username2 columns exist on Contacts; the row count
            ' (0, 1 or 2) picks the WHERE filter below.
            Dim dtCertTypes As DataTable = Application.DataService.DataServer.SQLQuery("Select Column_Name From information_schema.columns 
                                                                            Where Table_Name = 'Contacts' and (COLUMN_NAME='Username' or COLUMN_NAME='Username2')")
            If dtCertTypes IsNot Nothing Then
                ' The thread runs under en-US while the query is built and run. The culture is
                ' restored both here and in the Finally, so an exception cannot leave en-US in
                ' place.
                CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
                Dim whereStr As String = String.Empty
                ' Formatted as yyyy-MM-dd and then suffixed with T23:59:59, so the filter keeps
                ' every ReminderDate before the last second of today, overdue ones included.
                ClearanceDate = Date.Today.ToString("yyyy-MM-dd")
                ' A Nothing LoginName becomes an empty string before the quotes are doubled, so
                ' Replace is never called on Nothing.
                Dim userName = If(Application.LoginName, "").Replace("'", "''")
                Select Case dtCertTypes.Rows.Count
                    Case 0
                        whereStr = String.Format(" Where ReminderDate < '{0}T23:59:59'", ClearanceDate)
                    Case 1
                        whereStr = String.Format(" Where ReminderDate < '{0}T23:59:59' AND Contacts.Username = '{1}'", ClearanceDate, userName)
                    Case 2
                        whereStr = String.Format(" Where ReminderDate < '{0}T23:59:59' AND (Contacts.Username = '{1}' OR Contacts.Username2 = '{2}')", ClearanceDate, userName, userName)
                End Select
                ' Each certification row is joined to its contact and certificate to get the
                ' display name, the certificate name and the status.
                sCertsQuery = "SELECT Contacts.DisplayName, Certificates.Certificate, Certifications.ContactId, Contacts.ContactStatus
                                                FROM Certifications INNER JOIN 
                                                Contacts ON Certifications.ContactId = Contacts.ContactId INNER JOIN  Certificates ON Certifications.CertificateId = Certificates.CertificateId" & whereStr
                dtExpiring = Application.DataService.DataServer.SQLQuery(sCertsQuery)
                dtCertTypes.Dispose()
                CurrentThread.CurrentCulture = RRdata.currentCulture
            End If
            ' Exit Try jumps to the Finally and execution then goes on to the diary phase, so
            ' having no expiring certificates still lets reminders appear.
            If dtExpiring Is Nothing Then Exit Try
            If dtExpiring.Rows.Count = 0 Then Exit Try
            Dim clearanceImage = My.Resources.contact_16x16
            For Each dr As DataRow In dtExpiring.Rows
                ' When any settings row has Id 258, the expiring contact's StarRating is set to 2
                ' in the database. Only contacts whose ContactStatus is wfu, in any case, are then
                ' listed; without that setting every row is listed.
                Dim starRating = RRdata.dtSettings.Select().Count(Function(p) p("Id") = 258)
                If starRating > 0 Then
                    Dim sqlStr = String.Format("Update Contacts Set StarRating =2 Where ContactId='{0}'", dr("ContactId").ToString.Replace("'", "''"))
                    RRdata.DataSave.SQLNonQuery(sqlStr)

                    If Not String.Equals(dr("ContactStatus").ToString.ToLower, "wfu") Then
                        Continue For
                    End If
                End If
                ' The caption has the form Name: Clearance Cert expiring. ClearanceExpiring_Click
                ' takes the text before the first colon as the contact name.
                mnuDiary = ToolStripDropDownButton3.DropDownItems.Add(String.Concat(dr("DisplayName").ToString, ": ", "Clearance ", dr("Certificate").ToString, " expiring"), clearanceImage, AddressOf ClearanceExpiring_Click)
                ' The ContactId tag is what ClearanceExpiring_Click opens. Because it is not
                ' empty, the entry is not mistaken for the Clear All item.
                mnuDiary.Tag = dr("ContactId").ToString
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            CurrentThread.CurrentCulture = RRdata.currentCulture
            Cursor.Current = Cursors.Default
        End Try

        Try
            ' Reads the in-memory DiaryTable of RRdata.dsDataSet1, so this phase runs no database
            ' query.
            Dim diaryTable = RRdata.dsDataSet1.Tables("DiaryTable")

            ' DataTable.Select filter that keeps types 0, 3, 4, 8, 9 and 13 for RRdata.sLogInName
            ' whose ItemDate falls on today.
            Items = diaryTable.[Select](String.Format("(Type = 0 OR Type= 3 OR Type = 4 OR Type = 9 OR Type = 13 OR Type=8) AND Username = '{0}' AND ItemDate >= '{1}T00:00:00' AND ItemDate < '{1}T23:59:59'", If(RRdata.sLogInName, "").Replace("'", "''"), Now.Date.ToString("yyyy-MM-dd")))
            If Items.Length = 0 Then
                ' The comparison reads as (WindowState = Minimized) = False, meaning the form is
                ' not minimized. Returning here means no Clear All Items entry is added when there
                ' are no diary rows.
                If Me.WindowState = FormWindowState.Minimized = False And ToolStripDropDownButton3.DropDownItems.Count > 0 Then ToolStripDropDownButton3.ShowDropDown()
                Return
            End If

            Dim image As Bitmap
            For Each row As DataRow In Items
                ' Deleted rows are skipped before any field is read, and so are rows with no
                ' Reminder and rows whose Reminder time is still later than now.
                If row.RowState = DataRowState.Deleted Then Continue For
                If row.IsNull("Reminder") Then Continue For
                If Now.CompareTo(row("Reminder")) < 0 Then Continue For
                itemFound = False
                ' Skips a row whose first column already equals the Tag of an existing drop-down
                ' entry, so one id is listed only once.
                For Each m As ToolStripItem In ToolStripDropDownButton3.DropDownItems
                    If m.Tag = row(0) Then
                        itemFound = True
                    End If
                Next
                If itemFound Then Continue For

                image = Nothing
                ' Type 13 passes the filter but has no case here, so its entry has no icon and
                ' keeps whatever value is already stored in Time.
                Select Case CInt(row("Type"))
                    Case 0
                        image = My.Resources.Diary
                    Case 3, 4
                        ' The HH:mm value is written back into the DiaryTable row and then used in
                        ' the caption below.
                        row("Time") = CDate(row("ItemDate")).ToString("HH:mm")
                        image = My.Resources.DialHS
                    Case 8
                        row("Time") = CDate(row("ItemDate")).ToString("HH:mm")
                        image = My.Resources.TaskHS
                    Case 9
                        row("Time") = CDate(row("ItemDate")).ToString("HH:mm")
                        ' An Icon value of 1 shows the client image; any other value shows the
                        ' candidate image.
                        If row("Icon") = 1 Then
                            image = My.Resources.client
                        Else
                            image = My.Resources.candidate
                        End If
                End Select

                ' The caption has the form Subject (dd MMM HH:mm), built from the row's own date
                ' and the Time column.
                mnuDiary = ToolStripDropDownButton3.DropDownItems.Add(row("Subject") + " (" + CDate(row("ItemDate")).ToString("dd MMM") + " " + row("Time") + ")", image, AddressOf Reminders_Click)
                ' The row's first column is stored as the Tag so that Reminders_Click can identify
                ' which diary item was chosen.
                mnuDiary.Tag = row(0)
            Next

            Dim separator As ToolStripItem = Nothing
            If ToolStripDropDownButton3.HasDropDownItems Then
                For Each mnu As ToolStripItem In ToolStripDropDownButton3.DropDownItems
                    ' The entry with an empty Tag is the Clear All item; it is removed so that
                    ' exactly one is added again at the bottom.
                    If mnu.Tag = "" Then separator = mnu
                Next
                If Not separator Is Nothing Then ToolStripDropDownButton3.DropDownItems.Remove(separator)
                image = My.Resources.Delete
                mnuDiary = ToolStripDropDownButton3.DropDownItems.Add("Clear All Items", image, AddressOf Reminders_Click)
                ' The empty Tag marks this entry as Clear All Items for the search above, and
                ' ClearanceExpiring_Click recognises it by its text starting with Clear.
                mnuDiary.Tag = ""
                If Me.WindowState <> FormWindowState.Minimized Then
                    ToolStrip1.Focus()
                    ToolStripDropDownButton3.ShowDropDown()
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub ClearanceExpiring_Click(sender As Object, e As EventArgs)

        ' sender is late-bound. The contact name is the caption text before the first colon, which
        ' OnDiaryUpdate always writes.
        Dim index As Integer = sender.text.ToString.IndexOf(":")
        DisplayForms.ShowForm(GetType(Contact2), sender.text.ToString.Substring(0, index), sender.Tag.ToString,RRModule.Candidates)
        ' After the clicked entry is removed, a lone Clear All item is removed as well, so an
        ' empty list does not keep just that entry.
        ToolStripDropDownButton3.DropDownItems.Remove(sender)
        If ToolStripDropDownButton3.DropDownItems.Count = 1 AndAlso ToolStripDropDownButton3.DropDownItems.Item(0).Text.StartsWith("Clear") Then
            ToolStripDropDownButton3.DropDownItems.RemoveAt(0)
        End If
    End Sub

    Private Sub ToolStripMenuItem10_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem10.Click

        SetIDBox()
        ' Mode 4 makes the next Enter in ToolStripTextBox1 run the telephone search.
        findId = 4
    End Sub

    Private Sub ToolStripMenuItem11_Click(sender As Object, e As EventArgs)
        DisplayForms.ShowForm(GetType(ImportExcel), "Import Data")
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Blank input and the placeholder prompt are both ignored, so no search runs.
        If String.IsNullOrWhiteSpace(TextBox1.Text) Then Exit Sub
        If String.Equals(TextBox1.Text, "(full or partial) FirstName and/or LastName") Then Exit Sub

        ' Switches to the AllContacts tab and explorer before searching, so the results are shown
        ' there.
        leaf2.TabPages("AllContacts").Selected = True
        Application.ActiveExplorer = Application.Explorers("AllContacts")

        Dim searchTerm As String = TextBox1.Text.Trim.Replace(" ", "")
        ' With spaces removed, all-digit input such as 0123 456 becomes 0123456 and runs as a
        ' mobile number query.
        Dim isMobileNo As Boolean = searchTerm.All(AddressOf Char.IsDigit)

        If isMobileNo Then
            RRdata.allContactsList.MobileQuery(searchTerm)
            Exit Sub
        End If

        Dim str() As String = TextBox1.Text.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)

        ' Word count sets the split: one word opens SearchBox, two are first and last, three give
        ' a two-word last name, and four give two words each (Mary Ann van Dyke becomes Mary Ann
        ' and van Dyke). Five or more use only the first two words.
        Select Case str.Length
            Case 0
                ' No parameters specified
                Exit Sub
            Case 1
                ShowSearchBox()
            Case 2
                RRdata.allContactsList.ShowList(str(0), str(1), False)
            Case 3
                RRdata.allContactsList.ShowList(str(0), str(1) + " " + str(2), False)
            Case 4
                RRdata.allContactsList.ShowList(str(0) + " " + str(1), str(2) + " " + str(3), False)
            Case Else
                ' too many parameters specified
                RRdata.allContactsList.ShowList(str(0), str(1), False)
        End Select
        ' Removes the selection left in the box after the search.
        TextBox1.SelectionLength = 0
    End Sub

    Private Sub FirstNameSelected(sender As Object, e As EventArgs)
        ' The whole box text is passed as the first name, with the last name left empty.
        RRdata.allContactsList.ShowList(TextBox1.Text, "", False)
    End Sub

    Private Sub LastNameSelected(sender As Object, e As EventArgs)
        RRdata.allContactsList.ShowList("", TextBox1.Text, False)
    End Sub

    Private Sub TextBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles TextBox1.MouseDown
        ' Clicking the placeholder prompt clears it so that typing starts in an empty box.
        If Object.Equals(sender.Text, "(full or partial) FirstName and/or LastName") Then TextBox1.Clear()
    End Sub

    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        ' Passes Nothing for the event args; Button1_Click does not read them.
        If e.KeyCode = Keys.Enter Then Button1_Click(Me, Nothing)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        TextBox1.Clear()
        TextBox1.Select()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Empty text counts as all digits, so Button3 opens no dialog for it, nor for the prompt
        ' or a number.
        If String.Equals(TextBox1.Text, "(full or partial) FirstName and/or LastName") = False Then
            If TextBox1.Text.All(AddressOf Char.IsDigit) = False Then
                ShowSearchBox()
            End If
        End If
    End Sub

    Private Sub ShowSearchBox()
        Dim location As Point = TextBox1.Location
        ' The dialog is placed 71 pixels below and 12 pixels left of TextBox1.Location, which
        ' works with the Manual start position set below.
        location.Y += 71
        location.X -= 12
        Dim str() As String = TextBox1.Text.Trim.Split(" ")
        Select Case str.Length
            Case 0
                Return
            Case Else
                ' The search text is copied to the clipboard before the dialog opens.
                Clipboard.SetDataObject(TextBox1.Text)
                leaf2.TabPages("AllContacts").Selected = True
                Application.ActiveExplorer = Application.Explorers("AllContacts")
                Dim searchForm As New SearchBox(TextBox1.Text.Trim, str) With {.StartPosition = FormStartPosition.Manual, .Location = location}
                ' ShowDialog blocks until SearchBox closes, and the dialog is disposed straight
                ' after.
                searchForm.ShowDialog()
                searchForm.Dispose()
        End Select
    End Sub

    Private Sub TextBox1_DoubleClick(sender As Object, e As EventArgs) Handles TextBox1.DoubleClick
        TextBox1.Clear()
    End Sub

    Private Sub ToolStripMenuItem12_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem12.Click

        ' A settings row with Id 244 must exist in the Settings table of CustomTables; without it
        ' the LinkedIn list is not opened.
        If CType(Application.CustomTables, DataSet).Tables("Settings").Select().Count(Function(p) p("Id") = 244) = 0 Then
            MessageBox.Show("You need a database setting to process LinkedIn profiles - Contact Contoso Support")
            Exit Sub
        End If
        ShowForm(10)
        RRdata.linkedInList.ShowList()
    End Sub

    Private Sub ToolStripMenuItem13_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem13.Click


        ' The wait cursor covers only the time taken to open the form.
        Cursor.Current = Cursors.WaitCursor
        DisplayForms.ShowForm(GetType(ImportSalesQL), "Sales QL")
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AccordionControlElement1_Click(sender As Object, e As EventArgs) Handles AccordionControlElement1.Click
        leaf2.TabPages("MainMenu").Selected = True
        ' The main menu tab has no explorer, so ActiveExplorer is cleared.
        Application.ActiveExplorer = Nothing
        ShowMenu()
    End Sub

    Private Sub AccordionControlElement2_Click(sender As Object, e As EventArgs) Handles AccordionControlElement2.Click
        leaf2.TabPages("Contacts").Selected = True
        contactsList.SetFocus()
        ' Both this handler and AccordionControlElement3_Click use the Contacts tab, told apart by
        ' ClientSelect and CandidateSelect.
        contactsList.ClientSelect()
        Application.ActiveExplorer = Application.Explorers("Contacts")
        ShowMenu()
    End Sub

    ''' <summary>
    ''' Public, and also called by SimpleButton2_Click after the candidates menu form opens.
    ''' </summary>
    Public Sub AccordionControlElement3_Click(sender As Object, e As EventArgs) Handles AccordionControlElement3.Click
        ShowMenu()
        leaf2.TabPages("Contacts").Selected = True
        contactsList.CandidateSelect()
        contactsList.SetFocus()
        Application.ActiveExplorer = Application.Explorers("Contacts")
    End Sub

    Private Sub AccordionControlElement4_Click(sender As Object, e As EventArgs) Handles AccordionControlElement4.Click
        leaf2.TabPages("Companies").Selected = True
        Application.ActiveExplorer = Application.Explorers("Companies")
        ' The explorer's Tag is late-bound; Companies and CVs call InputFocus on it, while
        ' Vacancies calls GetFocus.
        Application.Explorers("Companies").Tag.InputFocus()
        ShowMenu()
    End Sub

    Private Sub AccordionControlElement5_Click(sender As Object, e As EventArgs) Handles AccordionControlElement5.Click
        leaf2.TabPages("Vacancies").Selected = True
        Application.ActiveExplorer = Application.Explorers("Vacancies")
        Application.Explorers("Vacancies").Tag.GetFocus()
        ShowMenu()
    End Sub

    Private Sub AccordionControlElement6_Click(sender As Object, e As EventArgs) Handles AccordionControlElement6.Click
        leaf2.TabPages("CVs").Selected = True
        Application.ActiveExplorer = Application.Explorers("CVs")
        Application.Explorers("CVs").Tag.InputFocus()
        ShowMenu()
    End Sub

    Private Sub AccordionControlElement7_Click(sender As Object, e As EventArgs) Handles AccordionControlElement7.Click
        leaf2.TabPages("BasicContacts").Selected = True
        Application.ActiveExplorer = Application.Explorers("BasicContacts")
        ShowMenu()
    End Sub

    Private Sub AccordionControlElement8_Click(sender As Object, e As EventArgs) Handles AccordionControlElement8.Click
        ShowDocumentsToolStripMenuItem_Click(Me, Nothing)
        ShowMenu()
    End Sub

    Private Sub AccordionControlElement9_Click(sender As Object, e As EventArgs) Handles AccordionControlElement9.Click
        DisplayForms.ShowForm(GetType(OrganiserMain), "Organiser")
    End Sub

    Private Sub ShowMenu()
        ' Resizes only when the panel is not already at 85. It then sets a 200 by 300 minimum size
        ' and repositions the tabbed groups.
        If CDbl(leaf1.Space) <> 85 Then ' ShowMenu
            leaf2.MinimumSize = New Size(200, 300)
            leaf1.Space = 85
            TabbedGroups1.RootSequence.Reposition()
        End If
    End Sub

    Private Sub AccordionControlElement10_Click(sender As Object, e As EventArgs) Handles AccordionControlElement10.Click
        ' Collapses the menu panel by removing its minimum size and setting Space to 100; the next
        ' ShowMenu call restores 85.
        leaf2.MinimumSize = New Size(0, 0)
        leaf1.Space = 100
        TabbedGroups1.RootSequence.Reposition()
    End Sub

    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs) Handles SimpleButton1.Click
        ' Opens the menu form and then runs the same navigation as the matching accordion element.
        DisplayForms.ShowForm(GetType(ClientsMenu), "ClientsMenu")
        AccordionControlElement2_Click(Me, Nothing)
    End Sub

    Private Sub SimpleButton2_Click(sender As Object, e As EventArgs) Handles SimpleButton2.Click
        DisplayForms.ShowForm(GetType(CandidatesMenu), "CandidatesMenu")
        AccordionControlElement3_Click(Me, Nothing)
    End Sub

    Private Sub SimpleButton3_Click(sender As Object, e As EventArgs) Handles SimpleButton3.Click
        DisplayForms.ShowForm(GetType(CompaniesMenu), "CompaniesMenu")
        AccordionControlElement4_Click(Me, Nothing)
    End Sub

    Private Sub MenuToLeftEdgeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MenuToLeftEdgeToolStripMenuItem.Click
        ' Docks the accordion menu to the chosen edge of the form.
        Me.AccordionControl1.Dock = DockStyle.Left
    End Sub

    Private Sub MenuToRightEdgeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MenuToRightEdgeToolStripMenuItem.Click
        Me.AccordionControl1.Dock = DockStyle.Right
    End Sub

End Class
