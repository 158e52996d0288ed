' Shows CV files from a file store in a grid and lets the user find them by file name or by
' calendar date, then open, drag out, upload, rename, delete, copy, send or scan them for e-mail
' addresses. Load fills the shared table RRdata.dtCVs, wraps it in the view dvCVs and binds that
' view to the grid. Every later search clears and refills the same table, so the grid follows
' without rebinding. AssignedCVs and CVFolder together choose which store is listed, and two menu
' items switch them as a pair. File paths are built from the dvCVs row at the grid's row index, so
' the grid must show the view's rows in the view's order.
Imports RSObjectModel

Public Class CVsGrid
    Inherits System.Windows.Forms.Form

#Region "Declaration"
    Private sSearch As String = ""
    ''' <summary>
    ''' Column name put into the LIKE filter built by TextBox1_KeyUp.
    ''' </summary>
    Private sCVSearch As String = "Filename"
    Private dvCVs As DataView
    Private sFile As String
    Private dragsize As Size
    Private DragRectangle As Rectangle
    ''' <summary>
    ''' Row under the last mouse press or release, or the grid's current row on Enter; -1 or less
    ''' means no row was hit.
    ''' </summary>
    Private iGridRow As Integer
    ''' <summary>
    ''' Row waiting for a second click to open it; -1 means no click is pending.
    ''' </summary>
    Private iCurrentClick As Integer = -1
    Private alGrid As New ArrayList
    Private dPreDate As Date = "01 Jan 1999"
    Private dStartDate As Date = Date.Today
    Private dEndDate As Date = Date.Today
    ''' <summary>
    ''' Formatted into every query as "Assigned = True" or "Assigned = False", so it must change
    ''' together with CVFolder.
    ''' </summary>
    Private AssignedCVs As Boolean = False 'show CVs in db or CandidateCVs folder
    ''' <summary>
    ''' Prefix, with its trailing backslash, put before Folder\Filename in every store path.
    ''' </summary>
    Private CVFolder As String = "CVDatabase\"
    Private DataSource As BusinessComponent
    ''' <summary>
    ''' Upload subfolder name: two-digit month then four-digit year, no separator; set once at load.
    ''' </summary>
    Private monthFolder As String
    ''' <summary>
    ''' True gives a prefix match ('text*') and False a contains match ('*text*').
    ''' </summary>
    Private startsWith As Boolean = True
    Private WinWord As Microsoft.Office.Interop.Word.Application
    Private doc As Microsoft.Office.Interop.Word.Document
    Private tempFile As String

    Public Event PanelLabel(ByVal Name As String, ByVal Tab As Object)

#End Region

#Region "Public Methods"

    Public Sub New()
        InitializeComponent()
        AddHandler ToolStripMenuItem3.Click, AddressOf ToolStripMenuItem3_Click
    End Sub

#End Region

#Region "Private Methods"

    Private Sub CVsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' With no data files the form opens empty: no query, no binding and no handlers
            ' attached.
            If RRdata.DataFiles Is Nothing Then Exit Sub

            dragsize = SystemInformation.DragSize

            If Not String.IsNullOrEmpty(Application.UIStyle) Then Style(Application.UIStyle)

            Dim datDateFrom As Date = Date.Today.Subtract(New TimeSpan(5, 0, 0, 0))
            ' Loads the last five days: the date five days before today at midnight, plus the
            ' Assigned flag of the current store.
            RRdata.dtCVs = RRdata.DataFiles.GetCVList(String.Format("DateAdded >= '{0}T00:00:00' AND Assigned = {1}", datDateFrom.ToString("yyyy-MM-dd"), AssignedCVs))
            dvCVs = New DataView(RRdata.dtCVs)
            ' Only current rows are shown, so a row removed with Delete leaves the grid at once.
            dvCVs.RowStateFilter = DataViewRowState.CurrentRows
            dvCVs.Sort = "FileName ASC"

            With DataGridView1
                .DataSource = dvCVs

                .AllowUserToResizeColumns = True

                .RowsDefaultCellStyle.BackColor = SystemColors.Window
                .DefaultCellStyle.Font = New Font("Tahoma", 8, FontStyle.Regular, GraphicsUnit.Point, 0)
                .RowHeadersVisible = False
                .ColumnHeadersVisible = False

                .AutoGenerateColumns = True
                .MultiSelect = True
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                .Show()

                Dim cultureInfo As System.Globalization.CultureInfo
                Dim previousCultureInfo As System.Globalization.CultureInfo
                Dim currentThread As System.Threading.Thread

                currentThread = System.Threading.Thread.CurrentThread
                previousCultureInfo = currentThread.CurrentCulture
                Try

                    ' en-US uses the Gregorian calendar, so the month folder name is the same
                    ' whatever the user's culture.
                    cultureInfo = New Globalization.CultureInfo("en-US") 'temporary set culture to one that is en-US format. Reset → finally block
                    currentThread.CurrentCulture = cultureInfo
                    monthFolder = Date.Today.ToString("MMyyyy")


                Catch ex As Exception

                Finally
                    currentThread.CurrentCulture = previousCultureInfo 'reset in case another thread borrows this culture/thread

                End Try
                ' The Send CV menu appears only if at least one Services row has ServiceType 16;
                ' SendCVToolStripMenuItem_Click lists the same rows.
                If Application.CustomTables.Tables("Services").Select("ServiceType = 16").Length > 0 Then
                    SendCVToolStripMenuItem.Visible = True
                End If
            End With

            ' Hides the extra columns after each binding, including each refill done by GetCVs.
            AddHandler DataGridView1.DataBindingComplete, AddressOf OnBindingComplete
            AddHandler Application.OnSetStyle, AddressOf OnUIStyleSelected

            AddHandler DataGridView1.CellFormatting, AddressOf DataGridView1_CellFormatting
        Catch ex As Net.Sockets.SocketException
            Application.ShowStatus(Me, "CV Service not available")
        Catch ex As Exception
            MessageBox.Show("Cannot load CVs: " & ex.Message)
        End Try
    End Sub

    Public Sub SetFocus()
        DataGridView1.Focus()
    End Sub

    Public Sub InputFocus()
        TextBox1.Focus()
    End Sub

    Private Sub OnBindingComplete(ByVal sender As Object, ByVal e As DataGridViewBindingCompleteEventArgs)
        For Each column As DataGridViewColumn In DataGridView1.Columns
            ' Compared in lower case, so "FileName" and "Filename" both stay visible.
            If column.Name.ToLower <> "filename" Then
                'hide columns
                DataGridView1.Columns(column.Name).Visible = False
            End If
        Next

        DataGridView1.AutoResizeColumns()
    End Sub

    Private Sub OnUIStyleSelected(ByVal source As Object, ByVal e As StringArgs)
        Style(e.Data)
    End Sub

    ''' <summary>
    ''' The Style argument is not read; every call applies the same fixed Office2003 title style and
    ''' window colours.
    ''' </summary>
    Private Sub Style(ByVal Style As String)
        TitleBar1.Style = Crownwood.DotNetMagic.Common.VisualStyle.Office2003
        MonthCalendar1.TitleBackColor = System.Drawing.SystemColors.InactiveCaption

        MonthCalendar1.BackColor = SystemColors.Window
        DataGridView1.BackgroundColor = SystemColors.Window
        DataGridView1.RowsDefaultCellStyle.BackColor = SystemColors.Window
        TextBox1.BackColor = SystemColors.Window
        Me.BackColor = SystemColors.Window
    End Sub

    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
    End Sub

    ''' <summary>
    ''' Runs a DataView-style filter against the current store and replaces the contents of
    ''' RRdata.dtCVs with the result.
    ''' </summary>
    Private Sub GetCVs(ByVal Selection As Object)
        ' The table is cleared before the empty check, so an empty selection leaves the grid
        ' empty.
        RRdata.dtCVs.Clear()

        If Selection = "" Then
            Exit Sub
        End If

        Try

            ' The store filter is always appended, so callers pass only the name or date part.
            For Each dr As DataRow In RRdata.DataFiles.GetCVList(Selection + String.Format(" AND Assigned = {0}", AssignedCVs)).Rows
                RRdata.dtCVs.ImportRow(dr)
            Next

            Application.ShowStatus(Me, "Ready")
        Catch ex As Net.Sockets.SocketException
            Application.ShowStatus(Me, "CV Service not available")
        Catch ex As Exception
            MessageBox.Show("Cannot search CVs: " & ex.Message)
        End Try
    End Sub

    Private Sub TextBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    If TextBox1.Text.Trim = "" Then Exit Sub

                    If startsWith Then
                        ' Apostrophes are doubled so the text cannot end the quoted literal; for
                        ' example "cv" in Name mode gives "Filename LIKE 'cv*'".
                        GetCVs(String.Format("{1} LIKE '{0}*'", TextBox1.Text.Trim.Replace("'", "''"), sCVSearch))
                    Else
                        GetCVs(String.Format("{1} LIKE '*{0}*'", TextBox1.Text.Trim.Replace("'", "''"), sCVSearch))
                    End If

                    If DataGridView1.Rows.Count > 0 Then DataGridView1.Focus()
                ' Down arrow moves from the search box into the grid, and DataGridView1_KeyDown's
                ' Up on row 0 moves back.
                Case Keys.Down
                    If DataGridView1.Rows.Count > 0 Then DataGridView1.Focus()
            End Select
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        'Do not display error dialog box - eliminates non-fatal error caused by vertical scrolling
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Enter opens the current CV in the Browser form, in the same way as a second click in
    ''' DataGridView1_MouseUp.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Dim DGR As DataGridViewRow = DataGridView1.CurrentRow
                iGridRow = DGR.Index

                If iGridRow < 0 Then Exit Sub

                ' The CV is copied to a local temporary file first; Nothing means no copy was
                ' made, so nothing is opened.
                Dim sFile As String = RRdata.FileServer.ToTempFile(CVFolder + dvCVs(iGridRow).Item(1) + "\" + dvCVs(iGridRow).Item(0))
                If sFile Is Nothing Then Exit Sub

                With CType(RRdata.DisplayForms.ShowForm(GetType(Browser), "Browser"), Browser)
                    .SitesList()
                    .Page(sFile)
                End With

                ' The temporary copy is registered for deletion only after the browser has been
                ' given it.
                RRdata.FileServer.AddToDeleteList(sFile)

                ' Stops the grid from also handling Enter by moving to the next row.
                e.SuppressKeyPress = True
            End If

            If e.KeyCode = Keys.Up Then
                If DataGridView1.CurrentRow.Index = 0 Then TextBox1.Focus()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Arms a possible drag. DataGridView1_MouseMove starts it, and DataGridView1_MouseUp treats
    ''' the release as a click while the drag is still armed.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        Try
            Dim hti As DataGridView.HitTestInfo = DataGridView1.HitTest(e.X, e.Y)
            iGridRow = hti.RowIndex
            If iGridRow < 0 Then Exit Sub

            ' Right clicks and an empty view do not arm a drag.
            If e.Button = Windows.Forms.MouseButtons.Right Then Exit Sub
            If dvCVs.Count = 0 Then Exit Sub

            ' Centres a SystemInformation.DragSize box on the press point; for a 4x4 drag size at
            ' (100,50) the box starts at (98,48).
            DragRectangle = New Rectangle(New Point(e.X - (dragsize.Width / 2), e.Y - (dragsize.Height / 2)), dragsize)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DataGridView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseMove
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            ' The drag starts only while the left button is held and the pointer has left the
            ' armed box.
            If DragRectangle <> Rectangle.Empty And Not DragRectangle.Contains(e.X, e.Y) Then

                Try
                    ' Drag data is comma-separated text: 2, the full store path, the folder, then
                    ' the file name.
                    Dim vData As String = "2," + CVFolder + dvCVs(iGridRow).Item("Folder") + "\" + dvCVs(iGridRow).Item("Filename") + "," + dvCVs(iGridRow).Item("Folder") + "," + dvCVs(iGridRow).Item("Filename")
                    Dim objDragDropData As New DataObject(DataFormats.CommaSeparatedValue, vData)
                    DataGridView1.DoDragDrop(objDragDropData, DragDropEffects.Copy)
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    Private Sub DataGridView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseUp
        Try
            If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
                Dim hti As DataGridView.HitTestInfo = DataGridView1.HitTest(e.X, e.Y)
                iGridRow = hti.RowIndex
                If iGridRow < 0 Then Exit Sub

                ' A release inside the armed box, or with no box armed, counts as a click rather
                ' than a drag.
                If Not (DragRectangle <> Rectangle.Empty And Not DragRectangle.Contains(e.X, e.Y)) Then
                    ' A second click on the same row opens the CV; a click on any other row makes
                    ' that row the pending one.
                    If iCurrentClick = iGridRow Then
                        Dim sFile As String = RRdata.FileServer.ToTempFile(CVFolder + dvCVs(iGridRow).Item(1) + "\" + dvCVs(iGridRow).Item(0))
                        If sFile Is Nothing Then Exit Sub

                        With CType(RRdata.DisplayForms.ShowForm(GetType(Browser), "Browser"), Browser)
                            .SitesList()
                            .Page(sFile)
                        End With

                        RRdata.FileServer.AddToDeleteList(sFile)

                        iCurrentClick = -1
                    Else
                        iCurrentClick = iGridRow
                        Dim sCreated As String = CType(dvCVs(iGridRow).Item("DateAdded"), Date).ToString("dd MMM yyyy")
                        ' The tooltip and status bar show the full path and the added date, and
                        ' ask for a second click.
                        Me.ToolTip1.SetToolTip(DataGridView1, CVFolder + dvCVs(iGridRow).Item("Folder") + "\" + dvCVs(iGridRow).Item("Filename") + vbCrLf + "Created " + sCreated + vbCrLf + vbCrLf + "Click again to show CV")
                        Application.ShowStatus(Me, CVFolder + dvCVs(iGridRow).Item("Folder") + "\" + dvCVs(iGridRow).Item("Filename") + " Created " + sCreated + ". Click again to show CV")
                    End If
                End If
            End If

            ' Every release clears the search text and disarms the drag box, whether or not a row
            ' was hit.
            TextBox1.Text = ""
            sSearch = ""
            DragRectangle = Rectangle.Empty

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Public Sub FormShown()

    End Sub

    Private Sub CVsGrid_Resize(sender As Object, e As EventArgs)


    End Sub

    Private Sub MonthCalendar1_DateSelected(sender As Object, e As DateRangeEventArgs) Handles MonthCalendar1.DateSelected
        Try
            ' A single day is searched from 00:00:00 to 23:59:59; a range runs from the first
            ' day's midnight to the last day's 23:59:59.
            If e.Start.Date = e.End.Date Then
                GetCVs(String.Format("DateAdded >= '{0}T00:00:00' AND DateAdded <= '{0}T23:59:59'", e.Start.Date.ToString("yyyy-MM-dd")))
            Else
                GetCVs(String.Format("DateAdded >= '{0}T00:00:00' AND DateAdded <= '{1}T23:59:59'", e.Start.Date.ToString("yyyy-MM-dd"), e.End.Date.ToString("yyyy-MM-dd")))
            End If

            TextBox1.Text = ""
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MonthCalendar1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MonthCalendar1.MouseDown
        Try
            Dim hia As MonthCalendar.HitArea = MonthCalendar1.HitTest(e.X, e.Y).HitArea
            ' Pressing a month arrow runs the search again over the calendar's current selection.
            If hia = MonthCalendar.HitArea.NextMonthButton Or hia = MonthCalendar.HitArea.PrevMonthButton Then
                GetCVs(String.Format("DateAdded >= '{0}T00:00:00' AND DateAdded <= '{1}T23:59:59'", MonthCalendar1.SelectionStart.ToString("yyyy-MM-dd"), MonthCalendar1.SelectionEnd.ToString("yyyy-MM-dd")))
                TextBox1.Text = ""
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DataGridView1_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles DataGridView1.DragDrop
        Try
            ' Only dropped files are handled; other dropped data is ignored.
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                Dim FileList As String() = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
                If FileList.Length = 0 Then Exit Sub

                Dim File As String
                Dim DestinationFolder As String = "CVDatabase\"
                ' The upload folder follows AssignedCVs, matching the folder CVFolder uses for
                ' that store.
                If AssignedCVs = True Then DestinationFolder = "CandidatesCVs\"

                For Each File In FileList
                    ' Each file goes to folder\month folder\file name; a failed file is reported
                    ' and the loop moves on to the rest.
                    If Not RRdata.FileServer.SaveToFileServer(File, DestinationFolder & monthFolder & "\" & IO.Path.GetFileName(File)) Then MessageBox.Show("Error transfering " & IO.Path.GetFileName(File) & " to database")
                Next

                ' Reloads everything added since midnight today so the new uploads appear.
                GetCVs(String.Format("DateAdded >= '{0}T00:00:00'", Date.Today.ToString("yyyy-MM-dd")))
            End If

        Catch ex As Exception
            MessageBox.Show("Cannot save CV: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts any drag as a copy whatever its format; DataGridView1_DragDrop then acts only on
    ''' file drops.
    ''' </summary>
    Private Sub dgCVs_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        ' Only the first selected row is renamed.
        Dim i As Integer = DataGridView1.SelectedRows(0).Index

        Dim sFile As String = CVFolder + dvCVs(i).Item(1) + "\" + dvCVs(i).Item(0)

        Try
            If RRdata.DataFiles.FileExists(sFile) Then
                ' The default answer is the current name without its extension; Cancel also
                ' returns an empty string and ends the rename.
                Dim sNewName As String = InputBox("Enter new file name (without file type/extension)", "Change File Name", IO.Path.GetFileNameWithoutExtension(sFile))
                If sNewName = "" Then Exit Sub

                ' The original extension is kept; for example "cv.docx" renamed to "cv2" becomes
                ' "cv2.docx".
                Dim sFileType As String = IO.Path.GetExtension(dvCVs(i).Item(0))
                Dim sMess As String = "File name changed to " & sNewName

                If Not RRdata.DataFiles.MoveFile(sFile, CVFolder + dvCVs(i).Item(1) + "\" + sNewName + sFileType) Then
                    sMess = "Error in name change - the name has not been changed"
                Else
                    ' The view row is updated only after the store move succeeds, so the grid
                    ' shows the new name without a reload.
                    dvCVs(i).Item(0) = sNewName & sFileType
                    dvCVs(i).EndEdit()
                End If

                MessageBox.Show(sMess)
            End If
        Catch ex As Exception
            MessageBox.Show("Error changing file name")
        End Try
    End Sub

    Private Sub DeleteSelectedCVToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteSelectedCVToolStripMenuItem.Click
        ' The user record's AllowDelete flag is checked before any selection or prompt.
        If Not CType(Application.Factory.GetUserRecord, DataRow).Item("AllowDelete") Then
            MessageBox.Show("You do not have permission to delete CVs")
            Exit Sub
        End If

        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

            Dim i As Integer = DataGridView1.SelectedRows(0).Index

            ' The confirmation shows Folder\Filename without the store prefix.
            Dim sFile As String = dvCVs(i).Item("Folder") + "\" + dvCVs(i).Item("Filename")

            If MessageBox.Show("Are you sure you want to delete " & sFile & " ?", "Delete CV", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                If Not RRdata.DataFiles.DeleteFile(CVFolder + dvCVs(i).Item("Folder") + "\" + dvCVs(i).Item("Filename")) Then
                    MessageBox.Show("Error in deleting " + dvCVs(i).Item("Filename"))
                End If

                ' The row is removed from the view whether or not the store delete succeeded, and
                ' the CurrentRows filter hides it at once.
                dvCVs(i).Delete()
            End If

        Catch ex As Net.Sockets.SocketException
            Application.ShowStatus(Me, "CV Service not available")
        Catch ex As Exception
            MessageBox.Show("Cannot delete CV")
        End Try
    End Sub

    Private Sub CopyCVToNewCVsFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyCVToNewCVsFolderToolStripMenuItem.Click
        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

            Dim i As Integer = DataGridView1.SelectedRows(0).Index

            ' The temporary copy is moved into the new-CVs folder under its original name. If a
            ' file of that name is already there, File.Move throws, the error is shown, and
            ' Add CVs is not shown.
            System.IO.File.Move(RRdata.FileServer.ToTempFile(CVFolder + dvCVs(i).Item(1) + "\" + dvCVs(i).Item(0)), RRdata.sNewCVs + dvCVs(i).Item(0))

            ' Opens Add CVs only after the move has succeeded.
            RRdata.DisplayForms.ShowForm(GetType(AddCV2), "Add CVs")

        Catch ex As Exception
            MessageBox.Show("Cannot copy CV: " & ex.Message)
        End Try
    End Sub

    Private Sub FindCVFileNameContaingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FindCVFileNameContaingToolStripMenuItem.Click
        ' Changes only the mode and its caption; the next Enter in the search box uses it.
        ToolStripDropDownButton1.Text = "Contains"
        startsWith = False
    End Sub

    Private Sub ByFileNameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ByFileNameToolStripMenuItem.Click
        ToolStripDropDownButton1.Text = "Name"
        startsWith = True
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        ' Switches to the CV database store and empties the grid until the next search.
        AssignedCVs = False
        CVFolder = "CVDatabase\"
        TitleBar1.Text = "CV Database"
        RRdata.dtCVs.Clear()
    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        ' Switches to the candidate CVs store; the folder name matches the upload folder in
        ' DataGridView1_DragDrop.
        AssignedCVs = True
        CVFolder = "CandidatesCVs\"
        RRdata.dtCVs.Clear()
        TitleBar1.Text = "Candidate CVs"
    End Sub

    Private Sub Doc_Close()
        Try
            WinWord.Quit()
            WinWord = Nothing
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        Form1.FormObj.ShowForm(0)
    End Sub

    Private Sub ToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem6.Click
        Form1.FormObj.ShowForm(6)

    End Sub


    Private Sub ToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem7.Click
        Form1.FormObj.ShowForm(1)
    End Sub

    Private Sub ToolStripMenuItem8_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem8.Click
        Form1.FormObj.ShowForm(2)
    End Sub

    Private Sub CandidatesQuickSearchToolStripMenuItem_Click(sender As Object, e As EventArgs) _
            Handles CandidatesQuickSearchToolStripMenuItem.Click
        Form1.FormObj.ShowForm(6)

        ' The quick search opens as a modal dialog and is disposed once it closes.
        Dim frmSearch As New QuickSearch
        frmSearch.ShowDialog()
        frmSearch.Dispose()

    End Sub

    Private Sub SendCVToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SendCVToolStripMenuItem.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        ' One menu entry is built for each ServiceType 16 row, labelled with its SiteCode.
        Dim rows As DataRow() = Application.CustomTables.Tables("Services").Select("ServiceType = 16")
        If rows.Length = 0 Then Exit Sub

        ' Cleared first so that opening the menu again does not add a second set of entries.
        ContextMenuStrip2.Items.Clear()

        For Each row As DataRow In rows
            ContextMenuStrip2.Items.Add(row.Item("SiteCode").ToString, My.Resources.arrowforward16, AddressOf OnSiteSelected)

        Next

        ' With only one site it is chosen at once; with more, the menu opens at a fixed point
        ' inside the grid.
        Select Case ContextMenuStrip2.Items.Count
            Case 0
            Case 1
                ContextMenuStrip2.Items(0).PerformClick()
            Case Else
                ContextMenuStrip2.Show(DataGridView1, New Point(20, 130))
        End Select
    End Sub

    Private Sub OnSiteSelected(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The site code is read from the text of the clicked menu entry.
            Dim site As String = sender.text

            ' Detaches this handler from every entry before sending.
            For Each item As ToolStripItem In ContextMenuStrip2.Items
                RemoveHandler item.Click, AddressOf OnSiteSelected
            Next
            ' Sends only the first selected row.
            Dim i As Integer = DataGridView1.SelectedRows(0).Index

            Application.DataService.Datasave.SendFile(site, CVFolder + dvCVs(i).Item(1) + "\" + dvCVs(i).Item(0))
            MessageBox.Show("Sent CV: " + CVFolder + dvCVs(i).Item(1) + "\" + dvCVs(i).Item(0))
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub GetEMailAddressToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GetEMailAddressToolStripMenuItem.Click
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        Dim i As Integer = 0
        Dim emailAddr As ExtractEmailAddresses = New ExtractEmailAddresses
        ' Unlike the other actions, this one collects a path for every selected row before opening
        ' the dialog.
        For Each dgr As DataGridViewRow In DataGridView1.SelectedRows
            i = dgr.Index
            emailAddr.AddFile(CVFolder + dvCVs(i).Item(1) + "\" + dvCVs(i).Item(0))
        Next

        emailAddr.ShowDialog()
        emailAddr.Dispose()
    End Sub

#End Region

End Class
