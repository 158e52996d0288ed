''' <summary>
''' Lists the current user's saved searches, stored as Attachments rows of type 31 in the search
''' control's data set, as icons named by their Folder value. The constructor binds to the active
''' document's SearchControl and subscribes to its save event, so saves there add or update rows
''' here. Load merges this user's rows from the server before the first listing. The handlers use
''' the selected item's index directly as a view row index.
''' </summary>
Public Class CVSearches
    Dim dvAttachments As DataView
    Dim CVSControl As SearchControl
    Dim dsdata As DataSet
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.CVSControl = CType(RSObjectModel.Application.ActiveDocument.DataObject, SearchControl)
        dsdata = CVSControl.GetDataSet
        dvAttachments = New DataView(dsdata.Tables("Attachments"))
        AddHandler CVSControl.OnSaveSearch, AddressOf OnSaveSearch
    End Sub
    Private Sub CVSearches_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ListView1.View = View.LargeIcon
        Me.ListView1.LargeImageList = Me.ImageList1
        ' Quotes in the user id are doubled so the id stays one string literal in the filter.
        dsdata.Merge(RRdata.DataServer.SelectFromTable("Attachments", _
        String.Format("AttachmentType = 31 AND ID = '{0}'", Replace(Convert.ToString(RRdata.userId), "'", "''"))))

        ShowAttachments()
    End Sub
    Private Sub ShowAttachments()
        Me.ListView1.Items.Clear()
        ' CurrentRows hides rows marked deleted, and the empty filter undoes OnSaveSearch's name
        ' filter, so item n always matches view row n.
        dvAttachments.RowStateFilter = DataViewRowState.CurrentRows
        dvAttachments.RowFilter = ""
        Dim drv As DataRowView
        If dvAttachments.Count <> 0 Then
            For Each drv In dvAttachments
                Me.ListView1.Items.Add(drv("Folder").ToString, 0)
            Next
        End If
    End Sub
    Private Sub SearchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchToolStripMenuItem.Click
        Try
            Dim SelectedItems As ListView.SelectedIndexCollection = ListView1.SelectedIndices
            If SelectedItems.Count = 0 Then Exit Sub
            With dvAttachments(SelectedItems(0))
                ' Ref followed by Text rejoins the search string that OnSaveSearch split.
                Me.CVSControl.RunSavedSearch(.Item("Folder").ToString, .Item("Ref").ToString & .Item("Text").ToString)
                CVSControl.ShowTab("Search Assistant")
            End With
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DeleteSearchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteSearchToolStripMenuItem.Click
        Try
            Dim SelectedItems As ListView.SelectedIndexCollection = ListView1.SelectedIndices
            If SelectedItems.Count = 0 Then Exit Sub
            ' Delete only marks the row; the relisting drops it through the CurrentRows state
            ' filter.
            Me.dvAttachments(SelectedItems(0)).Delete()
            ShowAttachments()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub OnSaveSearch(ByVal name As String, ByVal searchString As String)
        ' Filtering by the quoted name finds an existing entry, so saving under a used name
        ' overwrites it.
        dvAttachments.RowFilter = String.Format("Folder = '{0}'", Replace(name, "'", "''"))
        Dim drv As DataRowView
        If dvAttachments.Count > 0 Then
            drv = dvAttachments(0)
        Else
            drv = dvAttachments.AddNew
            ' The user id and type 31 make Load's query select this row.
            drv(0) = RSObjectModel.Application.Factory.GetStringKey
            drv.Item("Id") = RRdata.userId
            drv("AttachmentType") = 31
            drv("Folder") = name
        End If
        drv("Text") = ""
        ' For 250 characters, Ref gets characters 0-199 and Text the last 50; shorter strings
        ' leave Text empty.
        If searchString.Length > 200 Then
            drv("Ref") = searchString.Substring(0, 200)
            drv("Text") = searchString.Substring(200, searchString.Length - 200)
        Else
            drv("Ref") = searchString
        End If
        drv.EndEdit()
        ShowAttachments()
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        Dim SelectedItems As ListView.SelectedIndexCollection = ListView1.SelectedIndices
        If Not SelectedItems.Count = 0 Then
            ' Unlike the Search menu item, this has no error handler.
            With dvAttachments(SelectedItems(0))
                Me.CVSControl.RunSavedSearch(.Item("Folder").ToString, .Item("Ref").ToString & .Item("Text").ToString)
                CVSControl.ShowTab("Search Assistant")
            End With
        End If
    End Sub
End Class
