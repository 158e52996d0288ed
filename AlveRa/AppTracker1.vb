' Shows one candidate's application progress as a tile board and runs follow-up actions from each
' tile. Dropping a candidate row as comma-separated text sets contactId and candidateName, and
' ShowBoard then rebinds the grid to TrackerModel1.GetData for that id. Clicking a tile's context
' button stores that tile's data-source index in currentIndex, and the tile's TrackerEvent picks
' which menu appears. Every menu action then reads the same ApplicantDataList entry through
' currentIndex. Send CV, shortlist and longlist actions host a borderless form in the right panel
' of SplitContainer1, reuse it by name, and collapse the panel again when that form raises
' CloseForm.
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Tile

Public Class AppTracker1
    ''' <summary>
    ''' Values run from Candidate = 0 to Interviews = 4; the raw numbers in TileMenu's cases follow
    ''' this same numbering, while its named cases use Applicant.APPEvent.
    ''' </summary>
    Enum APPEvent
        Candidate
        CVSent
        Longlisted
        Shortlisted
        Interviews
    End Enum

    ''' <summary>
    ''' Built in Load around a dataset limited to the tables listed there, then passed to every side
    ''' form and email window.
    ''' </summary>
    Private Datasource As BusinessComponent
    Private dsData As DataSet
    Private TrackerModel1 As New TrackerModel 'model data

    ''' <summary>
    ''' Stays Nothing until the first candidate is dropped; ShowBoard, the email windows and the
    ''' side forms all key off it.
    ''' </summary>
    Private contactId As String
    ''' <summary>
    ''' Shown as the board caption until a candidate is dropped.
    ''' </summary>
    Private candidateName As String = "Drag in a Candidate"
    Dim ContextMenu1 As New ContextMenu
    ''' <summary>
    ''' Set only by TileMenu, so every menu action works on the tile whose button was clicked last.
    ''' </summary>
    Dim currentIndex As Integer
    Private SendCVForm As SendCV
    ''' <summary>
    ''' One instance serves both the shortlist and longlist actions, switched between them by
    ''' SetListType.
    ''' </summary>
    Private ToShortlistForm As ToShortlist


    Private Sub AppTracker1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the board shows until a side form is needed.
        SplitContainer1.Panel2Collapsed = True

        Datasource = New BusinessComponent
        Dim ad As New ArrayList From {
        "LogItems",
        "LogDataIndex",
        "LogData",
        "Contacts",
        "Vacancies",
        "Journal"
            }
        'dataset is not filled here 
        dsData = RRdata.DataProperties.GetSubDataSet(ad)
        ' now assign the filled dataset to your bzobject
        Datasource.SetDataset = dsData
        'set up the front screen 

        Form1.AccordionControlElement3_Click(Me, Nothing)

    End Sub
    ''' <summary>
    ''' Public entry point for rebuilding the board for the current candidate.
    ''' </summary>
    Public Sub RefreshData()

        ShowBoard()
    End Sub
    Private Sub GridControl1_DragEnter(sender As Object, e As DragEventArgs) Handles GridControl1.DragEnter
        ' Collapsing the side panel during a drag gives the whole width back to the board.
        e.Effect = DragDropEffects.All
        SplitContainer1.Panel2Collapsed = True
    End Sub

    ''' <summary>
    ''' Expects comma-separated text whose first field is a type flag ("0" means candidate), the
    ''' second a contact id and the third a name, e.g. "0,C12,Name" sets contactId to "C12". Data in
    ''' any other format is ignored without a message.
    ''' </summary>
    Private Sub GridControl1_DragDrop(sender As Object, e As DragEventArgs) Handles GridControl1.DragDrop
        Dim dt = CType(e.Data, DataObject)
        If dt.GetDataPresent(DataFormats.CommaSeparatedValue, False) = True Then
            Dim head As String() = dt.GetData(DataFormats.CommaSeparatedValue, False).split(",")
            Select Case head(0)
                Case "0" 'we dragged a candidate (only one row)
                    ' Dropping the candidate already on the board does nothing, so the board is
                    ' not rebuilt needlessly.
                    If head(1) <> contactId Then
                        Datasource.FindContact(head(1))
                        contactId = head(1)
                        candidateName = head(2)
                        ShowBoard()

                    End If
                Case Else
                    MessageBox.Show("Please drag in a Candidate")
            End Select
        End If
    End Sub

    Public Sub ShowBoard()
        TileView1.ViewCaption = candidateName 'the person
        ' Clearing the data source first makes the grid rebind even if GetData returns the same
        ' list object as before.
        Me.GridControl1.DataSource = Nothing
        ' find the rows for this person
        Me.GridControl1.DataSource = TrackerModel1.GetData(contactId)

        TileView1.RefreshData()

        TileView1.OptionsKanban.ShowGroupBackground = DefaultBoolean.True
        TileView1.OptionsTiles.LayoutMode = DevExpress.XtraGrid.Views.Tile.TileViewLayoutMode.List
        TileView1.ColumnSet.GroupColumn.SortMode = ColumnSortMode.Value
        ' Clear the default context buttons, and create a new button.
        TileView1.ContextButtons.Clear()
        ' ShowBoard runs on every drop, refresh and panel close, so the Clear above keeps exactly
        ' one button and one TileMenu handler.
        Dim btn As New ContextButton()
        btn.AlignmentOptions.Panel = ContextItemPanel.Top
        btn.AlignmentOptions.Position = ContextItemPosition.Far
        btn.ImageOptionsCollection.ItemNormal.Image = My.Resources.HamburgerMenu_16x

        btn.ToolTip = "Actions menu"
        AddHandler btn.Click, AddressOf TileMenu
        ' Add the specified button to the TileView.
        TileView1.ContextButtons.Add(btn)
    End Sub
    Private Sub OnAddLog(ByVal sender As Object, ByVal e As ContextItemClickEventArgs)
    End Sub
    Private Sub TileMenu(ByVal sender As Object, ByVal e As ContextItemClickEventArgs)
        'get the data
        Dim rect = e.ScreenBounds

        ' The row handle is turned into a data-source index so it matches the position in
        ' ApplicantDataList even when tiles are grouped or sorted.
        Dim CurrentRowHandle = CType(e.DataItem, DevExpress.XtraGrid.Views.Tile.TileViewItem).RowHandle
        currentIndex = TileView1.GetDataSourceRowIndex(CurrentRowHandle)
        ' check which menu to call
        Select Case TrackerModel1.ApplicantDataList(currentIndex).TrackerEvent
            ' Cases mix Applicant.APPEvent members with raw numbers; an Interviews tile (4) shows
            ' no menu.
            Case Applicant.APPEvent.Candidate
                ShowCandidateMenu(rect)
            Case 1  ' CVSent
                ShowCVSentMenu(rect)
            Case Applicant.APPEvent.Shortlisted
                ShowShortlistedMenu(rect)
            Case 2  ' Longlisted
                ShowLonglistedMenu(rect)
            Case 4 ' Interview
                Return

        End Select
    End Sub
    ''' <summary>
    ''' Each menu is rebuilt from scratch so items from a previously shown menu never carry over.
    ''' </summary>
    Private Sub ShowCandidateMenu(rect As Rectangle)
        ' should just be a mail to option
        ContextMenu1.MenuItems.Clear()
        ContextMenu1.MenuItems.Add("Open Candidate Form", New EventHandler(Sub() OnOpenForm()))
        ContextMenu1.MenuItems.Add("E-Mail Candidate", New EventHandler(Sub() OnEmailCandidate()))
        ContextMenu1.MenuItems.Add("Send CV", New EventHandler(Sub() OnSendCV()))
        'get screen location of the item (does not have an offset, so need to find relationship with the form)
        Dim Location1 As Point = Me.PointToClient(rect.Location)
        ContextMenu1.Show(Me, Location1)
    End Sub
    ''' <summary>
    ''' A CV-sent tile offers client actions and moves the candidate on to a longlist or shortlist.
    ''' </summary>
    Private Sub ShowCVSentMenu(rect As Rectangle)
        ' either an email to contact (hiring manager), to the candidate, or to the vacancy, or open the relevant form of the contact, or for the candidate or vacancy
        ContextMenu1.MenuItems.Clear()
        ContextMenu1.MenuItems.Add("Open Client Form", New EventHandler(Sub() OnOpenClientForm()))
        ContextMenu1.MenuItems.Add("E-Mail Client", New EventHandler(Sub() OnEmailClient()))
        ContextMenu1.MenuItems.Add("Open Candidate Form", New EventHandler(Sub() OnOpenForm()))
        ContextMenu1.MenuItems.Add("Add to Longlist", New EventHandler(Sub() OnAddToLonglist()))
        ContextMenu1.MenuItems.Add("Add to Shortlist", New EventHandler(Sub() OnAddToShortlist()))
        ' need to get the position of the tile and then offset the values by the offset of the form
        Dim Location1 As Point = Me.PointToClient(rect.Location)
        ContextMenu1.Show(Me, Location1)
    End Sub
    ''' <summary>
    ''' Shortlisted and longlisted tiles offer only the vacancy form.
    ''' </summary>
    Private Sub ShowShortlistedMenu(rect As Rectangle)
        ' open the vacancy, (can allow to remove the candidate from this shortlist)
        ContextMenu1.MenuItems.Clear()
        ContextMenu1.MenuItems.Add("Open Vacancy", New EventHandler(Sub() OnOpenVacancy()))
        Dim Location1 As Point = Me.PointToClient(rect.Location)
        ContextMenu1.Show(Me, Location1)
    End Sub
    Private Sub ShowLonglistedMenu(rect As Rectangle)
        ' open the vacancy (can allow to remove the candidate from this longlist)
        ContextMenu1.MenuItems.Clear()
        ContextMenu1.MenuItems.Add("Open Vacancy", New EventHandler(Sub() OnOpenVacancy()))
        Dim Location1 As Point = Me.PointToClient(rect.Location)
        ContextMenu1.Show(Me, Location1)
    End Sub
    ''' <summary>
    ''' The address comes from the clicked tile, but the recipient name is the board's candidate;
    ''' any failure is shown in full in a message box.
    ''' </summary>
    Private Sub OnEmailCandidate()
        'we have the contact Id and Name already 
        ' but make sure we have the node id for the first node under the appropriate client node

        Try
            Dim recipientEmail As Object = TrackerModel1.ApplicantDataList(currentIndex).ApplicantEmail
            Dim om = New OutlookDirect(Me, contactId, recipientEmail, Datasource)
            om.RecipientName = candidateName
            om.ShowEmail()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The email and name come from the tile's client fields, while contactId is still the board
    ''' candidate's id and goes to OutlookDirect with them.
    ''' </summary>
    Private Sub OnEmailClient()
        'we have the contact Id and Name already 
        ' but make sure we have the node id for the first node under the appropriate client node

        Try
            Dim recipientEmail As Object = TrackerModel1.ApplicantDataList(currentIndex).ClientEmail
            Dim om = New OutlookDirect(Me, contactId, recipientEmail, Datasource)
            om.RecipientName = TrackerModel1.ApplicantDataList(currentIndex).ClientName 'nodename
            om.ShowEmail()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the candidate's contact form using the tile's name and Descriptor together with the
    ''' board's contactId.
    ''' </summary>
    Private Sub OnOpenForm()
        RRdata.DisplayForms.ShowForm(GetType(Contact2), TrackerModel1.ApplicantDataList(currentIndex).ApplicantName, contactId, TrackerModel1.ApplicantDataList(currentIndex).Descriptor)
    End Sub

    ''' <summary>
    ''' Uses the same Contact2 form type as the candidate, but keyed by the tile's client id and
    ''' RRModule.Clients.
    ''' </summary>
    Private Sub OnOpenClientForm()
        With TrackerModel1.ApplicantDataList(currentIndex)
            RRdata.DisplayForms.ShowForm(GetType(Contact2), .ClientName, .ClientId, RRModule.Clients)
        End With

    End Sub
    ''' <summary>
    ''' The vacancy form is located by the tile's company and job number.
    ''' </summary>
    Private Sub OnOpenVacancy()
        With TrackerModel1.ApplicantDataList(currentIndex)
            RRdata.DisplayForms.ShowForm(GetType(Vacancy3), .Company, .JobNumber)
        End With
    End Sub
    ''' <summary>
    ''' The splitter is placed at three quarters of the width, e.g. width 1000 gives 750, leaving
    ''' the right quarter for the form. The form is created and registered on first use; the second
    ''' lookup then refreshes it for the current candidate, so after a new drop it shows the new
    ''' person.
    ''' </summary>
    Private Sub OnSendCV()
        SplitContainer1.SplitterDistance = Me.Width * 3 / 4
        SplitContainer1.Panel2Collapsed = False
        Dim i = FindFormIndex(SplitContainer1.Panel2, "SendCV")
        If i = -1 Then
            SendCVForm = New SendCV(Datasource)
            SendCVForm.CandidateName = candidateName
            SendCVForm.Setup(contactId)
            AddHandler SendCVForm.CloseForm, AddressOf OnClosePanel
            SetPanel(0, SendCVForm, "SendCV") 'set to panel0
        End If
        i = FindFormIndex(SplitContainer1.Panel2, "SendCV")
        If i >= 0 Then
            SendCVForm.CandidateName = candidateName
            SendCVForm.Setup(contactId)
            SplitContainer1.Panel2.Controls(i).BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Shares the "ToShortlist" panel entry with the longlist action; SetListType and Reset on
    ''' every call switch the one form to shortlist mode for the clicked tile's applicant. The
    ''' CloseForm handler is attached only when the form is created, so it fires once per close.
    ''' </summary>
    Private Sub OnAddToShortlist()
        SplitContainer1.SplitterDistance = Me.Width * 3 / 4
        SplitContainer1.Panel2Collapsed = False
        Dim i As Integer
        Dim Applicant1 As Applicant = TrackerModel1.ApplicantDataList(currentIndex)
        ' check that if already a longlist, that it should not show again
        If FindFormIndex(SplitContainer1.Panel2, "ToShortlist") = -1 Then
            ToShortlistForm = New ToShortlist(Datasource, Applicant1)
            ToShortlistForm.SetListType("shortlist", "Add Candidate to Shortlist(s)")
            AddHandler ToShortlistForm.CloseForm, AddressOf OnClosePanel
            SetPanel(0, ToShortlistForm, "ToShortlist") 'set to panel0
        End If
        i = FindFormIndex(SplitContainer1.Panel2, "ToShortlist")
        If i >= 0 Then
            ToShortlistForm.SetListType("shortlist", "Add Candidate to Shortlist(s)")
            ToShortlistForm.Reset(Applicant1)
            SplitContainer1.Panel2.Controls(i).BringToFront()
        End If

        ' When the tile's applicant has Tag 27, its job number is preloaded into the form.
        If Applicant1.Tag = 27 Then ' Vacancy
            ToShortlistForm.AddVacancy(Applicant1.JobNumber)

        End If

    End Sub
    ''' <summary>
    ''' Same flow as OnAddToShortlist on the same form instance, switched to longlist mode.
    ''' </summary>
    Private Sub OnAddToLonglist()
        SplitContainer1.SplitterDistance = Me.Width * 3 / 4
        SplitContainer1.Panel2Collapsed = False
        Dim i As Integer
        Dim Applicant1 As Applicant = TrackerModel1.ApplicantDataList(currentIndex)
        If FindFormIndex(SplitContainer1.Panel2, "ToShortlist") = -1 Then
            ToShortlistForm = New ToShortlist(Datasource, Applicant1)
            ToShortlistForm.SetListType("longlist", "Add Candidate to Longlist(s)")
            AddHandler ToShortlistForm.CloseForm, AddressOf OnClosePanel
            SetPanel(0, ToShortlistForm, "ToShortlist") 'set to panel0
        End If
        i = FindFormIndex(SplitContainer1.Panel2, "ToShortlist")
        If i >= 0 Then
            ToShortlistForm.SetListType("longlist", "Add Candidate to Longlist(s)")
            ToShortlistForm.Reset(Applicant1)
            SplitContainer1.Panel2.Controls(i).BringToFront()
        End If

        If Applicant1.Tag = 27 Then ' Vacancy
            ToShortlistForm.AddVacancy(Applicant1.JobNumber)

        End If

    End Sub
    ''' <summary>
    ''' Rebuilding the board after the side form closes lets the tiles show what that form changed.
    ''' </summary>
    Private Sub OnClosePanel()

        SplitContainer1.Panel2Collapsed = True
        ShowBoard()


    End Sub

    ''' <summary>
    ''' Reads the Banner column for each tile and colours the tile's banner element to match; an
    ''' empty value keeps the default look.
    ''' </summary>
    Private Sub TileView1_ItemCustomize(sender As Object, e As TileViewItemCustomizeEventArgs) Handles TileView1.ItemCustomize
        Dim label As String = CType(sender, TileView).GetRowCellValue(e.RowHandle, "Banner").ToString()
        If Not String.IsNullOrEmpty(label) Then
            e.Item("Banner").Appearance.Normal.BackColor = GetLabelColor(label)
        End If
    End Sub
    ''' <summary>
    ''' Matches the four names exactly; any other text gets the grey fallback.
    ''' </summary>
    Private Function GetLabelColor(ByVal label As String) As Color
        Select Case label
            Case "Red"
                Return ColorTranslator.FromHtml("#f06562")
            Case "Green"
                Return ColorTranslator.FromHtml("#1fb876")
            Case "Yellow"
                Return ColorTranslator.FromHtml("#fca90a")
            Case "Blue"
                Return ColorTranslator.FromHtml("#3399FF")
        End Select

        Return ColorTranslator.FromHtml("#969696")
    End Function

    ''' <summary>
    ''' Returns the position of the first child with that Name, or -1; callers use the position
    ''' directly with Controls(i).
    ''' </summary>
    Private Function FindFormIndex(cont As Control, formName As String) As Integer
        Dim i As Integer = 0
        For Each ctl As Control In cont.Controls
            If String.Equals(ctl.Name, formName) Then
                Return i
            End If
            i += 1
        Next

        Return -1 ' was not found
    End Function

    ''' <summary>
    ''' Turning off TopLevel is required before a form can be added to another control's Controls
    ''' collection. The Name set here is what FindFormIndex searches for, and the returned value is
    ''' that index.
    ''' </summary>
    Private Function SetPanel(panel As Integer, form As Form, header As String) As Integer
        form.Name = header
        form.TopLevel = False

        form.Location = New Point(0, 0)
        form.Dock = DockStyle.Fill
        form.FormBorderStyle = FormBorderStyle.None
        form.Show()

        SplitContainer1.Panel2.Controls.Add(form)
        Return FindFormIndex(SplitContainer1.Panel2, header)
    End Function
    ''' <summary>
    ''' Brings the first child with the given Name to the front and reports whether one was found.
    ''' </summary>
    Private Function LookForForm(cont As DevExpress.XtraEditors.SidePanel, formName As String) As Boolean
        For Each ctl As Control In cont.Controls
            If String.Equals(ctl.Name, formName) Then
                ctl.BringToFront()
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Drops the data references and disposes the grid; True is returned on every path, and an
    ''' error only adds a message box.
    ''' </summary>
    Public Function CloseQuery() As Boolean
        Try
            If Not Datasource Is Nothing Then
                Datasource = Nothing
            End If

            TrackerModel1 = Nothing

            Me.GridControl1.Dispose()
            Return True
        Catch
            MessageBox.Show("Error in closing")
        End Try

        Return True

    End Function

End Class
