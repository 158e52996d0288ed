' A data-bound grid of customers taken from the controller's customer model, sorted by company and
' filtered by a company-name prefix typed in the tool strip box. Double-click and menu items pass
' the selected row's ids to the controller or factory to open views, e-mail, call-backs or
' financial data. A mouse press records a row and a drag rectangle; moving outside that rectangle
' starts a drag carrying "0,ContactId". Drops with that prefix go to the model. Deleting a row and
' removing clients both check the user's rights first. A controller event rebinds the grid when
' the customer list changes.
Imports RSFunctions2
Imports RSObjectModel
Public Class CustomerList
    Private Controller As Controller
    ''' <summary>
    ''' Set once on load from the system drag threshold, then used to size DragRectangle around each
    ''' press.
    ''' </summary>
    Private dragsize As Size
    ''' <summary>
    ''' Rectangle.Empty means no drag is armed; MouseMove starts a drag only when this is set and
    ''' the pointer has left it.
    ''' </summary>
    Private DragRectangle As Rectangle
    ''' <summary>
    ''' Row under the last press on a cell, right clicks included; the drag payload and the
    ''' financial menu item read this row, not the grid selection.
    ''' </summary>
    Private index As Integer
    Sub New(ctrl As Controller)
        ' This call is required by the designer.
        InitializeComponent()
        Me.Controller = ctrl

    End Sub
    Private Sub CustomerList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dragsize = SystemInformation.DragSize
        With DataGridView1
            .AllowUserToDeleteRows = True
            .AllowDrop = True
            .AllowUserToAddRows = False
            .ReadOnly = True
            .AutoResizeColumns()
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.SelectionForeColor = System.Drawing.SystemColors.HighlightText
            .DefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight
            .BackgroundColor = Color.White
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.White
            .GridColor = Color.Gainsboro
            .RowHeadersVisible = False
            .ColumnHeadersVisible = False

        End With
        ' The grid binds through BindingSource1, so its row indexes are positions in the sorted,
        ' filtered binding list; every handler indexes BindingSource1 with them.
        BindingSource1.DataSource = Controller.CustomersModel.ClientList
        DataGridView1.DataSource = BindingSource1
        BindingSource1.Sort = "Company ASC"
        With DataGridView1
            .Columns("Company").Visible = True
            .Columns("ContactId").Visible = False
            .Columns("CompanyId").Visible = False
            .Columns("Email").Visible = False
            ' Mono's grid fills its width again only on a layout, not when columns are hidden.
            .PerformLayout()
        End With
        ' Subscribed only after the first bind, so a list update cannot rebind before the columns
        ' are set up.
        AddHandler Controller.CustomersListUpdated, AddressOf OnListUpdated
    End Sub
    Private Sub OnListUpdated()
        ' Rebinds to the model's dtCustomers and sets the sort again, so the list stays ordered by
        ' company after each update.
        BindingSource1.DataSource = Controller.CustomersModel.dtCustomers
        DataGridView1.DataSource = BindingSource1
        BindingSource1.Sort = "Company ASC"
        DataGridView1.Refresh()
    End Sub
    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim i As Integer = DataGridView1.SelectedRows(0).Index
        ' Column 0 of the row, its CompanyId and Company values, and today's date are passed in
        ' that order.
        Controller.ShowClientView(CStr(BindingSource1(i)(0)), BindingSource1(i)("CompanyId").ToString, BindingSource1(i)("Company").ToString, Date.Today)
    End Sub
    Private Sub DataGridView1_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DataGridView1.UserDeletingRow
        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            ' The delete is cancelled up front, so the row stays if a rights check fails or an
            ' exception is thrown. It is allowed again only after the model has handled the
            ' deletion.
            e.Cancel = True

            Select Case Application.LoginName
                ' Admin or the controller's current user fall through to the deletion; any other
                ' login must be a manager.
                Case "Admin", Controller.CurrentUser

                Case Else
                    If Not CBool(Application.Settings.IsManager) Then
                        MessageBox.Show("You cannot remove another User's Client !")
                        Exit Sub
                    End If
            End Select

            Dim RowInd = e.Row.Index
            Controller.CustomersModel.OnClientDeleted(BindingSource1(RowInd)(0).ToString)
            e.Cancel = False
            BindingSource1.EndEdit()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub DataGridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseDown
        Dim hitTestInfo As DataGridView.HitTestInfo
        hitTestInfo = DataGridView1.HitTest(e.X, e.Y)
        If hitTestInfo.Type = DataGridViewHitTestType.Cell Then
            ' Stored before the button check, so a right click still picks the row for later menu
            ' actions.
            index = hitTestInfo.RowIndex
            If index >= 0 Then
                'Remember the point where the mouse down occurred. 
                'The DragSize indicates the size that the mouse can 
                'move before a drag event should be started.                
                If e.Button <> MouseButtons.Right Then
                    'Create a rectangle using the DragSize, with the mouse position being
                    'at the center of the rectangle.
                    DragRectangle = New Rectangle(New Point(e.X - (dragsize.Width / 2),
                                                   e.Y - (dragsize.Height / 2)),
                        dragsize)
                End If
            End If
        End If

    End Sub

    Private Sub DataGridView1_DragEnter(sender As Object, e As DragEventArgs) Handles DataGridView1.DragEnter
        ' Every effect is accepted on entry; DragDrop then ignores any data that lacks the
        ' expected prefix.
        e.Effect = DragDropEffects.All
    End Sub
    Private Sub DataGridView1_DragDrop(sender As Object, e As DragEventArgs) Handles DataGridView1.DragDrop
        Dim dat As DataObject = e.Data
        If dat.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
            Dim values As String() = dat.GetData(DataFormats.CommaSeparatedValue, False).split(",")
            Dim kind As Integer
            ' Data built by MouseMove, such as "0,C12", splits into "0" and "C12". Only a first
            ' field that parses to 0 sends the second field to the model.
            If Integer.TryParse(values(0), kind) AndAlso kind = 0 Then 'genmailinstance
                Controller.custModel.OnDraggedClient(values(1))
            End If
        End If
    End Sub
    Private Sub DataGridView1_MouseMove(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseMove
        If ((e.Button And MouseButtons.Left) = MouseButtons.Left) AndAlso
            (DragRectangle <> Rectangle.Empty And
            Not DragRectangle.Contains(e.X, e.Y)) Then

            'Proceed with the drag-and-drop, passing in the list item.                    
            Try
                Dim dataObj As New DataObject(DataFormats.CommaSeparatedValue, "0," + BindingSource1(index)("ContactId")) ' "0" = genmailinstance
                DataGridView1.DoDragDrop(dataObj, DragDropEffects.Copy)
                ' Cleared after DoDragDrop returns, so a new press is needed before the next drag.
                DragRectangle = Rectangle.Empty
            Catch

            End Try

        End If
    End Sub
    Public Sub CloseForm()
        ' The Boolean result is discarded.
        CloseRequested()
    End Sub
    Public Function CloseRequested() As Boolean
        ' Returns True unconditionally, so closing is never refused.
        Return True

    End Function

    Private Sub EmailSeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmailSeToolStripMenuItem.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim i As Integer = DataGridView1.SelectedRows(0).Index
        Controller.ShowEmailer(CStr(BindingSource1(i)("ContactId")))
    End Sub

    Private Sub LectedClientToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LectedClientToolStripMenuItem.Click

    End Sub

    Private Sub SetCallBackToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetCallBackToolStripMenuItem.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim i As Integer = DataGridView1.SelectedRows(0).Index
        Controller.CreateCallBack(CStr(BindingSource1(i)("ContactId")))
    End Sub

    Private Sub ShowClientsFormToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowClientsFormToolStripMenuItem.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim i As Integer = DataGridView1.SelectedRows(0).Index
        RSObjectModel.Application.Factory.ShowContact(BindingSource1(i)("ContactId").ToString, BindingSource1(i)("DisplayName").ToString, 1)
    End Sub
    Private Sub RefreshListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefreshListToolStripMenuItem.Click
        Controller.CustomersModel.Refresh()
    End Sub

    Private Sub RemoveClientFromListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveClientFromListToolStripMenuItem.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        ' This needs administrator rights, which is stricter than the manager check used for the
        ' grid's own row deletion.
        If Not Application.Settings.IsAdministrator Then
            MessageBox.Show("You don't have permission to remove Clients")
            Exit Sub
        End If

        ' The ids are collected before any deletion, because the refresh afterwards rebinds the
        ' grid and changes its rows.
        Dim clientList As New List(Of String)
        For Each row As DataGridViewRow In DataGridView1.SelectedRows
            clientList.Add(BindingSource1(row.Index)("ContactId").ToString)
        Next
        Try

            Cursor.Current = Cursors.WaitCursor
            For Each acon As String In clientList
                ' Each selected ContactId deletes its Collections rows by ObjectId, with single
                ' quotes doubled inside the SQL literal. The list is refreshed once after the
                ' loop.
                Application.DataService.Datasave.SQLNonQuery(String.Format("Delete From Collections where ObjectId='{0}'", acon.Replace("'", "''")))
            Next
            Controller.CustomersModel.Refresh()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub ShowClientFinancialToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowClientFinancialToolStripMenuItem.Click


        ' Uses the row from the last mouse press rather than the selected row.
        Dim clientForm = Application.Factory.GetBSClientData(BindingSource1(index)("ContactId").ToString)
        clientForm.ShowDialog()
        clientForm.dispose()

    End Sub


    Private Sub ToolStripTextBox1_KeyUp(sender As Object, e As KeyEventArgs) Handles ToolStripTextBox1.KeyUp
        If ToolStripTextBox1.TextLength = 0 Then
            BindingSource1.RemoveFilter()
            Exit Sub
        End If
        ' Prefix match: typing "ac" gives the filter "Company Like 'ac*'". A typed * % [ or ] is
        ' bracketed, so it is matched as itself.
        BindingSource1.Filter = String.Format("Company Like '{0}*'", LikeText(ToolStripTextBox1.Text.Trim))

    End Sub

    Private Sub ToolStripTextBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles ToolStripTextBox1.MouseDown
        ' Clicking the box empties it and drops the filter, so every customer shows again before
        ' new text is typed.
        ToolStripTextBox1.Clear()
        BindingSource1.RemoveFilter()
    End Sub
End Class
