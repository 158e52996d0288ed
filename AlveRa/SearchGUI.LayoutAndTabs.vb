' The form's tab layout is loaded from an XML file, ribbon commands are routed to the search
' controller and the results panel, and everything is torn down when the window closes. SetLayout
' rebuilds the tab groups and binds each page to its panel by title. It also records
' Controller.ResultsTab and TabControl1, which the search buttons later select, so it must run
' before those buttons are used. ShowTab, ProminentTab and CancelProminentTab each walk the same
' chain of leaves from FirstLeaf through NextLeaf, matching page titles by prefix. CloseQuery
' settles saving, and CloseDown then detaches handlers and disposes and nulls the panels,
' Controller and DataSource, so nothing on the form may touch them afterwards.
#Region " Imports "

Imports System.Data.SqlClient
Imports System.IO
Imports DevExpress.LookAndFeel
Imports System.Windows.Forms
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Net.Mail
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports dg = DevExpress.XtraGrid
Imports dgv = DevExpress.XtraGrid.Views
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports dgvb = DevExpress.XtraGrid.Views.BandedGrid.BandedGridView
Imports dgvg = DevExpress.XtraGrid.Views.Grid.GridView
Imports System.Drawing.Printing
Imports Word = Microsoft.Office.Interop.Word
Imports System.Data.OleDb
Imports System.Deployment.Application
Imports SendGrid
Imports RSDatasave2

#End Region

Partial Public Class SearchGUI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False when neither layout file exists, and the pages are then left unbound. The
    ''' user's own SMLayout3.xml in the data folder, written by BarButtonItem37, takes priority over
    ''' the installed default.
    ''' </summary>
    Private Function SetLayout() As Boolean
        Dim layoutFile As String
        layoutFile = RRdata.ConfigObject.DataFolder & "\SMLayout3.xml"
        If Not File.Exists(layoutFile) Then
            layoutFile = My.Computer.FileSystem.SpecialDirectories.ProgramFiles & "\EVRORO\RSClient\Docs\SMLayout.xml"
            If Not File.Exists(layoutFile) Then Return False
        End If

        ' The saved file holds groups and page titles but not the panel controls, because the save
        ' turns SaveControls off. The loop below therefore reattaches each panel by matching its
        ' title.
        TabbedGroups1.LoadConfigFromFile(layoutFile)

        Dim group As Crownwood.DotNetMagic.Controls.TabGroupLeaf = TabbedGroups1.FirstLeaf()
        Do While group IsNot Nothing
            For Each tp As Crownwood.DotNetMagic.Controls.TabPage In group.TabPages
                ' Select Case needs an exact title, unlike the StartsWith prefix match in ShowTab.
                ' A page whose title in the file differs stays empty.
                Select Case tp.Title
                    Case "Search Results"
                        tp.Control = SearchResults1
                        ' Kept on the controller so the ribbon handlers can reset its title and
                        ' select it after starting a search.
                        Controller.ResultsTab = tp
                    Case "Searches List"
                        tp.Control = SearchSelection
                        ' This is the tab control of the leaf that holds "Searches List".
                        ' BarCheckItem1 to BarCheckItem5 set its SelectedTab to ResultsTab.
                        TabControl1 = group.TabControl
                    Case "Personal"
                        tp.Control = Personal
                    Case "Notes"
                        tp.Control = objNotes
                    Case "Shortlist"
                        tp.Control = ShortList1
                        addInLeaf = group
                    Case "CV"
                        tp.Control = CVPanel1
                    Case "Logs"
                        tp.Control = Logs
                    Case "Key Skills"
                        tp.Control = Skills
                    Case "Sectors"
                        tp.Control = sectors
                    Case "Client List"
                        tp.Control = candsList
                End Select

            Next
            group = TabbedGroups1.NextLeaf(group)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Uses a prefix match, so a results page whose title has extra text after "Search Results"
    ''' still switches the ribbon to RibbonPage2.
    ''' </summary>
    Private Sub TabbedGroups1_PageChanged(ByVal tg As Crownwood.DotNetMagic.Controls.TabbedGroups, ByVal tp As Crownwood.DotNetMagic.Controls.TabPage)
        If tp Is Nothing Then Exit Sub
        If tp.Title.StartsWith("Searches List") Then
            RibbonControl1.SelectedPage = RibbonPage1
        ElseIf tp.Title.StartsWith("Search Results") Then
            RibbonControl1.SelectedPage = RibbonPage2
        End If
    End Sub

    Private Sub Setup()
        Try
            BarCheckItem6.Checked = False
            ' ApplyEmailDaysRule and SetCallBacks only give the starting states. BarCheckItem8's
            ' change handler then passes its state on to Controller.CreateCallBacks.
            BarCheckItem7.Checked = CType(RSObjectModel.Application.Settings, Settings).ApplyEmailDaysRule
            BarCheckItem8.Checked = CType(RSObjectModel.Application.Settings, Settings).SetCallBacks
            ' A mandatory rule forces the check on even when ApplyEmailDaysRule is off, and the
            ' caption shows the configured days. For example, 7 gives "Apply 7 Day EMail Rule".
            ' The item is still enabled afterwards, so the user can uncheck it.
            If CType(RSObjectModel.Application.Settings, Settings).MandatoryBulkEmailRule Then
                BarCheckItem7.Checked = True
                BarCheckItem7.Caption = "Apply " & CType(RSObjectModel.Application.Settings, Settings).BulkEMailRuleDays.ToString & " Day EMail Rule"
            End If
            BarCheckItem6.Enabled = True
            BarCheckItem7.Enabled = True
            Controller.SelectedSector = ""

            ' Every user name from the menu source is added to BarEditItem9's combo list, in the
            ' view's order.
            Dim dv As DataView = RRdata.menuSource.Users()
            For Each r As DataRowView In dv
                CType(BarEditItem9.Edit, RepositoryItemComboBox).Items.Add(r("Username").ToString)
            Next

            Dim rows As DataRow() = RRdata.dtServices.Select()
            ' RibbonPageGroup21 is shown when at least one service row has ServiceType 19. It is
            ' never hidden here, so it keeps whatever visibility it had by default.
            If rows.Count(Function(p) p("ServiceType") = 19) > 0 Then
                RibbonPageGroup21.Visible = True
            End If

            Dim mainSector As String = Nothing
            ' Settings rows with Id 132 fill BarEditItem8's list. The value that starts with
            ' "main", in any case, becomes the selection; if several do, the last one wins, and if
            ' none does, EditValue is set to Nothing.
            Dim rowFilter As DataRow() = (CType(RSObjectModel.Application.CustomTables, DataSet)).Tables("Settings").Select("Id=132")
            If rowFilter.Length > 0 Then
                For Each r As DataRow In rowFilter
                    If r("StrValue1").ToString.ToLower.StartsWith("main") Then mainSector = r("StrValue1")
                    CType(BarEditItem8.Edit, RepositoryItemComboBox).Items.Add(r("StrValue1").ToString)
                Next
                BarEditItem8.EditValue = mainSector
            End If

            objNotes.OnReadOnly()

            ' The Id 188 check below runs after this one and sets RibbonPage8.Visible again. The
            ' final visibility therefore depends only on whether an Id 188 row exists: hidden if
            ' it does, shown if not.
            rowFilter = (CType(RSObjectModel.Application.CustomTables, DataSet)).Tables("Settings").Select("Id=178")
            If rowFilter.Length > 0 Then
                RibbonPage8.Visible = True
            Else
                RibbonPage8.Visible = False
            End If

            rowFilter = (CType(RSObjectModel.Application.CustomTables, DataSet)).Tables("Settings").Select("Id=188")
            If rowFilter.Length > 0 Then
                RibbonPage8.Visible = False
            Else
                RibbonPage8.Visible = True
            End If

            ' The change handler is attached only when ServiceType 43 rows exist. CloseDown
            ' removes it unconditionally, which VB allows for a handler that was never added.
            Dim contacts As DataRow() = RRdata.dtServices.Select("ServiceType=43")
            If contacts.Length > 0 Then
                For Each row In contacts
                    CType(BarEditItem6.Edit, RepositoryItemComboBox).Items.Add(row("ServiceName").ToString)
                Next
                AddHandler BarEditItem6.EditValueChanged, AddressOf BarEditItem6_EditValueChanged
            End If

        Catch ex As Exception
            ' Any failure skips the remaining setup steps; the full exception text is shown.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reached through Controller.ShowResultsPanel. Company and vacancy searches select the results
    ''' page and make its leaf prominent. A "CQS" search drops prominence, selects "Candidates
    ''' Filter" and switches to RibbonPage6. Any other search drops prominence and selects the
    ''' results page.
    ''' </summary>
    Private Sub OnShowResults()
        If Controller.ActiveSearch.SearchTable = "Companies" Or Controller.ActiveSearch.SearchTable = "Vacancies" Then
            ShowTab("Search Results")
            ProminentTab("Search Results")
        Else
            If Controller.ActiveSearch.Description = "CQS" Then
                CancelProminentTab("Search Results")
                ShowTab("Candidates Filter")
            Else
                CancelProminentTab("Search Results")
                ShowTab("Search Results")
            End If
        End If

        If Controller.ActiveSearch.Description = "CQS" Then
            RibbonControl1.SelectedPage = RibbonPage6
        Else
            RibbonControl1.SelectedPage = RibbonPage2
        End If
    End Sub

    ''' <summary>
    ''' The Id is not used. "Personal" is selected first and "CV" second, so if both pages share a
    ''' leaf, CV ends up in front.
    ''' </summary>
    Private Sub OnOpenContact(ByVal Id As String)
        'change the active form
        ShowTab("Personal")
        ShowTab("CV")
    End Sub

    Private Sub BarCheckItem8_CheckChanged(sender As Object, e As EventArgs) Handles BarCheckItem8.CheckedChanged
        Controller.CreateCallBacks = BarCheckItem8.Checked
    End Sub

    ''' <summary>
    ''' Every close request is cancelled, so users cannot remove pages and the panels stay bound to
    ''' them.
    ''' </summary>
    Private Sub OnTabPageCloseRequest(ByVal tg As Crownwood.DotNetMagic.Controls.TabbedGroups, ByVal e As Crownwood.DotNetMagic.Controls.TGCloseRequestEventArgs)
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Also reached through Controller.ShowTabForm. Selects only the first page, in leaf order,
    ''' whose title starts with name, and then stops. An empty name matches the very first page,
    ''' because StartsWith("") is True.
    ''' </summary>
    Private Sub ShowTab(ByVal name As String)
        Dim group As Crownwood.DotNetMagic.Controls.TabGroupLeaf = TabbedGroups1.FirstLeaf()
        Do While group IsNot Nothing
            For Each tp As Crownwood.DotNetMagic.Controls.TabPage In group.TabPages
                If tp.Title.StartsWith(name) Then
                    tp.Selected = True
                    Exit Sub
                End If
            Next
            group = TabbedGroups1.NextLeaf(group)
        Loop
    End Sub

    ''' <summary>
    ''' Makes the leaf holding the first matching page prominent, so it fills the tab area, but does
    ''' not select the page itself.
    ''' </summary>
    Private Sub ProminentTab(ByVal name As String)
        Dim group As Crownwood.DotNetMagic.Controls.TabGroupLeaf = TabbedGroups1.FirstLeaf()
        Do While group IsNot Nothing
            For Each tp As Crownwood.DotNetMagic.Controls.TabPage In group.TabPages
                If tp.Title.StartsWith(name) Then
                    TabbedGroups1.ProminentLeaf = group
                    Exit Sub
                End If
            Next
            group = TabbedGroups1.NextLeaf(group)
        Loop
    End Sub

    ''' <summary>
    ''' Clears prominence whichever leaf holds it, whatever name is passed. It then selects every
    ''' page whose title starts with name, in every leaf, rather than just the first one.
    ''' </summary>
    Private Sub CancelProminentTab(ByVal name As String)
        Dim group As Crownwood.DotNetMagic.Controls.TabGroupLeaf = TabbedGroups1.FirstLeaf()
        Do While group IsNot Nothing
            If TabbedGroups1.ProminentLeaf Is group Then TabbedGroups1.ProminentLeaf = Nothing
            For Each tp As Crownwood.DotNetMagic.Controls.TabPage In group.TabPages
                If tp.Title.StartsWith(name) Then tp.Selected = True
            Next
            group = TabbedGroups1.NextLeaf(group)
        Loop
    End Sub


    ''' <summary>
    ''' Going back to the first ribbon page restores the normal layout and brings the searches list
    ''' forward.
    ''' </summary>
    Private Sub Ribbon1_SelectedTabChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If RibbonControl1.SelectedPage Is RibbonControl1.Pages(0) Then
            CancelProminentTab("Searches List")
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires when the item is unchecked, so the Checked test acts only on
    ''' checking. BarCheckItem1 to BarCheckItem5 all follow the same order: reset, start the search,
    ''' switch to RibbonPage2, then select the results tab in TabControl1.
    ''' </summary>
    Private Sub BarCheckItem1_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckItem1.CheckedChanged
        If BarCheckItem1.Checked = True Then
            ClearSearchButtons()
            ShowTab("Personal")
            Controller.NewSearch("Contacts", "Candidates")
            RibbonControl1.SelectedPage = RibbonPage2
            TabControl1.SelectedTab = Controller.ResultsTab
        End If

    End Sub

    Private Sub BarCheckItem2_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckItem2.CheckedChanged
        If BarCheckItem2.Checked = True Then
            ClearSearchButtons()
            ShowTab("Personal")
            ' The flag is set before the quick search runs. ClearSearchButtons sets it back to
            ' False, so pressing any other search button turns it off.
            Controller.IsQuickCandidateSearch = True
            Controller.QuickSearchCandidates()
            RibbonControl1.SelectedPage = RibbonPage2
            TabControl1.SelectedTab = Controller.ResultsTab
        End If

    End Sub

    Private Sub BarCheckItem3_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckItem3.CheckedChanged
        If BarCheckItem3.Checked = True Then
            ClearSearchButtons()
            ShowTab("Personal")
            Controller.NewSearch("Contacts", "Clients")
            RibbonControl1.SelectedPage = RibbonPage2
            TabControl1.SelectedTab = Controller.ResultsTab
        End If
    End Sub

    Private Sub BarCheckItem4_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckItem4.CheckedChanged
        If BarCheckItem4.Checked = True Then
            ClearSearchButtons()
            Controller.NewSearch("Companies", "Companies")
            RibbonControl1.SelectedPage = RibbonPage2
            TabControl1.SelectedTab = Controller.ResultsTab
        End If
    End Sub

    Private Sub BarCheckItem5_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckItem5.CheckedChanged
        If BarCheckItem5.Checked = True Then
            ClearSearchButtons()
            Controller.NewSearch("Vacancies", "Vacancies")
            RibbonControl1.SelectedPage = RibbonPage2
            TabControl1.SelectedTab = Controller.ResultsTab
        End If

    End Sub

    ''' <summary>
    ''' Shared reset for the search buttons. It drops prominence, clears the quick-candidate flag
    ''' and brings the searches list forward.
    ''' </summary>
    Private Sub ClearSearchButtons()
        CancelProminentTab("Searches List")
        Controller.IsQuickCandidateSearch = False
        ShowTab("Searches List")
    End Sub


    ''' <summary>
    ''' Restores the plain title, clears the current results and drops prominence, so the layout
    ''' returns to normal.
    ''' </summary>
    Private Sub BarButtonItem36_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem36.ItemClick
        Controller.ResultsTab.Title = "Search Results"
        Controller.ClearCurrentResults()
        CancelProminentTab("Search Results")
    End Sub

    Private Sub BarButtonItem35_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem35.ItemClick
        SearchResults1.SelectAll()
    End Sub

    ''' <summary>
    ''' Does the same reset as BarButtonItem36, except that prominence is left as it is.
    ''' </summary>
    Private Sub Button13_Activate(sender As Object, e As EventArgs)
        Controller.ResultsTab.Title = "Search Results"
        Controller.ClearCurrentResults()
    End Sub



    ''' <summary>
    ''' Once the user file is gone, SetLayout falls back to the installed layout the next time the
    ''' form opens. The status message appears only when a file was actually deleted.
    ''' </summary>
    Private Sub BarButtonItem38_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem38.ItemClick
        Try
            If File.Exists(RRdata.ConfigObject.DataFolder & "\SMLayout3.xml") Then
                File.Delete(RRdata.ConfigObject.DataFolder & "\SMLayout3.xml")
                RSObjectModel.Application.ShowStatus(Me, "Layout will be default when form re-opened")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub BarButtonItem37_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem37.ItemClick
        Try
            ' The title is reset first so the file stores exactly "Search Results", which
            ' SetLayout's Select Case needs in order to rebind the results panel.
            Controller.ResultsTab.Title = "Search Results"
            TabbedGroups1.SaveControls = False
            TabbedGroups1.SaveConfigToFile(RRdata.ConfigObject.DataFolder & "\SMLayout3.xml")
            RSObjectModel.Application.ShowStatus(Me, "Layout details saved to file")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Button8_Activate(sender As Object, e As EventArgs)
        Controller.ShowMergePanel = Not Controller.ShowMergePanel
    End Sub

    ''' <summary>
    ''' An Outlook folder is required. BarEditItem2's subfolder is optional and becomes an empty
    ''' string when unset; the export handlers below read it the same way.
    ''' </summary>
    Private Sub BarButtonItem13_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem13.ItemClick
        If CType(BarEditItem1.EditValue, String) Is Nothing Then
            MessageBox.Show("Please select an Outlook folder")
            Exit Sub
        End If

        Dim subFolder As String = String.Empty
        If CType(BarEditItem2.EditValue, String) IsNot Nothing Then subFolder = CType(BarEditItem2.EditValue, String)
        SearchResults1.ToOutlookFolder(BarEditItem1.EditValue.Trim, subFolder)
    End Sub

    Private Sub BarButtonItem14_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem14.ItemClick
        Dim subFolder As String = String.Empty
        If CType(BarEditItem2.EditValue, String) IsNot Nothing Then subFolder = CType(BarEditItem2.EditValue, String)
        SearchResults1.ExportToWord(subFolder)
    End Sub

    Private Sub BarButtonItem16_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem16.ItemClick
        Dim subFolder As String = String.Empty
        If CType(BarEditItem2.EditValue, String) IsNot Nothing Then subFolder = CType(BarEditItem2.EditValue, String)
        SearchResults1.ExportToClipboard(subFolder)
    End Sub

    Private Sub BarButtonItem17_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem17.ItemClick
        Dim subFolder As String = String.Empty
        If CType(BarEditItem2.EditValue, String) IsNot Nothing Then subFolder = CType(BarEditItem2.EditValue, String)
        SearchResults1.ExportToXML(subFolder)
    End Sub

    Private Sub BarButtonItem15_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem15.ItemClick
        Dim subFolder As String = String.Empty
        If CType(BarEditItem2.EditValue, String) IsNot Nothing Then subFolder = CType(BarEditItem2.EditValue, String)
        SearchResults1.ExportOutlookCSV(subFolder)
    End Sub

    Private Sub BarButtonItem18_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem18.ItemClick
        SearchResults1.ExportCallList()
    End Sub

    Private Sub BarButtonItem21_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem21.ItemClick
        SearchResults1.ClearCompanyInfo()

    End Sub

    Private Sub Button20_Activate(sender As Object, e As EventArgs)
        SearchResults1.AddToHotList()
    End Sub

    Private Sub Button21_Activate(sender As Object, e As EventArgs)
        SearchResults1.RemoveFromHotList()
    End Sub

    Private Sub BarButtonItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        SearchResults1.TextSelected()
    End Sub

    ''' <summary>
    ''' Both check states are copied into the results panel just before the emails are sent.
    ''' </summary>
    Private Sub BarButtonItem2_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        SearchResults1.SevenDayCheck = BarCheckItem7.Checked
        SearchResults1.Newsletter = BarCheckItem6.Checked
        SearchResults1.EmailSelected()
    End Sub

    Private Sub BarButtonItem4_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem4.ItemClick
        SearchResults1.SendCVs()
    End Sub

    Private Sub BarButtonItem5_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem5.ItemClick
        SearchResults1.SetCallBack()
    End Sub

    Private Sub BarButtonItem6_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem6.ItemClick
        SearchResults1.SetInterview()
    End Sub

    Private Sub BarButtonItem7_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem7.ItemClick
        SearchResults1.AddShortlist()
    End Sub

    Private Sub BarButtonItem8_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem8.ItemClick
        SearchResults1.GetCompanyContacts(1)
    End Sub

    Private Sub BarButtonItem10_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem10.ItemClick
        SearchResults1.SetColumns()
    End Sub

    Private Sub BarButtonItem11_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem11.ItemClick
        SearchResults1.PrintList()
    End Sub

    ''' <summary>
    ''' Together with BarCheckItem7's handler, this keeps the results panel's flags in step with the
    ''' ribbon as soon as they change.
    ''' </summary>
    Private Sub BarCheckItem6_CheckedChanged(sender As Object, e As EventArgs) Handles BarCheckItem6.CheckedChanged
        SearchResults1.Newsletter = BarCheckItem6.Checked
    End Sub

    Private Sub BarCheckItem7_CheckedChanged(sender As Object, e As EventArgs) Handles BarCheckItem7.CheckedChanged
        SearchResults1.SevenDayCheck = BarCheckItem7.Checked
    End Sub

    Private Sub Button14_Activate(sender As Object, e As EventArgs)
        SearchResults1.SendGridUpload()
    End Sub

    Private Sub Button15_Activate(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Returns True once the form is closed and False when the user cancels. If an exception
    ''' occurs, it shows the message and returns the default False, and the Finally block always
    ''' restores the cursor.
    ''' </summary>
    Public Function CloseQuery() As Boolean
        Try
            'Close down
            DataSource.EndEdits()

            ' Looks up the current user's row by primary key. A null UserStatus is set to 0.
            ' Status 4 without the guest-save setting closes the form at once, with no prompt and
            ' no save.
            Dim dr As DataRow = RRdata.dtUsers.Rows.Find(RRdata.userId)
            If dr.IsNull("UserStatus") Then
                dr("UserStatus") = 0
                dr.EndEdit()
            ElseIf CInt(dr("UserStatus")) = 4 And Not CType(RSObjectModel.Application.Settings, Settings).CanGuestSaveChanges Then
                RSObjectModel.Application.ShowStatus(Me, "Changes cannot be saved for Guest user !")
                CloseDown()
                Return True
            End If
            ' Cancel returns before anything is cleared or disposed, so the form stays fully
            ' usable.
            Dim result As DialogResult = MessageBox.Show("Do you want to save any changes ?", "Search Closing", MessageBoxButtons.YesNoCancel)
            If result = Windows.Forms.DialogResult.Cancel Then
                Return False
            End If
            ' The vacancy is written to a new file only on Yes, for an active Contacts search, and
            ' when CurrentVacancy is not empty.
            If result = Windows.Forms.DialogResult.Yes AndAlso Controller.ActiveSearch IsNot Nothing AndAlso Controller.ActiveSearch.SearchTable = "Contacts" AndAlso Not String.IsNullOrEmpty(Controller.CurrentVacancy) Then
                SearchResults1.SaveVacancyToNewFile()
            End If
            ' These two tables are cleared after both Yes and No answers, before the save check
            ' runs.
            DataSource.CompaniesTable.Clear()
            DataSource.VacanciesTable.Clear()
            ' Or, not OrElse, is used, so SearchSelection.Serialise runs on every Yes even when
            ' dsData already has changes.
            If result = Windows.Forms.DialogResult.Yes AndAlso (dsData.HasChanges() Or SearchSelection.Serialise()) Then
                Cursor.Current = Cursors.WaitCursor
                RRdata.DataSave.SaveData(dsData)
            End If
            DataSource.DeleteTempFiles()

            ' The selection panel is closed before CloseDown disposes it and sets it to Nothing.
            ' Me.Close comes last, once all teardown is finished.
            SearchSelection.CloseForm()
            CloseDown()
            Me.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Handlers are removed first so that no event reaches a panel while it is being disposed.
    ''' After that come DataSource, the ribbon, the tab pages and leaves, each panel, and the
    ''' controller. An exception partway through stops the rest of the teardown and shows its text.
    ''' </summary>
    Private Sub CloseDown()
        Try
            Dim group As Crownwood.DotNetMagic.Controls.TabGroupLeaf
            RemoveHandler BarEditItem6.EditValueChanged, AddressOf BarEditItem6_EditValueChanged
            RemoveHandler Controller.ShowResultsPanel, AddressOf OnShowResults
            RemoveHandler TabbedGroups1.PageChanged, AddressOf TabbedGroups1_PageChanged
            RemoveHandler Controller.ShowTabForm, AddressOf ShowTab
            RemoveHandler DataSource.OnOpenContact, AddressOf OnOpenContact
            RemoveHandler RibbonControl1.SelectedPageChanged, AddressOf Ribbon1_SelectedTabChanged
            RemoveHandler TabbedGroups1.PageCloseRequest, AddressOf OnTabPageCloseRequest
            RemoveHandler BarCheckItem6.CheckedChanged, AddressOf BarCheckItem6_CheckedChanged
            RemoveHandler BarCheckItem7.CheckedChanged, AddressOf BarCheckItem7_CheckedChanged
            RemoveHandler BarCheckItem8.CheckedChanged, AddressOf BarCheckItem8_CheckChanged
            RemoveHandler BarCheckItem9.CheckedChanged, AddressOf BarCheckItem9_CheckedChanged
            RemoveHandler BarCheckItem10.CheckedChanged, AddressOf BarCheckItem10_CheckedChanged
            RemoveHandler BarCheckItem11.CheckedChanged, AddressOf BarCheckItem11_CheckedChanged
            RemoveHandler BarCheckItem13.CheckedChanged, AddressOf BarCheckItem13_CheckedChanged
            RemoveHandler BarCheckItem12.CheckedChanged, AddressOf BarCheckItem12_CheckedChanged

            DataSource.CloseForms()
            DataSource.CloseObjects()
            doc = Nothing
            DataSource.Dispose()
            DataSource = Nothing

            RibbonControl1.Dispose()
            RibbonControl1 = Nothing
            group = TabbedGroups1.FirstLeaf()

            ' Clears at most five leaves, with i running from 0 to 4; the check on i = 4 exits
            ' before NextLeaf is called again. Each page's panel is detached before the page is
            ' disposed, and the panels are disposed on their own below.
            For i As Integer = 0 To 4
                If group Is Nothing Then Exit For
                For Each tp As Crownwood.DotNetMagic.Controls.TabPage In group.TabPages
                    tp.Control = Nothing
                    tp.Dispose()
                Next
                group.TabPages.Clear()
                If i = 4 Then Exit For
                group = TabbedGroups1.NextLeaf(group)
            Next

            group = TabbedGroups1.FirstLeaf
            ' Only the first and last leaves are disposed directly, and then the container itself.
            TabbedGroups1.LastLeaf.Dispose()
            TabbedGroups1.FirstLeaf.Dispose()
            TabbedGroups1.Dispose()

            sectors.Dispose()
            sectors = Nothing

            candsList.Dispose()
            candsList = Nothing

            Logs.Dispose()
            Logs = Nothing

            Skills.Dispose()
            Skills = Nothing

            Personal.Dispose()
            Personal = Nothing

            CVPanel1.Dispose()
            CVPanel1 = Nothing

            objNotes.Dispose()
            objNotes = Nothing

            ShortList1.Dispose()
            ShortList1 = Nothing

            searcher = Nothing
            searchList = Nothing

            loadedObjects = Nothing

            SearchSelection.Dispose()
            SearchSelection = Nothing

            ' The controller's link to the results panel is cleared before Controller.CloseDown
            ' runs. SearchResults1 is disposed last, after the controller has been released.
            Controller.SearchResults = Nothing
            Controller.CloseDown()
            Controller = Nothing

            SearchResults1.Dispose()
            SearchResults1 = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub BarButtonItem40_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem40.ItemClick
        SearchResults1.Save(1)
    End Sub

    Private Sub BarButtonItem41_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem41.ItemClick
        SearchResults1.Save(2)
    End Sub

    Private Sub BarButtonItem12_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem12.ItemClick
        SearchResults1.Save(0)
    End Sub
End Class
