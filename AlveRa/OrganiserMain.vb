' Shows candidates as a grouped tile board. A drag whose CSV payload starts with "0" adds a
' candidate to OrgModel, and ShowBoard then rebinds the grid to OrgModel.GetCandidates and
' rebuilds its actions button. TileMenu stores the clicked tile's data-source row in currentIndex.
' The open, remove, status and text handlers all read OrgModel.CandidateList at that index, so
' they rely on TileMenu having run first. Moving a tile to another group passes that group's value
' to UpdateCollectionsStatus.
Imports DevExpress.XtraGrid.Views.Tile
Imports DevExpress.Utils
Imports Settings = AlveRa.Settings

Public Class OrganiserMain
    Private OrgModel As New OrganiserModel
    Private contactId As String
    Private ContextMenu1 As New ContextMenu
    Private currentIndex As Integer
    Private Sub OrganiserMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Form1.AccordionControlElement3_Click(Me, Nothing)
        TileView1.ViewCaption = "Organiser - Drag in Candidates"
    End Sub
    ''' <summary>
    ''' Each call binds a fresh GetCandidates result and clears ContextButtons before adding one, so
    ''' repeated refreshes never stack duplicate action buttons.
    ''' </summary>
    Private Sub ShowBoard()
        GridControl1.DataSource = OrgModel.GetCandidates()
        TileView1.RefreshData()
        TileView1.OptionsKanban.ShowGroupBackground = DefaultBoolean.True
        TileView1.OptionsTiles.LayoutMode = DevExpress.XtraGrid.Views.Tile.TileViewLayoutMode.List
        TileView1.ColumnSet.GroupColumn.SortMode = DevExpress.XtraGrid.ColumnSortMode.Value
        TileView1.ContextButtons.Clear()

        Dim btnEdit = New ContextButton()
        btnEdit.AlignmentOptions.Panel = ContextItemPanel.Top
        btnEdit.AlignmentOptions.Position = ContextItemPosition.Center
        btnEdit.ImageOptionsCollection.ItemNormal.Image = My.Resources.HamburgerMenu_16x
        btnEdit.ToolTip = "Actions menu"
        AddHandler btnEdit.Click, AddressOf TileMenu
        TileView1.ContextButtons.Add(btnEdit)
    End Sub

    Private Sub GridControl1_DragEnter(sender As Object, e As DragEventArgs) Handles GridControl1.DragEnter
        ' Accepts every drag so that DragDrop is always reached, and the payload is checked there
        ' instead.
        e.Effect = DragDropEffects.All
    End Sub

    Private Sub GridControl1_DragDrop(sender As Object, e As DragEventArgs) Handles GridControl1.DragDrop
        Dim dataObj As DataObject = e.Data
        If dataObj.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
            ' For example, the payload "0,123" gives source "0", so "123" goes to AddCandidate,
            ' while a first field of "1" shows the prompt instead.
            Dim split() As String = dataObj.GetData(DataFormats.CommaSeparatedValue, False).split(",")
            Dim source As String = split(0)
            If source = "0" Then
                OrgModel.AddCandidate(split(1))
                ShowBoard()
            Else
                MessageBox.Show("Please drag in a Candidate")
            End If
        End If
    End Sub

    Private Sub TileView1_ItemCustomize(sender As Object, e As DevExpress.XtraGrid.Views.Tile.TileViewItemCustomizeEventArgs) Handles TileView1.ItemCustomize
        Dim view As DevExpress.XtraGrid.Views.Tile.TileView = CType(sender, DevExpress.XtraGrid.Views.Tile.TileView)
        Dim banner As String = view.GetRowCellValue(e.RowHandle, "Banner").ToString()
        ' An empty banner leaves the tile's default colour.
        If Not String.IsNullOrEmpty(banner) Then
            e.Item("Banner").Appearance.Normal.BackColor = Me.GetLabelColor(banner)
        End If
    End Sub
    ''' <summary>
    ''' The match is case-sensitive, so "red" or any unlisted name falls through to the grey
    ''' #969696.
    ''' </summary>
    Private Function GetLabelColor(ByVal label As String) As Color
        Dim returnColor As Color
        Select Case label
            Case "Red"

                returnColor = System.Drawing.ColorTranslator.FromHtml("#f06562")
            Case "Green"
                returnColor = System.Drawing.ColorTranslator.FromHtml("#1fb876")
            Case "Yellow"
                returnColor = System.Drawing.ColorTranslator.FromHtml("#fca90a")
            Case "Blue"
                returnColor = System.Drawing.ColorTranslator.FromHtml("#3399FF")
            Case "Orange"
                returnColor = System.Drawing.ColorTranslator.FromHtml("#FF8000")
            Case Else
                returnColor = System.Drawing.ColorTranslator.FromHtml("#969696")
        End Select

        Return returnColor

    End Function
    Private Sub TileMenu(sender As Object, e As DevExpress.Utils.ContextItemClickEventArgs)
        Dim rect As Rectangle = e.ScreenBounds
        ' The row handle is converted to a data-source index because the action handlers index
        ' CandidateList by that position, not by view handle.
        Dim rowHandle = CType(e.DataItem, TileViewItem).RowHandle
        currentIndex = TileView1.GetDataSourceRowIndex(rowHandle)  ' this is the place in the datatable the row is
        ' The menu is rebuilt on every click, so items from a previous tile or settings state
        ' never linger.
        ContextMenu1.MenuItems.Clear()
        ContextMenu1.MenuItems.Add("Open Candidate Form", Sub() OnOpenForm())
        ContextMenu1.MenuItems.Add("Remove from list", Sub() OnRemove())

        ' The status submenu appears only when the application settings report IsSupplyRoom as
        ' false.
        If Not CType(RSObjectModel.Application.Settings, Settings).IsSupplyRoom Then
            Dim stat As MenuItem = ContextMenu1.MenuItems.Add("Change Status")
            AddStatuses(stat)
        End If

        ContextMenu1.MenuItems.Add("Send Text", Sub() OnText())
        ContextMenu1.MenuItems.Add("Refresh", Sub() ShowBoard())
        ' ScreenBounds is in screen coordinates, and ContextMenu.Show expects a point relative to
        ' the form passed to it, hence PointToClient.
        Dim loc As Point = Me.PointToClient(rect.Location)
        ContextMenu1.Show(Me, loc)
    End Sub
    Private Sub AddStatuses(ByVal item As MenuItem)
        Dim all = RRdata.menuSource.CandidateStatus()
        For Each rowView As DataRowView In all
            ' Every status item shares OnChangeStatus, which takes the new status from the clicked
            ' item's text, so the StatusValue string is both label and value.
            item.MenuItems.Add(rowView("StatusValue").ToString(), New EventHandler(AddressOf OnChangeStatus))
        Next
    End Sub
    Public Sub RefreshData()
        ShowBoard()
    End Sub
    Private Sub TileView1_ItemDrop(sender As Object, e As DevExpress.XtraGrid.Views.Tile.ItemDropEventArgs) Handles TileView1.ItemDrop
        ' ListSourceRowIndex identifies the moved candidate, and GroupColumnValue is the value of
        ' the group it was dropped into.
        Dim dataSourceRowIndex As Object = e.ListSourceRowIndex
        OrgModel.UpdateCollectionsStatus(dataSourceRowIndex, e.GroupColumnValue.ToString)
        ShowBoard()
    End Sub

    Private Sub OnOpenForm()
        ' A candidate with an empty ContactId is skipped, so nothing opens.
        If Not String.IsNullOrEmpty(OrgModel.CandidateList(currentIndex).ContactId) Then
            RRdata.DisplayForms.ShowForm(GetType(Contact2), OrgModel.CandidateList(currentIndex).CandidateName, OrgModel.CandidateList(currentIndex).ContactId, OrgModel.CandidateList(currentIndex).Descriptor)
        End If
    End Sub
    Private Sub OnRemove()
        If Not String.IsNullOrEmpty(OrgModel.CandidateList(currentIndex).ContactId) Then
            OrgModel.RemoveCandidate(OrgModel.CandidateList(currentIndex).ContactId)
            ShowBoard()
        End If
    End Sub
    Private Sub OnChangeStatus(ByVal sender As Object, ByVal e As EventArgs)
        ' The sender is the clicked status MenuItem, whose Text (a StatusValue from AddStatuses)
        ' is read late-bound as the new status.
        OrgModel.UpdateContactStatus(OrgModel.CandidateList(currentIndex).ContactId, sender.text)
        ShowBoard()
    End Sub
    Private Sub OnText()
        Dim rows = RRdata.dtServices.Select
        ' The text is sent only when at least one row in dtServices has ServiceType 2 or 23;
        ' otherwise the click does nothing.
        If rows.Count(Function(p) p("ServiceType") = 2 Or p("ServiceType") = 23) Then
            OrgModel.SendText(OrgModel.CandidateList(currentIndex).ContactId, currentIndex)
        End If
    End Sub

    Private Sub RefreshViewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefreshViewToolStripMenuItem.Click
        ShowBoard()
    End Sub

    ''' <summary>
    ''' Returns True whether or not shutdown succeeded; a failure only shows a message.
    ''' </summary>
    Public Function CloseQuery() As Boolean
        Try
            OrgModel.CloseDown()
            OrgModel = Nothing
            GridControl1.Dispose()
            Return True
        Catch ex As Exception
            MessageBox.Show("Error in closing")
        End Try
        Return True
    End Function
End Class
