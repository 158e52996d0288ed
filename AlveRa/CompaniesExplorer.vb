''' <summary>
''' Lets the user search for companies and open or drag them from a grid. Each search mode is a menu
''' item that writes its label into ToolStripDropDownButton1.Text, and later code reads that label
''' back as the mode. Enter in TextBox1 turns the text into a filter, and ShowCompanies fills the
''' shared RRdata.dtCompaniesIndex table, drops rows the user may not see, then sorts it.
''' DataGridView1 shows that table through dvCompanies. The mouse handlers share iGridRow, iRowShown
''' and DragRectangle to tell a click, which opens a Company2 form, from a drag, which exports CSV
''' text.
''' </summary>
Public Class CompaniesExplorer
    Dim sSearch As String = ""
    Dim sCompaniesSearch As String = "CompanyName"
    Dim sCompaniesCols() As String = {"CompanyName", "Sector"}
    ''' <summary>
    ''' Copied from SystemInformation.DragSize on load; gives the size of DragRectangle.
    ''' </summary>
    Dim dragsize As Size
    ''' <summary>
    ''' Area centred on the last non-right mouse-down point; Rectangle.Empty means no press is
    ''' pending. Leaving it with the left button held starts a drag, and MouseUp resets it.
    ''' </summary>
    Dim DragRectangle As Rectangle
    ''' <summary>
    ''' Grid row last pressed or entered. It is used as an index into dvCompanies, so grid rows and
    ''' view rows are taken to be in the same order.
    ''' </summary>
    Dim iGridRow As Integer
    ''' <summary>
    ''' Row whose Company2 form was last opened by the grid, or -1. MouseUp uses it so a second
    ''' click on the same row opens nothing.
    ''' </summary>
    Dim iRowShown As Integer = -1
    ''' <summary>
    ''' View over RRdata.dtCompaniesIndex. Because it wraps the shared table, rows that
    ''' ShowCompanies adds or removes appear in the grid without rebinding.
    ''' </summary>
    Dim dvCompanies As DataView

    Private Sub CompaniesExplorer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dragsize = SystemInformation.DragSize
        ' With no style stored yet, the designer look is kept until OnSetStyle fires.
        If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then
            Style(RSObjectModel.Application.UIStyle)
        End If
        ' Subscribed for the form's lifetime, so style changes made elsewhere reach this grid.
        AddHandler RSObjectModel.Application.OnSetStyle, New RSObjectModel.Application.StringEventHandler(AddressOf OnUIStyleSelected)
        dvCompanies = New DataView(RRdata.dtCompaniesIndex)
        With DataGridView1
            ' 20 pixels: under Mono the first row's text does not fit in 19 and is not drawn.
            With .RowTemplate
                .Height = 20
                .MinimumHeight = 19
            End With
            With .RowsDefaultCellStyle
                .BackColor = SystemColors.Window
            End With
            With .DefaultCellStyle
                .Font = New System.Drawing.Font("Segoe UI", 9.5F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            End With
            .RowHeadersVisible = False
            .ColumnHeadersVisible = False
            .AutoGenerateColumns = True
            ' Attached before the binding: Mono binds, and raises DataBindingComplete, at once.
            AddHandler DataGridView1.DataBindingComplete, AddressOf OnBindingComplete
            .DataSource = dvCompanies
            .Show()
        End With
        ' Lets other parts of the application remove a deleted company from this list without a
        ' new search.
        AddHandler RSObjectModel.Application.OnDelete, AddressOf OnDelete
        TextBox1.Focus()
    End Sub

    Public Sub SetFocus()
        DataGridView1.Focus()
    End Sub
    Public Sub InputFocus()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Hides key columns from the user, while the DataView still holds them, so code can keep
    ''' reading CompanyId and Restricted by name. The Contains checks make repeat bindings harmless,
    ''' because a column already removed is skipped.
    ''' </summary>
    Private Sub OnBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs)
        Try
            If DataGridView1.Columns.Contains("CompanyId") Then DataGridView1.Columns.Remove("CompanyId")
            If DataGridView1.Columns.Contains("Sector") Then DataGridView1.Columns.Remove("Sector")
            If DataGridView1.Columns.Contains("Restricted") Then DataGridView1.Columns("Restricted").Visible = False
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Style ignores the string it receives and applies the same fixed visual style and colours
    ''' each time.
    ''' </summary>
    Private Sub OnUIStyleSelected(ByVal source As System.Object, ByVal e As RSObjectModel.StringArgs)
        Style(e.Data)
    End Sub

    Private Sub Style(Style As String)
        TitleBar1.Style = Crownwood.DotNetMagic.Common.VisualStyle.IDE2005
        DataGridView1.BackgroundColor = SystemColors.Window
        TextBox1.BackColor = SystemColors.ControlLightLight
        DataGridView1.RowsDefaultCellStyle.BackColor = SystemColors.Window
    End Sub

    ''' <summary>
    ''' Handling the event stops the grid from showing its default data-error dialog.
    ''' </summary>
    Private Sub DataGridView1_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Only the first view row with a matching CompanyId is deleted. The loop returns right after
    ''' Delete, so enumeration of the view never continues after it has changed.
    ''' </summary>
    Private Sub OnDelete(ByVal sender As Object, ByRef e As RSObjectModel.RSItemArgs)
        Dim drv As DataRowView
        If e.ItemType = "Companies" Then
            For Each drv In dvCompanies
                If drv("CompanyId") = e.ItemId Then
                    drv.Delete()
                    Return
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Enter builds the search text from the mode label. Example: mode Contains with text O'Neil
    ''' gives CompanyName LIKE N'%O''Neil%'. Mode Postcode with AB1 gives Postcode LIKE N'AB1%'.
    ''' Name mode passes only the escaped text, which ShowCompanies sends to CompaniesByName. Down
    ''' moves to the grid only when there are results. Any exception is swallowed.
    ''' </summary>
    Private Sub TextBox1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyUp
        Dim sFilter As String = Nothing
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Blank or space-only input leaves the current list as it is.
                    If TextBox1.Text.Trim = "" Then Return
                    Select Case ToolStripDropDownButton1.Text
                        Case "Name"
                            sFilter = TextBox1.Text.Trim.Replace("'", "''")
                        Case "Contains"
                            sFilter = String.Format("CompanyName LIKE N'%{0}%'", TextBox1.Text.Trim.Replace("'", "''"))
                        Case Else
                            ' The mode label is used as the column name, so labels such as TelNo,
                            ' EMail and Postcode must match index columns for the filter to work.
                            sFilter = String.Format("{1} LIKE N'{0}%'", TextBox1.Text.Trim.Replace("'", "''"), ToolStripDropDownButton1.Text)
                    End Select
                    ShowCompanies(sFilter)
                Case Keys.Down
                    If DataGridView1.Rows.Count > 0 Then DataGridView1.Focus()
                Case Else
            End Select
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' The order is clear, fetch, then filter, then sort. Four removal passes run in turn: an X in
    ''' AccessList, Restricted rows unless the settings allow them, team rules, then allowed
    ''' locations. Only the rows left are shown. A SocketException gets a short message and other
    ''' errors show their full text. Finally always restores the cursor.
    ''' </summary>
    Private Sub ShowCompanies(SearchString As String)

        Try
            ' Cleared before the empty check, so an empty search string leaves the list empty.
            RRdata.dtCompaniesIndex.Clear()
            If SearchString = "" Then Exit Sub
            ' With no sort, the view keeps table order while many rows are imported and removed.
            ' The sort is applied once at the end.
            dvCompanies.Sort = ""
            Cursor.Current = Cursors.WaitCursor

            Dim dr As DataRow
            If ToolStripDropDownButton1.Text = "Name" Then
                For Each dr In RRdata.WinSearch.CompaniesByName(SearchString).Rows
                    ' ImportRow copies each row's values into the index table's own columns.
                    RRdata.dtCompaniesIndex.ImportRow(dr)
                Next
            Else
                For Each dr In RRdata.DataServer.GetCompaniesIndex(SearchString).Rows
                    RRdata.dtCompaniesIndex.ImportRow(dr)
                Next
            End If

            '--------------------Rebuild AccessList to Collection and filter------------------------------------------------
            Dim drr() As DataRow = RRdata.dtCompaniesIndex.Select("AccessList Like '*X*'")                                  'exclude all with X in Accesslist
            If drr.Length > 0 Then
                ' Select returned a separate array, so removing its rows from the table does not
                ' disturb this loop.
                For Each dr In drr
                    RRdata.dtCompaniesIndex.Rows.Remove(dr)
                Next
            End If

            ' Restricted is compared as the text True.
            If Not CType(RSObjectModel.Application.Settings, Settings).AllowRestrictedAccess() Then
                drr = RRdata.dtCompaniesIndex.Select("Restricted = 'True'")
                If drr.Length > 0 Then
                    For Each dr In drr
                        RRdata.dtCompaniesIndex.Rows.Remove(dr)
                    Next
                End If
            End If


            If CType(RSObjectModel.Application.Settings, Settings).ApplyTeamRules Then
                ' Rows are collected first and removed afterwards, because removing from Rows
                ' inside its own For Each would stop the enumeration with an error.
                Dim drl As New List(Of DataRow) 'build list of disallowed
                For Each dr In RRdata.dtCompaniesIndex.Rows
                    If Not RRdata.TeamAccessRules.AllowAccess(dr("AccessList").ToString) Then
                        drl.Add(dr)
                    End If
                Next
                If drl.Count > 0 Then
                    For Each dr In drl                                                                    'remove them
                        RRdata.dtCompaniesIndex.Rows.Remove(dr)
                    Next
                End If
            End If

            ' Runs only when a location list is set and the table has a Location column. A row
            ' stays only if its lowercased Location is in the list. For example, London is kept
            ' only when the list holds london.
            If CType(RSObjectModel.Application.Settings, Settings).AllowedLocations IsNot Nothing And RRdata.dtCompaniesIndex.Columns.Contains("Location") Then
                Dim drl As New List(Of DataRow) 'build list of disallowed
                Dim asl As List(Of String) = CType(RSObjectModel.Application.Settings, Settings).AllowedLocations
                For Each dr In RRdata.dtCompaniesIndex.Rows
                    If Not asl.Contains(dr("Location").ToString.ToLower) Then  'allow no location or allowed
                        drl.Add(dr)
                    End If
                Next
                If drl.Count > 0 Then
                    For Each dr In drl                                                                    'remove them
                        RRdata.dtCompaniesIndex.Rows.Remove(dr)
                    Next
                End If
            End If
            ' Resized after filtering, so widths fit the rows that remain.
            DataGridView1.AutoResizeColumns()
            dvCompanies.Sort = "CompanyName ASC"                                                                        'Triggers search by enter
            ' The grid takes focus, so Enter and the arrow keys act on the results at once.
            DataGridView1.Focus()
        Catch ex As Net.Sockets.SocketException
            MessageBox.Show("Data Service is not available")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Enter opens Company2 for the current row, with CompanyName as the title and the first view
    ''' column as the id. It sets iRowShown, and SuppressKeyPress stops the grid moving to the next
    ''' row. Up on the first row returns focus to the search box. Errors are swallowed, and Finally
    ''' resets the cursor.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                With DataGridView1
                    Dim gr As DataGridViewRow = .CurrentRow
                    iGridRow = gr.Index
                End With
                Cursor.Current = Cursors.WaitCursor
                RRdata.DisplayForms.ShowForm(GetType(Company2), dvCompanies(iGridRow).Item("CompanyName"), dvCompanies(iGridRow).Item(0))
                iRowShown = iGridRow
                e.SuppressKeyPress = True
            End If
            If e.KeyCode = Keys.Up Then
                If DataGridView1.CurrentRow.Index = 0 Then
                    TextBox1.Focus()
                End If
            End If
        Catch
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' A press on a header or empty area gives a row index of -1 and returns without touching
    ''' DragRectangle. Example: with a 4x4 drag size, a press at (100,50) gives a rectangle at
    ''' (98,48) sized 4x4.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        If dvCompanies.Count = 0 Then Return
        With DataGridView1.HitTest(e.X, e.Y)
            iGridRow = .RowIndex
        End With
        If iGridRow < 0 Then Return

        If Not e.Button = Windows.Forms.MouseButtons.Right Then
            DragRectangle = New Rectangle(New Point(e.X - (dragsize.Width / 2), e.Y - (dragsize.Height / 2)), dragsize)
        End If
    End Sub

    ''' <summary>
    ''' A drag starts only when the left button is held, a press was recorded, and the pointer has
    ''' left the rectangle. DoDragDrop returns once the drop ends, and the search box is then
    ''' cleared.
    ''' </summary>
    Private Sub DataGridView1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseMove
        If ((e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left) _
            AndAlso (Not (DragRectangle = Rectangle.Empty) And Not DragRectangle.Contains(e.X, e.Y)) Then

            Try
                ' The payload is comma-separated text: a fixed leading 9, then the row's CompanyId
                ' and CompanyName.
                Dim dataObj As DataObject = New DataObject(DataFormats.CommaSeparatedValue, "9," + dvCompanies(iGridRow).Item("CompanyId") + "," + dvCompanies(iGridRow).Item("CompanyName"))
                DataGridView1.DoDragDrop(dataObj, DragDropEffects.Copy)
                TextBox1.Text = ""
                sSearch = ""
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' With the left button, the handler opens Company2 for the pressed row unless the press became
    ''' a drag. Example: clicking row 3 opens it and sets iRowShown to 3. Clicking row 3 again opens
    ''' nothing and resets iRowShown to -1. A third click opens it again.
    ''' </summary>
    Private Sub DataGridView1_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseUp
        Try
            If ((e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left) Then
                If iRowShown = iGridRow Then                                                                                'Allow next row in grid to be selected
                    iRowShown = -1
                    Exit Try
                End If
                If Not (DragRectangle = Rectangle.Empty) And Not DragRectangle.Contains(e.X, e.Y) Then
                    iRowShown = -1
                Else
                    Cursor.Current = Cursors.WaitCursor

                    ' In personal-views mode, a company opens only when its Owner, read from the
                    ' data server, equals the login name.
                    If RRdata.PersonalViewsOnly Then
                        If Not String.Equals(RRdata.DataServer.GetItem("Companies", dvCompanies(iGridRow).Item(0).ToString, "Owner"), RSObjectModel.Application.LoginName) Then
                            Exit Try
                        End If
                    End If

                    RRdata.DisplayForms.ShowForm(GetType(Company2), dvCompanies(iGridRow).Item("CompanyName"), dvCompanies(iGridRow).Item(0).ToString)
                    iRowShown = iGridRow
                End If
            End If
            sSearch = ""
            DragRectangle = Rectangle.Empty
        Catch
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the grid forgets the last opened row, so coming back and clicking the same row opens
    ''' it again.
    ''' </summary>
    Private Sub DataGridView1_MouseLeave(sender As Object, e As System.EventArgs) Handles DataGridView1.MouseLeave
        iRowShown = -1
    End Sub

    ''' <summary>
    ''' Loads the login user's own type-1 hot list straight into the index table with SQL, leaving
    ''' out companies with MoreOnFile set. This path does not go through ShowCompanies, so its four
    ''' removal passes do not run here. The search box is hidden because this mode takes no text.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Try
            ToolStripDropDownButton1.Text = "My HotList"
            TextBox1.Visible = False
            Cursor.Current = Cursors.WaitCursor
            ' Single quotes in the login name are doubled before it goes into the SQL text.
            Dim sSql As String = String.Format(
"SELECT Distinct CompanyId, CompanyName, Sector, Location FROM Companies " &
"INNER JOIN HotLists ON Companies.CompanyId = HotLists.ObjectId " &
"WHERE (MoreOnFile is null OR MoreOnFile = 'False') AND (HotLists.Type=1 AND HotLists.Username = N'{0}')",
                    Replace(RRdata.sLogInName, "'", "''"))
            Dim dt As DataTable = RRdata.DataServer.SQLQuery(sSql)
            ' Cleared first, so Merge leaves only the hot-list rows in the table.
            RRdata.dtCompaniesIndex.Clear()
            RRdata.dtCompaniesIndex.Merge(dt)                                                     'Restricted Security set in XML
            dt.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub AllHotListsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AllHotListsToolStripMenuItem.Click
        Try
            ToolStripDropDownButton1.Text = "All HotLists"
            TextBox1.Visible = False
            Cursor.Current = Cursors.WaitCursor
            ' Through ShowCompanies, so the access, restricted, team and location filters apply.
            ShowCompanies("(MoreOnFile is null OR MoreOnFile = 'False') AND CompanyId IN (SELECT ObjectId FROM HotLists WHERE HotLists.Type=1)")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Each text mode sets the label that KeyUp and ShowCompanies read as the mode, shows the box,
    ''' empties the old results and focuses input. The search runs later, on Enter.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Try
            ToolStripDropDownButton1.Text = "TelNo"
            TextBox1.Visible = True
            RRdata.dtCompaniesIndex.Clear()
            TextBox1.Focus()
        Catch
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Switches to Name mode, the only text mode that ShowCompanies sends to CompaniesByName.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem4.Click
        ToolStripDropDownButton1.Text = "Name"
        TextBox1.Visible = True
        RRdata.dtCompaniesIndex.Clear()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' The label EMail becomes the column name in the LIKE filter.
    ''' </summary>
    Private Sub EMailAddressToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EMailAddressToolStripMenuItem.Click
        ToolStripDropDownButton1.Text = "EMail"
        TextBox1.Visible = True
        RRdata.dtCompaniesIndex.Clear()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' The label Postcode becomes the column name in the LIKE filter.
    ''' </summary>
    Private Sub PosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PosToolStripMenuItem.Click
        ToolStripDropDownButton1.Text = "Postcode"
        TextBox1.Visible = True
        RRdata.dtCompaniesIndex.Clear()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' The thread culture is set to en-US while the date is formatted, so the text is Gregorian
    ''' yyyy-MM-dd whatever the user's culture. It is then set back to RRdata.currentCulture. For a
    ''' day D, the filter covers DT00:00:00 through DT23:59:59.
    ''' </summary>
    Private Sub NewTodayToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewTodayToolStripMenuItem.Click
        ToolStripDropDownButton1.Text = "New Today"
        TextBox1.Visible = False
        RRdata.dtCompaniesIndex.Clear()
        Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        ShowCompanies(String.Format("RegDate >= '{0}T00:00:00' AND RegDate <= '{0}T23:59:59'", Date.Today.ToString("yyyy-MM-dd")))
        Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
    End Sub

    ''' <summary>
    ''' Placeholder {1} is today minus 7 days and {0} is today. The range therefore runs from D-7 at
    ''' 00:00:00 to D at 23:59:59, which is eight calendar days.
    ''' </summary>
    Private Sub Last7DaysToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Last7DaysToolStripMenuItem.Click
        ToolStripDropDownButton1.Text = "New-7"
        TextBox1.Visible = False
        RRdata.dtCompaniesIndex.Clear()
        Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        ShowCompanies(String.Format("RegDate >= '{1}T00:00:00' AND RegDate <= '{0}T23:59:59'", Date.Today.ToString("yyyy-MM-dd"), Date.Today.Date.AddDays(-7).ToString("yyyy-MM-dd")))
        Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
    End Sub

    ''' <summary>
    ''' Same day range as New Today, applied to Lastupdate instead of RegDate.
    ''' </summary>
    Private Sub UpdatedTodayToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpdatedTodayToolStripMenuItem.Click
        ToolStripDropDownButton1.Text = "Updated Today"
        TextBox1.Visible = False
        RRdata.dtCompaniesIndex.Clear()
        Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        ' The Lastupdate filters end at 23:59:59, like the RegDate filters.
        ShowCompanies(String.Format("Lastupdate >= '{0}T00:00:00' AND Lastupdate <= '{0}T23:59:59'", Date.Today.ToString("yyyy-MM-dd")))
        Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
    End Sub

    ''' <summary>
    ''' Same eight-day window as New-7, applied to Lastupdate.
    ''' </summary>
    Private Sub Last7DaysToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles Last7DaysToolStripMenuItem1.Click
        ToolStripDropDownButton1.Text = "Updated-7"
        TextBox1.Visible = False
        RRdata.dtCompaniesIndex.Clear()
        Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        ShowCompanies(String.Format("Lastupdate >= '{1}T00:00:00' AND Lastupdate <= '{0}T23:59:59'", Date.Today.ToString("yyyy-MM-dd"), Date.Today.Date.AddDays(-7).ToString("yyyy-MM-dd")))
        Threading.Thread.CurrentThread.CurrentCulture = RRdata.currentCulture
    End Sub

    ''' <summary>
    ''' Contains mode matches the text anywhere in CompanyName, unlike the other text modes, which
    ''' match from the start.
    ''' </summary>
    Private Sub ContainsCompanyNameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContainsCompanyNameToolStripMenuItem.Click
        ToolStripDropDownButton1.Text = "Contains"
        TextBox1.Visible = True
        RRdata.dtCompaniesIndex.Clear()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Hands over to the main form's Clients view.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        Form1.FormObj.ShowForm(DisplayEnum.Clients)
    End Sub

    Private Sub ToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem6.Click
        Form1.FormObj.ShowForm(DisplayEnum.Candidates)
    End Sub

    Private Sub ToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem7.Click
        Form1.FormObj.ShowForm(DisplayEnum.Vacancies)
    End Sub

    Private Sub ToolStripMenuItem8_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem8.Click
        Form1.FormObj.ShowForm(DisplayEnum.CVs)
    End Sub

    ''' <summary>
    ''' Switches the main form to Candidates first, then shows QuickSearch as a modal dialog. The
    ''' dialog is disposed once it closes.
    ''' </summary>
    Private Sub CandidateQuickSearchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CandidateQuickSearchToolStripMenuItem.Click
        Form1.FormObj.ShowForm(DisplayEnum.Candidates)
        Dim spf As New QuickSearch
        spf.ShowDialog()
        spf.Dispose()
    End Sub
End Class
