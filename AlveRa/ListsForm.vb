''' <summary>
''' A named contact list (Collections rows, through ListsModel): open a list or make one (Private,
''' Team or Public), add contacts to it from a spreadsheet with a ContactId column, remove contacts,
''' delete the list. A double-click opens the contact. Several can be open, each in its own tab.
''' </summary>
Public Class ListsForm
    Private ReadOnly Datasource As New BusinessComponent
    Private ReadOnly Model As ListsModel

    Public Sub New()
        InitializeComponent()
        ' ListsModel logs through the document's data object, so that is set first.
        RSObjectModel.Application.ActiveDocument.DataObject = Datasource
        Model = New ListsModel
        ToolStripComboBox1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Binds the grid only once, when it has no source and the model has a table; later calls just
    ''' refresh the caption and the item count in the status bar. The hidden id columns stay in the
    ''' grid because the remove and double-click handlers read them.
    ''' </summary>
    Private Sub ShowList()
        If DataGridView1.DataSource Is Nothing AndAlso Model.ListTable IsNot Nothing Then
            DataGridView1.DataSource = Model.ListTable
            For Each name As String In {"ListItemId", "ContactId", "Descriptor"}
                DataGridView1.Columns(name).Visible = False
            Next
        End If
        ToolStripLabel1.Text = If(Model.CurrentListName = "", "No List", Model.CurrentListName)
        RSObjectModel.Application.ShowStatus(Me, DataGridView1.Rows.Count.ToString & " Items")
    End Sub

    ''' <summary>
    ''' The chosen list's name, id and access are copied into the model while the dialog is still
    ''' alive; a Cancel or an empty id leaves the current list unchanged.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Using listSelect As New ListSelection(2)
            If listSelect.ShowDialog = DialogResult.Cancel OrElse String.IsNullOrEmpty(listSelect.SelectedListId) Then Exit Sub
            Model.CurrentListName = listSelect.SelectedListName
            Model.CurrentListId = listSelect.SelectedListId
            Model.CurrentAccess = listSelect.SelectedAccess
        End Using
        Model.GetListContacts(Model.CurrentListId, False)
        ShowList()
    End Sub

    ''' <summary>
    ''' The access text comes from the combo box, which the constructor starts on its first item.
    ''' </summary>
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        Dim access As String = ToolStripComboBox1.Text
        Dim teamId As String = ""
        ' Team lists need the user's TeamId from their row in dtUsers; an empty TeamId stops here
        ' before any name is asked for.
        If access = "Team" Then
            teamId = RRdata.dtUsers.Rows.Find(RRdata.userId)("TeamId").ToString
            If teamId = "" Then
                MessageBox.Show("You are not in a team")
                Exit Sub
            End If
        End If
        Dim name As String = InputBox("Please enter the name of the new list", "New List").Trim
        If name = "" Then Exit Sub
        ' A non-empty return from CreateList counts as success.
        If Model.CreateList(name, access, teamId, 2) <> "" Then
            Model.CurrentAccess = access
            ShowList()
        End If
    End Sub

    ''' <summary>
    ''' Nothing happens without a current list, and the list is reloaded only when the spreadsheet
    ''' import reports True.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        If Model.CurrentListId = "" Then Exit Sub
        If Model.InputFromExcel(Model.CurrentListName, Model.CurrentListId) Then
            Model.GetListContacts(Model.CurrentListId, False)
            ShowList()
        End If
    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        If MessageBox.Show("Remove the selected contacts from the list ?", "Remove Selected", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
        ' Each selected row is removed by its hidden ListItemId, and the list is reloaded once
        ' after the loop.
        For Each row As DataGridViewRow In DataGridView1.SelectedRows
            Model.DeleteCollectionRecord(CType(row.DataBoundItem, DataRowView)("ListItemId").ToString)
        Next
        Model.GetListContacts(Model.CurrentListId, False)
        ShowList()
    End Sub

    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
        If Model.CurrentListId = "" Then Exit Sub
        ' Private lists can be deleted by anyone, but Team and Public lists only when the settings
        ' mark the user as a manager.
        If Model.CurrentAccess <> "Private" AndAlso Not CType(RSObjectModel.Application.Settings, Settings).IsManager Then
            MessageBox.Show("You must be a Manager to delete a Team or Public list")
            Exit Sub
        End If
        If MessageBox.Show("Are you sure you want to delete the current list ?", "Delete List", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then Exit Sub
        Model.DeleteList()
        ShowList()
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' A header click gives a row index of -1, which is ignored.
        If e.RowIndex < 0 Then Exit Sub
        Dim row As DataRowView = CType(DataGridView1.Rows(e.RowIndex).DataBoundItem, DataRowView)
        ' A null Descriptor opens the contact as RRModule.Clients.
        RSObjectModel.Application.Factory.ShowContact(row("ContactId").ToString, row("DisplayName").ToString, If(IsDBNull(row("Descriptor")), RRModule.Clients, CInt(row("Descriptor"))))
    End Sub

    ''' <summary>
    ''' Never cancels the close; the model is closed down first.
    ''' </summary>
    Public Function CloseQuery() As Boolean
        Model.CloseDown()
        Return True
    End Function
End Class
