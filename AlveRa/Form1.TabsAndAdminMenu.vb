' Builds the main window's tab layout and wires its keyboard shortcuts, status-bar and admin menu
' handlers. SetupPanel registers one Explorer per list view in Application.Explorers and adds a
' tab with the same title to leaf2. ShowForm switches views by selecting that tab by title and
' looking up the explorer by the same name, so tab titles and explorer names must stay in step.
' The main menu control raises MainMenuClick with an index that ShowForm maps to a view, and the
' F-keys in Form1_KeyDown reuse the same indices. The other handlers open dialogs or query RRdata
' services, and most of them catch socket errors and report that the data service is not
' available.
Imports Crownwood.DotNetMagic.Controls
Imports RSObjectModel

Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Kept at form level so ResetContactsPanel can remove the exact explorer it registered before
    ''' adding a replacement under the same name.
    ''' </summary>
    Dim contactsExplorer As Explorer
    ''' <summary>
    ''' The CVs tab and the CVs explorer both wrap this one instance.
    ''' </summary>
    Dim CVsList As CVsGrid
    Private leaf1 As TabGroupLeaf
    ''' <summary>
    ''' Holds every view tab with its tab strip hidden, so the visible page changes only through
    ''' code such as ShowForm.
    ''' </summary>
    Friend leaf2 As TabGroupLeaf
    ''' <summary>
    ''' Only one of MenuList5 and MenuList4 sits on mainMenuTab at a time; F9 swaps them and moves
    ''' the MainMenuClick handler across.
    ''' </summary>
    Private MenuList5 As MainMenu5
    Private MenuList4 As MainMenu4
    ''' <summary>
    ''' The tab whose Control F9 replaces when it swaps menu types.
    ''' </summary>
    Private mainMenuTab As TabPage
    ''' <summary>
    ''' Sequence that holds leaf2; the width loop in SetupPanel grows its Space share.
    ''' </summary>
    Private MenuArea As TabGroupSequence
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel7 As System.Windows.Forms.ToolStripStatusLabel

    ''' <summary>
    ''' Must run before ShowForm, Form1_KeyDown or ResetContactsPanel, because leaf2,
    ''' contactsExplorer, mainMenuTab and MenuList5 are set only here. If any step throws, the
    ''' message box reports it and the steps after it are skipped.
    ''' </summary>
    Private Sub SetupPanel()
        Try
            Dim CoList As New CompaniesExplorer
            CVsList = New CVsGrid
            Dim VacancyList As New VacanciesGrid2
            Dim helpGroup As Explorer = New Explorer("Help", VacancyList, Me)
            helpGroup = Application.Explorers.New("Help", Nothing, Me)
            Application.Explorers.Add(helpGroup)
            ' contactsList, leadsAction and basicContactsList are not created here, so they must
            ' already exist when SetupPanel runs.
            contactsExplorer = New Explorer("Contacts", contactsList, Me)
            Application.Explorers.Add(contactsExplorer)
            Dim companiesGroup As Explorer = New Explorer("Companies", CoList, Me)
            Application.Explorers.Add(companiesGroup)
            Dim vacanciesGroup As Explorer = New Explorer("Vacancies", VacancyList, Me)
            Application.Explorers.Add(vacanciesGroup)
            Dim CVsGroup As Explorer = New Explorer("CVs", CVsList, Me)
            Application.Explorers.Add(CVsGroup)
            Dim DocsList As New DocsExplorer
            Dim DocsGroup As Explorer = New Explorer("Documents", DocsList, Me)
            Application.Explorers.Add(DocsGroup)
            Dim LeadsGroup As Explorer = New Explorer("Leads", leadsAction, Me)
            Application.Explorers.Add(LeadsGroup)
            Dim BasicContactsGroup As Explorer = New Explorer("BasicContacts", basicContactsList, Me)
            Application.Explorers.Add(BasicContactsGroup)

            ' Stored on RRdata so that other code reaching RRdata.allContactsList uses the same
            ' instance the tab and the explorer wrap.
            RRdata.allContactsList = New AllContacts
            Dim AllContactsGroup As Explorer = New Explorer("AllContacts", RRdata.allContactsList, Me)
            Application.Explorers.Add(AllContactsGroup)

            RRdata.linkedInList = New LinkedInView
            Dim LinkedInGroup As Explorer = New Explorer("LinkedIn", RRdata.linkedInList, Me)
            Application.Explorers.Add(LinkedInGroup)

            ' OnTabPageClose decides whether a tab the user closes is actually closed.
            AddHandler TabbedGroups1.PageCloseRequest, New Crownwood.DotNetMagic.Controls.TabbedGroups.PageCloseRequestHandler(AddressOf OnTabPageClose)

            Dim helpPanel As HelpMenu = New HelpMenu()
            AddHandler helpPanel.HelpPageClicked, New HelpMenu.HelpPageClickedEventHandler(AddressOf OnHelpPageClicked)

            TabbedGroups1.BringToFront()
            TabbedGroups1.RootSequence.Clear()
            ' A horizontal root places leaf1 and MenuArea side by side, so their Space values
            ' split the width.
            TabbedGroups1.RootDirection = Crownwood.DotNetMagic.Common.LayoutDirection.Horizontal

            leaf1 = TabbedGroups1.RootSequence.Item(0)
            MenuArea = TabbedGroups1.RootSequence.AddNewSequence

            leaf2 = MenuArea.AddNewLeaf

            ' These titles are the keys that ShowForm, ResetContactsPanel and
            ' TabbedGroups1_PageChanged look tabs up by, so renaming one breaks those lookups.
            leaf2.TabPages.Add(New TabPage("Contacts", contactsList))
            leaf2.TabPages.Add(New TabPage("Companies", CoList))
            leaf2.TabPages.Add(New TabPage("Vacancies", VacancyList))
            Dim CVTab As New TabPage("CVs", CVsList)
            leaf2.TabPages.Add(CVTab)
            Dim helpTab As TabPage = New TabPage("Help", helpPanel)
            leaf2.TabPages.Add(helpTab)
            leaf2.TabPages.Add(New TabPage("Documents", DocsList))
            leaf2.TabPages.Add(New TabPage("BasicContacts", basicContactsList))
            leaf2.TabPages.Add(New TabPage("Leads", leadsAction))
            leaf2.TabPages.Add(New TabPage("AllContacts", RRdata.allContactsList))
            leaf2.TabPages.Add(New TabPage("LinkedIn", RRdata.linkedInList))
            RRdata.shortContact = New ContactView
            Dim shortContactTab = New TabPage("ContactView", RRdata.shortContact)
            leaf2.TabPages.Add(shortContactTab)

            MenuList5 = New MainMenu5
            mainMenuTab = New TabPage("MainMenu", MenuList5)
            leaf2.TabPages.Add(mainMenuTab)

            ' Lets a drag held over a leaf1 tab select that tab.
            leaf1.TabControl.DragOverSelect = True
            For Each page As TabPage In leaf1.TabPages
                page.BorderStyle = System.Windows.Forms.BorderStyle.None
            Next

            leaf1.TabControl.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.ShowAlways
            ' leaf2 never shows its tab strip, so users cannot pick its pages directly.
            leaf2.TabControl.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways
            ' Starting on MainMenu means the menu, not a list, shows first.
            leaf2.TabPages("MainMenu").Selected = True

            leaf2.MinimumSize = New System.Drawing.Size(200, 300)
            ' The Space values act as relative shares of the width, giving MenuArea about 15 and
            ' leaf1 about 85 parts.
            MenuArea.Space = 15
            leaf1.Space = 85
            leaf2.Space = 0

            TabbedGroups1.RootSequence.Reposition()
            TabbedGroups1.LayoutLock = True

            ' Each pass moves one unit of share from leaf1 to MenuArea and repositions, until
            ' leaf2 is at least 175 pixels wide. For example, if 15 parts of a 1000-pixel group
            ' gave about 150 pixels, three passes reach 18 parts and about 180 pixels.
            Do While leaf2.TabControl.Width < 175
                MenuArea.Space += 1
                leaf1.Space -= 1
                TabbedGroups1.RootSequence.Reposition()
            Loop

            ' The 200 by 300 minimum and the shares stay as ShowMenu sets them, so the menu area
            ' starts as wide as it is once an explorer has been shown.
            TabbedGroups1.RootSequence.Reposition()
            ' Menu clicks pass an index that ShowForm maps to a view.
            AddHandler MenuList5.MainMenuClick, AddressOf ShowForm
        Catch ex As Exception
            MessageBox.Show("Setup Panel " + ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Index values 0 to 10 match the cases below, and any other value does nothing. Each case
    ''' selects a leaf2 tab by title and sets Application.ActiveExplorer to the explorer of the same
    ''' name; MainMenu sets it to Nothing.
    ''' </summary>
    Sub ShowForm(ByVal Index As Integer)
        Select Case Index
            Case 0 'Contacts
                leaf2.TabPages("Contacts").Selected = True
                contactsList.SetFocus()
                contactsList.ClientSelect()
                Application.ActiveExplorer = Application.Explorers("Contacts")
            Case 1 'Companies
                leaf2.TabPages("Companies").Selected = True
                Application.ActiveExplorer = Application.Explorers("Companies")
                ' Tag is called late-bound, so the named method must exist on whatever the
                ' explorer holds: Companies and CVs use InputFocus, while Vacancies uses GetFocus.
                Application.Explorers("Companies").Tag.InputFocus()
            Case 2 'Vacancies
                leaf2.TabPages("Vacancies").Selected = True
                Application.ActiveExplorer = Application.Explorers("Vacancies")
                Application.Explorers("Vacancies").Tag.GetFocus()
            Case 3 'CVs
                leaf2.TabPages("CVs").Selected = True
                Application.ActiveExplorer = Application.Explorers("CVs")
                Application.Explorers("CVs").Tag.InputFocus()
            Case 4 'MainMenu
                leaf2.TabPages("MainMenu").Selected = True
                Application.ActiveExplorer = Nothing
            Case 5 'Help
                leaf2.TabPages("Help").Selected = True
                Application.ActiveExplorer = Application.Explorers("Help")
            Case 6 'go to candidates
                leaf2.TabPages("Contacts").Selected = True
                contactsList.SetFocus()
                ' Same tab as case 0, but it calls CandidateSelect instead of ClientSelect.
                contactsList.CandidateSelect()
                Application.ActiveExplorer = Application.Explorers("Contacts")
            Case 7 'Documents
                ' Documents goes through the menu-item handler rather than selecting a tab here.
                Call ShowDocumentsToolStripMenuItem_Click(Me, Nothing)
            Case 8 'Basic Contacts
                leaf2.TabPages("BasicContacts").Selected = True
                Application.ActiveExplorer = Application.Explorers("BasicContacts")
            Case 9 'Leads
                leaf2.TabPages("Leads").Selected = True
                ' The leads list is refreshed each time this view is shown.
                leadsAction.RefreshLeads()
                Application.ActiveExplorer = Application.Explorers("Leads")
            Case 10 'LinkedIn
                leaf2.TabPages("LinkedIn").Selected = True
                Application.ActiveExplorer = Application.Explorers("LinkedIn")
        End Select
    End Sub

    ''' <summary>
    ''' Cancel is set first, so an exception or a False result from MVC2.CloseTabPage keeps the page
    ''' open. Only a True result disposes the page and lets the close go ahead.
    ''' </summary>
    Protected Sub OnTabPageClose(ByVal tg As Crownwood.DotNetMagic.Controls.TabbedGroups, ByVal e As Crownwood.DotNetMagic.Controls.TGCloseRequestEventArgs)
        Try
            e.Cancel = True

            If MVC2.CloseTabPage(e.TabPage) Then
                e.TabPage.Dispose()
                e.Cancel = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' F1 to F5 map to ShowForm indices 0 to 4 (Contacts, Companies, Vacancies, CVs, MainMenu), and
    ''' F8 maps to index 9 (Leads). Any exception from a key action is shown in a message box.
    ''' </summary>
    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    ' Escape moves the first leaf's selection forward and wraps from the last page
                    ' to the first; with three pages, index 2 goes back to 0.
                    If TabbedGroups1.FirstLeaf.TabControl.SelectedIndex = TabbedGroups1.FirstLeaf.TabControl.TabPages.Count - 1 Then
                        TabbedGroups1.FirstLeaf.TabControl.SelectedIndex = 0
                    Else
                        TabbedGroups1.FirstLeaf.TabControl.SelectedIndex += 1
                    End If
                Case Keys.F1
                    ShowForm(0)
                Case Keys.F2
                    ShowForm(1)
                Case Keys.F3
                    ShowForm(2)
                Case Keys.F4
                    ShowForm(3)
                Case Keys.F5
                    ShowForm(4)
                Case Keys.F6
                    Call ShowDocumentsToolStripMenuItem_Click(Me, Nothing)
                Case Keys.F8
                    ShowForm(9)
                    leadsAction.RefreshLeads()
                Case Keys.F9 'change mainMenu size
                    ' On Windows XP the menu swap is skipped.
                    If RRdata.IsWindowsXP Then Exit Sub
                    ' Whichever menu type is showing, a fresh instance of the other type replaces
                    ' it on mainMenuTab. It receives the ShowForm handler, and the old menu's
                    ' handler is removed so that only the visible menu drives ShowForm.
                    If (mainMenuTab.Control.GetType Is GetType(MainMenu4)) Then

                        MenuList5 = New MainMenu5
                        mainMenuTab.Control = MenuList5
                        AddHandler MenuList5.MainMenuClick, AddressOf ShowForm
                        RemoveHandler MenuList4.MainMenuClick, AddressOf ShowForm
                    Else

                        MenuList4 = New MainMenu4
                        mainMenuTab.Control = MenuList4
                        AddHandler MenuList4.MainMenuClick, AddressOf ShowForm
                        RemoveHandler MenuList5.MainMenuClick, AddressOf ShowForm

                    End If
                Case Keys.F10 ' perform a search
                    Dim ms As New MiniSearch
                    ms.ShowDialog()
                    ms.Dispose()
                Case Keys.F11
                    ' F11, F12 and B act only while Ctrl is held.
                    If e.Control Then
                        'get to contacts selection
                        ResetContactsPanel()
                    End If
                Case Keys.F12
                    If e.Control Then
                        ' After a Yes answer the process ends at once with End, without the
                        ' CloseDown call that the Exit menu item makes.
                        If MessageBox.Show("End without saving data ?", "Ending Program", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                            End
                        End If
                    End If
                Case Keys.B
                    If e.Control Then
                        MVC2.ShowTempStaff2()
                    End If
                Case Keys.F7
            End Select

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the contacts view with a fresh ContactsView. The old explorer and tab are removed,
    ''' and new ones are added under the same "Contacts" name so ShowForm lookups still find them;
    ''' ShowForm(0) then selects the new tab. Because Add appends, the new Contacts tab moves to the
    ''' end of leaf2's pages.
    ''' </summary>
    Private Sub ResetContactsPanel()
        ' create a new contactsList form
        Application.Explorers.Remove(contactsExplorer)
        leaf2.TabPages.Remove(leaf2.TabPages("Contacts"))
        contactsList = New ContactsView
        contactsExplorer = New Explorer("Contacts", contactsList, Me)
        Application.Explorers.Add(contactsExplorer)
        leaf2.TabPages.Add(New TabPage("Contacts", contactsList))
        ShowForm(0)
    End Sub

    ''' <summary>
    ''' Every hover queries the data service for counts. Socket, web and remoting errors only change
    ''' the status label, any other error is ignored, and the cursor is always reset.
    ''' </summary>
    Private Sub ToolStripStatusLabel2_MouseHover(sender As Object, e As EventArgs) Handles ToolStripStatusLabel2.MouseEnter
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Positions 0 to 3 of DataCounts are shown as clients, candidates, companies and
            ' active vacancies, so the service must return at least four counts.
            Dim DataCounts = RRdata.DataProperties.DataCounts()
            ContextMenu1.MenuItems.Clear()
            ContextMenu1.MenuItems.Add(RRdata.DataProperties.Ping)
            ContextMenu1.MenuItems.Add(DataCounts(0).ToString + " Clients")
            ContextMenu1.MenuItems.Add(DataCounts(1).ToString + " Candidates")
            ContextMenu1.MenuItems.Add(DataCounts(2).ToString + " Companies")
            ContextMenu1.MenuItems.Add(DataCounts(3).ToString + " Active Vacancies")
            ' A missing file service is shown as a menu line instead of raising an error.
            If RRdata.DataFiles Is Nothing Then
                ContextMenu1.MenuItems.Add("No file service")
            Else
                ContextMenu1.MenuItems.Add(RRdata.DataFiles.GetCVsCount.ToString + " CVs")
            End If
            ' The point is measured from StatusStrip1, not from the form.
            ContextMenu1.Show(StatusStrip1, New System.Drawing.Point(500, 10))
        Catch ex As Net.Sockets.SocketException
            ToolStripStatusLabel2.Text = "No Data Service"
        Catch ex As Net.WebException
            ToolStripStatusLabel2.Text = "No Data Service"
        Catch ex As Runtime.Remoting.RemotingException
            ToolStripStatusLabel2.Text = "No Data Service"
        Catch
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub TabbedGroups1_PageChanged(ByVal tg As Crownwood.DotNetMagic.Controls.TabbedGroups, ByVal tp As TabPage)
        Try
            ' No page means nothing to react to.
            If tp Is Nothing Then Exit Sub
            Select Case tp.Title
                Case "Diary"
                    ' Selecting the Diary tab refreshes its tables from the data service; only
                    ' socket errors are caught here, and others propagate.
                    RRdata.DiaryData.UpdateTables(True)
                Case "Help"
                    ' Routing the Help tab through ShowForm makes the Help explorer the active
                    ' one.
                    ShowForm(5)
            End Select
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available - cannot update diary")
        End Try
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Try
            ' InputBox returns an empty string on Cancel or blank input, and both exit without
            ' querying.
            Dim ContactText As String = InputBox("Enter first characters of Contact Id", "Select Contact", "")
            If ContactText = "" Then Exit Sub

            Dim contactData As New DataSet
            ' Matches by prefix. Single quotes are doubled so they stay literal inside the filter,
            ' so O'B becomes ContactId LIKE 'O''B%'.
            contactData.Merge(RRdata.DataServer.SelectFromTable("Contacts", String.Format("ContactId LIKE '{0}%'", ContactText.Replace("'", "''"))))
            ' Only exactly one match opens a Contact2 form, titled with DisplayName and given the
            ' row's first two columns; zero or several matches only show a message.
            Select Case contactData.Tables("Contacts").Rows.Count
                Case 0
                    MessageBox.Show("Contact ID not found - " & ContactText)
                Case 1
                    RRdata.DisplayForms.ShowForm(GetType(Contact2), CType(contactData.Tables("Contacts").Rows(0).Item("DisplayName"), String), contactData.Tables("Contacts").Rows(0).Item(0), contactData.Tables("Contacts").Rows(0).Item(1))
                Case Else
                    MessageBox.Show("Contact ID not unique - enter more characters")
            End Select
            contactData.Dispose()
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub


    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Try
            Dim JobExportText As String = InputBox("Enter first characters of Vacancy JobNumber", "Select Vacancy", "")
            If JobExportText = "" Then Exit Sub
            Dim vacancyData As New DataSet
            ' Same prefix match and quote doubling as the contact lookup, applied to JobNumber.
            vacancyData.Merge(RRdata.DataServer.SelectFromTable("Vacancies", String.Format("JobNumber LIKE '{0}%'", JobExportText.Replace("'", "''"))))
            Select Case vacancyData.Tables("Vacancies").Rows.Count
                Case 0
                    MessageBox.Show("JobNumber not found - " & JobExportText)
                Case 1
                    ' A single match opens Vacancy3, titled with the Company value and given the
                    ' first column.
                    RRdata.DisplayForms.ShowForm(GetType(Vacancy3), vacancyData.Tables("Vacancies").Rows(0).Item("Company").ToString, vacancyData.Tables("Vacancies").Rows(0).Item(0))
                Case Else
                    MessageBox.Show("JobNumber not unique - enter more characters")
            End Select
            vacancyData.Dispose()
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Catch
        End Try

    End Sub

    Private Sub ClientVacancyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClientVacancyToolStripMenuItem.Click
        ' An empty id with RRModule.Clients opens a blank Contact2 for a new client.
        RRdata.DisplayForms.ShowForm(GetType(Contact2), "New Client", "", RRModule.Clients)
    End Sub

    Private Sub CandidateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CandidateToolStripMenuItem.Click
        ' Same blank Contact2, but for the candidates module.
        RRdata.DisplayForms.ShowForm(GetType(Contact2), "New Candidate", "", RRModule.Candidates)
    End Sub

    Private Sub CompanyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompanyToolStripMenuItem.Click
        RRdata.DisplayForms.ShowForm(GetType(Company2), "New Company", "")
    End Sub

    Private Sub LogInAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogInAsToolStripMenuItem.Click
        ' Saved before the dialog so a cancelled login can restore the previous user name and id.
        Dim prevUser As String = RRdata.sLogInName
        Dim prevUserId As String = RRdata.userId
        Dim loginform As New LoginForm1(altBranding)
        Try
            If loginform.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' now make sure the AdminToolstripMenuItem has correct visibility
                Dim dr As DataRow
                ' Admin menu visibility follows the AllowMenuAccess value of the row whose key is
                ' the new userId.
                If CBool(RRdata.dtUsers.Rows.Find(RRdata.userId).Item("AllowMenuAccess")) Then
                    AdminToolStripMenuItem.Visible = True
                    AdminToolStripMenuItem.Enabled = True
                Else
                    AdminToolStripMenuItem.Visible = False
                End If
                ' now record the login in journal
                dr = RRdata.DiaryData.AddJournalEntry(Actions_Enum.User_Event, Priority_Enum.Information)
                dr("Text") = "User Log In"
                dr("EntityId") = RRdata.userId
                dr("Name") = System.Environment.MachineName
                ' EndEdit commits the Text, EntityId and Name values set on the journal row
                ' returned by AddJournalEntry.
                dr.EndEdit()
                'update sector access
                If RRdata.TeamAccessRules IsNot Nothing Then RRdata.TeamAccessRules.InitialiseUser()
            Else
                RRdata.sLogInName = prevUser
                RRdata.userId = prevUserId
            End If

            ' Team sectors, the status label and the desktop are refreshed whether the login was
            ' accepted or cancelled.
            Application.Settings.SetTeamSectors()

            ToolStripStatusLabel7.Text = RRdata.sLogInName
            RRdata.frmDeskTop.SetDeskTop()
        Catch
        Finally
            loginform.Dispose()
        End Try

    End Sub


    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        Try
            Dim ds As String = RRdata.DataProperties.Ping
            ' License details come from the first Services row whose ServiceType is 0.
            Dim servicedt As DataTable = RRdata.DataServer.SQLQuery("Services", "SELECT * FROM Services WHERE ServiceType = 0")
            Dim Licences As String = servicedt.Rows(0).Item("UsersLicenced").ToString
            Dim code As String = CStr(servicedt.Rows(0).Item("SiteCode"))
            ' Shown as day, abbreviated month name and four-digit year.
            Dim expiry As String = CDate(servicedt.Rows(0).Item("ExpiryDate")).ToString("dd MMM yyyy")

            MessageBox.Show(ds & vbCrLf & "Site Code " & code & vbCrLf & Licences & " Clients Licenced" & vbCrLf & "Expires " & expiry, "Recruit Studio", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Catch Ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service not available")
        Catch Ex As Exception
            ' Any failure, including having no Services row, gives the same data-service message.
            MessageBox.Show("Data Service not available")
        End Try
    End Sub

    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        Try
            ' Non-administrators return without a message, and any error from the stop call is
            ' ignored.
            If Not Application.Settings.IsAdministrator Then Exit Sub
            If MessageBox.Show("Are you sure you want to stop the Recruit Studio Data Service ?", "Data Service Stop", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                RRdata.DataServer.StopDataService()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' CloseDown runs before End so its shutdown work happens before the process stops.
        CloseDown()
        End
    End Sub

    Private Sub BackupDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackupDatabaseToolStripMenuItem.Click
        If Not Application.Settings.IsAdministrator Then
            MessageBox.Show("You must be logged in as Admin to backup the database")
            Exit Sub
        End If
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Any failure gives the generic message below, and Finally resets the cursor even
            ' after Exit Sub.
            Application.DataService.Datasave.BackupDatabase()
            MessageBox.Show("Database backup successful - please check the backup file", "Database Backup")
        Catch Ex As Exception
            MessageBox.Show("Your Data Service may not support this function or Backup details not set")
            Exit Sub
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub RecoverDeletedItemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecoverDeletedItemToolStripMenuItem.Click
        ' Unlike the admin-only items, this one needs manager rights.
        If Not Application.Settings.IsManager() Then
            MessageBox.Show("You must be a Manager to restore deleted items")
            Exit Sub
        End If
        Dim del As New DeletedItems
        del.ShowDialog()
        del.Dispose()
    End Sub

    Private Sub ChangePAswwordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangePAswwordToolStripMenuItem.Click
        Dim form As New ChangePW()
        form.ShowDialog()
        form.Dispose()
    End Sub

    Private Sub SQLCommandToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SQLCommandToolStripMenuItem.Click
        If Not Application.Settings.IsAdministrator Then
            MessageBox.Show("Only Admin user can enter database updates")
        Else
            ' The activity is recorded before the password check, so an attempt is logged even if
            ' CheckPassword fails.
            If RRdata.UserActivityRecording Then RRdata.ActivityObject.CreateUserActivity(Actions_Enum.Administration, Administration_activities.System_Admin, "")

            Dim form As New SQLCommand()
            ' The SQL dialog opens only when CheckPassword returns True.
            If form.CheckPassword() Then
                form.ShowDialog()
            End If
            form.Dispose()
        End If
    End Sub

    Private Sub MenuTablesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTablesToolStripMenuItem.Click
        If Not Application.Settings.IsAdministrator Then
            MessageBox.Show("Only Admin user can set up the database")
        Else
            ' The database setup form opens through DisplayForms like the other forms here.
            RRdata.DisplayForms.ShowForm(GetType(MenusMain), "Database Setup")
        End If
    End Sub

    ''' <summary>
    ''' Allows up to three attempts. Each pass shows SecurityCode; Cancel stops at once, and
    ''' otherwise RRdata.sSecurityCode is sent to DataProperties.SecurityCode and the reply is
    ''' shown.
    ''' </summary>
    Private Sub EnterAuthorisationCodeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnterAuthorisationCodeToolStripMenuItem.Click
        Dim i As Integer = 0
        Dim form As SecurityCode = Nothing
        Do
            form = New SecurityCode
            If form.ShowDialog <> Windows.Forms.DialogResult.OK Then
                Exit Do
            Else
                Dim response As String = RRdata.DataProperties.SecurityCode(RRdata.sSecurityCode)
                MessageBox.Show(response)
                ' A reply starting with Autho counts as accepted and ends the loop.
                If response.StartsWith("Autho") Then
                    Exit Do
                End If
            End If
            ' i counts attempts, so after the third pass i is 3, which is greater than 2, and the
            ' loop ends.
            i += 1
        Loop Until i > 2
        form.Dispose()
    End Sub
End Class
