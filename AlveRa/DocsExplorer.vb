''' <summary>
''' Lists the document templates returned by RRdata.DataFiles.GetTemplatesList("Documents") in a
''' one-column grid, showing each name without its extension. Load builds dtDocs and binds it
''' through BindingSource1 before ShowData fills it, and docsList keeps the full names in the same
''' order as the rows, so a grid row index selects the file. The mouse handlers share iGridRow,
''' DragRectangle and iCurrentClick. A left press arms a drag box, and moving out of it starts a CSV
''' drag. Releasing inside the box twice on the same row opens the document in a Browser form.
''' Context-menu items add or remove a Settings row with Id 148 that marks the selected file as a
''' Call Script.
''' </summary>
Public Class DocsExplorer

    ''' <summary>
    ''' System drag threshold, read in Load and used as the size of the drag box.
    ''' </summary>
    Private dragsize As Size
    ''' <summary>
    ''' Box around the last left press; Empty means no drag is armed, and MouseUp sets it back to
    ''' Empty.
    ''' </summary>
    Private DragRectangle As Rectangle
    Private iGridRow As Integer
    ''' <summary>
    ''' Row of the previous click release, or -1 when none is pending, so that a second release on
    ''' the same row opens the document.
    ''' </summary>
    Private iCurrentClick As Integer = -1
    Private dtDocs As DataTable
    ''' <summary>
    ''' Full template names, index-aligned with dtDocs rows because ShowData adds rows in list
    ''' order.
    ''' </summary>
    Private docsList As ArrayList

    Private Sub DocsExplorer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' ListTable must run first, because ShowData exits when dtDocs is Nothing.
            ListTable()

            BindingSource1.DataSource = dtDocs

            DataGridView1.DataSource = BindingSource1

            dragsize = SystemInformation.DragSize
            If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then Call Style(RSObjectModel.Application.UIStyle)
            With DataGridView1
                .RowsDefaultCellStyle.BackColor = SystemColors.Window
                .DefaultCellStyle.Font = New Font("Tahoma", 8, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                .RowHeadersVisible = False
                .ColumnHeadersVisible = False
                .AutoGenerateColumns = True
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .MultiSelect = False
                .AutoResizeColumns()
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .GridColor = Color.Gainsboro
                .DefaultCellStyle.SelectionBackColor = Color.Gainsboro
                .DefaultCellStyle.SelectionForeColor = SystemColors.ControlText
            End With

            Call ShowData()

            DataGridView1.ClearSelection()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        ' Added outside the Try, so it is attached even if setup fails; Disposed detaches it.
        AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected

    End Sub

    Private Sub DocsExplorer_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
    End Sub

    Private Sub OnUIStyleSelected(ByVal source As Object, e As RSObjectModel.StringArgs)
        Style(e.Data)
    End Sub

    ''' <summary>
    ''' Whatever string is passed, it applies the IDE visual style and the window background.
    ''' </summary>
    Private Sub Style(ByVal Style As String)
        TitleBar1.Style = Crownwood.DotNetMagic.Common.VisualStyle.IDE
        Me.BackColor = SystemColors.Window
    End Sub

    Private Sub ListTable()
        Dim FilenameColumn As DataColumn
        dtDocs = New DataTable

        'next define and add first Column to the Table
        FilenameColumn = New DataColumn
        FilenameColumn.DataType = Type.GetType("System.String")
        FilenameColumn.ColumnName = "Filename"
        dtDocs.Columns.Add(FilenameColumn)

    End Sub

    Public Sub ShowData()
        Dim drDocs As DataRow

        ' Called before Load has built the table, this does nothing.
        If dtDocs Is Nothing Then Exit Sub
        If docsList IsNot Nothing Then docsList.Clear()
        dtDocs.Clear()
        'get the list of documents from the DataFiles-Templates directory
        docsList = RRdata.DataFiles.GetTemplatesList("Documents")
        If docsList Is Nothing Then Exit Sub
        If docsList.Count > 0 Then
            For Each Document As String In docsList
                'add row to table
                drDocs = dtDocs.NewRow
                ' For example, "Letter.docx" is shown as "Letter", while docsList keeps
                ' "Letter.docx" for opening and dragging.
                drDocs(0) = System.IO.Path.GetFileNameWithoutExtension(Document)
                dtDocs.Rows.Add(drDocs)
            Next
        End If
        DataGridView1.ClearSelection()


    End Sub

    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        Try
            Dim hti As DataGridView.HitTestInfo = DataGridView1.HitTest(e.X, e.Y)
            Me.iGridRow = hti.RowIndex
            ' A press on empty grid space gives -1 and leaves the drag box unchanged.
            If Me.iGridRow < 0 Then Return
            If e.Button = Windows.Forms.MouseButtons.Right Then Return
            If BindingSource1.Count = 0 Then Return

            ' Centres the box on the press point; with a 4x4 drag size at (100,50), it spans from
            ' (98,48) with size 4x4.
            Me.DragRectangle = New Rectangle(New Point(CInt(e.X - (Me.dragsize.Width / 2)), CInt(e.Y - (Me.dragsize.Height / 2))), dragsize)

        Catch

        End Try

    End Sub

    Private Sub DataGridView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseMove

        If (e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left Then
            ' A drag starts only once a box is armed and the pointer has left it with the left
            ' button held.
            If Not Me.DragRectangle = System.Drawing.Rectangle.Empty And Not Me.DragRectangle.Contains(e.X, e.Y) Then
                Try

                    Dim x As String

                    ' Payload is "23,Templates\Documents\<name>,Templates\Documents,<name>", using
                    ' the full name from docsList.
                    x = "23,Templates\Documents\" + docsList(iGridRow) + "," + "Templates\Documents," + docsList(iGridRow)
                    'dropString + Templates/Documents,template
                    Dim data As New DataObject(DataFormats.CommaSeparatedValue, x)
                    ' DoDragDrop blocks until the drop finishes or is cancelled.
                    DataGridView1.DoDragDrop(data, DragDropEffects.Copy)
                Catch
                End Try
            End If
        End If


    End Sub

    Private Sub DataGridView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseUp
        Try
            If (e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left Then
                Dim hti As DataGridView.HitTestInfo = DataGridView1.HitTest(e.X, e.Y)
                Me.iGridRow = hti.RowIndex
                If Me.iGridRow < 0 Then Return

                ' Counts as a click only when no drag was armed or the pointer stayed inside the
                ' box.
                If Not (Not Me.DragRectangle = System.Drawing.Rectangle.Empty And Not Me.DragRectangle.Contains(e.X, e.Y)) Then
                    ' The first release records the row and the second on that row opens it; a
                    ' release on another row just re-records.
                    If iCurrentClick = iGridRow Then
                        Cursor.Current = Cursors.WaitCursor
                        'open the selected document
                        Dim file As String = RRdata.FileServer.ToTempFile("Templates\Documents\" + docsList(iGridRow))
                        If file Is Nothing Then Exit Sub
                        Dim form As Browser = CType(RRdata.DisplayForms.ShowForm(GetType(Browser), "Browser"), Browser)
                        form.SitesList()
                        form.Page(file)
                        RRdata.FileServer.AddToDeleteList(file)
                        iCurrentClick = -1
                    Else
                        iCurrentClick = iGridRow
                    End If

                End If
            End If

            ' Disarms the drag so that later moves without a new press do not start one.
            Me.DragRectangle = System.Drawing.Rectangle.Empty


        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub RefreshListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefreshListToolStripMenuItem.Click
        ShowData()
    End Sub

    Private Sub SetAsCallScriptToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetAsCallScriptToolStripMenuItem.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim i As Integer = DataGridView1.SelectedRows(0).Index
        ' The selected grid index addresses dtDocs directly, because the grid is bound to it row
        ' for row.
        Dim fname As String = dtDocs.Rows(i).Item(0).ToString
        Dim dtSettings As DataTable
        Dim row As DataRow

        If String.IsNullOrEmpty(fname) Then Exit Sub

        dtSettings = RSObjectModel.Application.CustomTables.Tables("Settings")
        ' Single quotes are doubled for the filter syntax, so "Bob's" becomes "Bob''s"; an
        ' existing match blocks a duplicate entry.
        If dtSettings.Select(String.Format("Id=148 AND StrValue1='{0}'", fname.Replace("'", "''"))).Length > 0 Then
            MessageBox.Show("The selected file is already a Call Script")
            Exit Sub
        End If
        row = dtSettings.NewRow
        ' The first column takes a fresh key from the application factory.
        row.Item(0) = RSObjectModel.Application.Factory.GetStringKey()
        row.Item("Id") = 148
        row.Item("Username") = "Admin"
        row.Item("StrValue1") = fname
        row.EndEdit()
        ' Only the in-memory Settings table is changed here.
        dtSettings.Rows.Add(row)
        MessageBox.Show("Call Script created")

    End Sub

    Private Sub CancelCallScriptToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelCallScriptToolStripMenuItem.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim rows() As DataRow
        Dim i As Integer = DataGridView1.SelectedRows(0).Index
        Dim fname As String = dtDocs.Rows(i).Item(0).ToString
        Dim dtSettings As DataTable

        If String.IsNullOrEmpty(fname) Then Exit Sub

        dtSettings = RSObjectModel.Application.CustomTables.Tables("Settings")
        rows = dtSettings.Select(String.Format("Id=148 AND StrValue1='{0}'", fname.Replace("'", "''")))
        If rows.Length = 0 Then
            MessageBox.Show("The selected file is not a Call Script")
            Exit Sub
        End If
        ' Only the first match is removed, since the set handler refuses duplicates.
        rows(0).Delete()
        MessageBox.Show("The selected file is no longer a Call Script")

    End Sub
End Class
