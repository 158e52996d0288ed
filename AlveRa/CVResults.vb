' Shows CV search results in a grid and carries the user's grid actions back to the search control
' taken from the active document. On load it binds the grid to a DataView over a results table and
' subscribes to the control's search, show, remove and email-extraction events. A quick search
' tokenises the control's search string, which also refills the control's SearchItems list, and
' runs the search only if that yields something. The search clears the table's rows, merges in the
' new result, rebinds, sorts and reveals a fixed set of columns. Row actions map a grid index to
' the DataView row and pass its path, minus its first three characters, to the control; mouse
' down, move and up share iGridRow, iCurrentClick and DragRectangle to tell a drag from single and
' double clicks.
Option Strict Off
Imports System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode
Imports RSDatasave2
Imports AlveRa.RRdata
Imports RSFunctions2
Imports DataGenerator
Imports System.Net.Mail
Imports SendGrid
Imports SendGrid.Helpers.Mail
Imports Contact2020
Imports System.Text
Imports System.IO
Imports System.Data.SqlClient
Imports DevExpress.XtraRichEdit.Model
Imports System.Windows.Forms
Imports AlveRa.RRModule

Partial Public Class CVResults
    Inherits Form

    ''' <summary>
    ''' Holds the rows of the current search; Clear removes only rows, so columns added by earlier
    ''' merges stay on the table.
    ''' </summary>
    Dim dtResults As New DataTable("SearchResults")
    ''' <summary>
    ''' The grid is bound to this view, not the table, so grid row indexes follow the view's sort
    ''' and are used with dvResults.Item everywhere below.
    ''' </summary>
    Dim dvResults As DataView = New DataView(dtResults)

    ''' <summary>
    ''' Reset by each search to CVDatabase or CVSummaries, and also written into the drag data.
    ''' </summary>
    Dim searchFolder As String = "CVDatabase"
    ''' <summary>
    ''' Row index of the last hit test, click or Return key; -2 when the mouse went down outside any
    ''' row.
    ''' </summary>
    Dim iGridRow As Integer
    ''' <summary>
    ''' Row of a pending first click; -1 means none, so the next mouse up on the same row counts as
    ''' the second click.
    ''' </summary>
    Dim iCurrentClick As Integer = -1

    ''' <summary>
    ''' System drag size; DragRectangle is centred on the mouse-down point with this size, and
    ''' leaving it with the left button held starts a drag.
    ''' </summary>
    Private dragsize As Size
    Private DragRectangle As Rectangle
    Private currentId As String
    Private inspector As Contact2

    Private CVSControl As SearchControl
    Private CVFolder As String = "CVDatabase\"
    Private WinWord As Microsoft.Office.Interop.Word.Application
    Private doc As Microsoft.Office.Interop.Word.Document


    '-----------------------------------------------------------------------------------------
    'Form load
    '-----------------------------------------------------------------------------------------
    Private Sub CVResults_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Every handler below uses CVSControl, so it must be set before the AddHandler calls.
        CVSControl = RSObjectModel.Application.ActiveDocument.DataObject
        dragsize = SystemInformation.DragSize

        'Initialise the datagridview
        With DataGridView1
            ' Header colours set below only take effect with visual styles turned off.
            .EnableHeadersVisualStyles = False
            ' The first two statements set BackColor and ForeColor.
            .ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = System.Drawing.Color.DimGray
            .RowHeadersDefaultCellStyle.BackColor = System.Drawing.Color.WhiteSmoke
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .RowHeadersVisible = True
            .RowHeadersWidth = 35
            .ColumnHeadersVisible = True
            ' Columns are generated from whatever the search result holds; SetColumns then hides
            ' all but a chosen few.
            .AutoGenerateColumns = True
            .AllowUserToAddRows = False
            .AutoResizeColumns()
            .MultiSelect = True
            .AutoResizeColumns()
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .Show()
            ' Bound last; the view stays empty until the first search merges rows in.
            .DataSource = dvResults
        End With


        ' Routes the search control's commands to this form's methods.
        AddHandler CVSControl.OnQuickSearch, AddressOf QuickSearch
        AddHandler CVSControl.OnAssistedSearch, AddressOf Search
        AddHandler CVSControl.OnShowInWord, AddressOf ShowInWord
        AddHandler CVSControl.OnShowForm, AddressOf ShowForm
        AddHandler CVSControl.RemoveSelectedCVs, AddressOf OnRemoveSelected
        AddHandler CVSControl.OnExtractEmailAddresses, AddressOf ExtractEmails

    End Sub

    Public Function ValidateSearchString() As Boolean

        Return True

    End Function
    '=================================================================================================
    'Delete row from datagrid if Remove menu item clicked
    '=================================================================================================
    Private Sub OnRemoveSelected()
        Dim iRowIndex As Integer

        ' Only the row at SelectedRows(0) is removed, even when several rows are selected.
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        iRowIndex = DataGridView1.SelectedRows.Item(0).Index
        ' Deleting through the DataRowView marks the table row deleted, which drops it from the
        ' view, so the count shown next excludes it.
        dvResults.Item(iRowIndex).Delete()
        RSObjectModel.Application.ShowStatus(Me, dvResults.Count.ToString & " Items")

    End Sub
    '=================================================================================================
    'Initialise the datagrid
    '=================================================================================================
    Private Sub SetColumns()
        Dim dgcc As DataGridViewColumn

        ' Hide everything first so that only the columns named below show, whatever columns the
        ' search returned.
        For Each dgcc In DataGridView1.Columns
            dgcc.Visible = False
        Next

        With DataGridView1
            ' These three columns are expected in every result, while the hit count column is
            ' checked with Contains because it may be absent.
            .Columns("System.ItemFolderPathDisplay").Visible = True
            .Columns("SYSTEM.FILENAME").Visible = True
            .Columns("SYSTEM.DATECREATED").Visible = True
            .Columns("SYSTEM.FILENAME").HeaderText = "CV Name"
            .Columns("System.ItemFolderPathDisplay").HeaderText = "Folder"
            .Columns("SYSTEM.DATECREATED").HeaderText = "Date Created"
        End With

        If DataGridView1.Columns.Contains("System.Search.HitCount") Then
            DataGridView1.Columns("System.Search.HitCount").Visible = True
            DataGridView1.Columns("System.Search.HitCount").HeaderText = "Hit Count"
        End If
    End Sub
    '-------------------------------------------------------------------------------------------------------------
    'Format display in grid for Folder column
    '-------------------------------------------------------------------------------------------------------------
    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting

        Dim strArray() As String

        ' Matches on the header text set in SetColumns, so folder cells show full paths until
        ' SetColumns has run.
        If Not DataGridView1.Columns(e.ColumnIndex).HeaderText = "Folder" Then Exit Sub

        ' Keeps only the last path segment, e.g. A\CVDatabase\Sales shows as Sales; a trailing
        ' backslash gives an empty cell.
        strArray = e.Value.ToString.Split("\"c)
        e.Value = strArray(strArray.Length - 1)

    End Sub
    '-------------------------------------------------------------------------------------------------------------
    'Search files for search string
    '-------------------------------------------------------------------------------------------------------------
    Private Sub Search(ByVal searchString As String)

        Dim dtSearch As DataTable

        Try
            'Clear the grid in case result is empty
            dtResults.Clear()

            ' Reset on every call because the field outlives the search and feeds the drag data.
            searchFolder = "CVDatabase"
            If Not CVSControl.UseCVDatabase Then
                searchFolder = "CVSummaries"
            End If

            ' The wait cursor is put back in Finally, whatever path the search takes.
            Cursor.Current = Cursors.WaitCursor

            'Do the search
            dtSearch = WinSearch.WDS3Search(searchFolder, searchString)

            ' Nothing from the search is taken to mean the search service is unavailable; the rows
            ' are already cleared, so the grid shows empty.
            If dtSearch Is Nothing Then
                MessageBox.Show("CV Search service - Check that Windows Desktop Search is installed")
                Exit Sub
            End If

            'Add search results to the grid data source
            dtResults.Merge(dtSearch)
            ' Merge has already copied the rows and added any result columns the table lacked, so
            ' the search table is no longer needed.
            dtSearch.Dispose()
            ' Rebound: Mono's grid adds no columns for those the merge brought to a bound table.
            DataGridView1.DataSource = Nothing
            DataGridView1.DataSource = dvResults

            ' Sorted by hit count, highest first, when that column exists, otherwise newest first
            ' by creation date; because columns persist between searches, the check also sees a
            ' hit count column left by an earlier search.
            If DataGridView1.Columns.Contains("System.Search.HitCount") Then
                dvResults.Sort = "System.Search.HitCount DESC"
            Else
                dvResults.Sort = "SYSTEM.DATECREATED DESC"
            End If

            'Check the result
            If dvResults.Count = 0 Then
                ' An empty result returns before SetColumns, leaving column visibility from the
                ' previous search.
                RSObjectModel.Application.ShowStatus(Me, "There were no matches found")
                Exit Sub
            Else
                RSObjectModel.Application.ShowStatus(Me, dvResults.Count.ToString & " Items from " & searchString)
            End If

            Call SetColumns()

            With DataGridView1
                ' Row 0 is the top row after the sort above, so the best or newest match is
                ' selected.
                .Rows(0).Selected = True
                ' Dates show as two-digit day, abbreviated month name and four-digit year.
                .Columns("SYSTEM.DATECREATED").DefaultCellStyle.Format = "dd MMM yyyy"
                .Focus()
            End With

        Catch SocketException As System.Net.Sockets.SocketException
            ' Listed before the general catch so socket failures get their own message.
            MessageBox.Show("Data Service not available " & SocketException.ToString)
        Catch ex As Exception
            MessageBox.Show("CV Search failed - Please check that Windows Desktop Search is installed on database computer")
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    '-------------------------------------------------------------------------------------------------------------
    'Quick Search
    '-------------------------------------------------------------------------------------------------------------
    Private Sub QuickSearch()

        Try
            ' An empty search string does nothing; otherwise any previously selected file is
            ' cleared before searching.
            If CVSControl.SearchString = "" Then Exit Sub
            CVSControl.SelectedFile = ""

            ' Parsing is used here to refill SearchItems and to reject strings with no terms;
            ' Search is given the untrimmed original string, not the parsed result.
            If ParseSearchString(CVSControl.SearchString.Trim) = "" Then Exit Sub

            ' Any exception from parsing or searching is swallowed without a message.
            Call Search(CVSControl.SearchString)

        Catch
        Finally

        End Try

    End Sub
    '-------------------------------------------------------------------------------------------------------------
    'Parse the search string
    '-------------------------------------------------------------------------------------------------------------
    Private Function ParseSearchString(ByVal str As String) As String

        Dim c As Char
        Dim searchList As ArrayList = New ArrayList
        Dim sb As StringBuilder
        Dim inQuotes As Boolean

        Dim searchItem As String
        Dim bFirst As Boolean = True

        ' Blank input returns before SearchItems is cleared, so the previous terms stay in the
        ' list.
        If str.Trim = "" Then Return ""

        sb = New StringBuilder

        Try
            ' Cleared so that CreateToken leaves only this string's terms in the control's list.
            CVSControl.SearchItems.Clear()

            ' Parentheses are dropped, double quotes group words into one phrase without the quote
            ' marks, and spaces outside quotes end a token; e.g. sales "project manager" OR java
            ' gives the tokens sales, project manager, OR and java.
            For Each c In str
                Select Case c
                    Case "("c
                        Continue For

                    Case ")"c
                        Continue For

                    Case """"c
                        If inQuotes Then
                            inQuotes = False
                            searchList.Add(CreateToken(sb.ToString))
                            sb.Length = 0
                        Else
                            inQuotes = True
                        End If

                    Case " "c
                        If inQuotes Then
                            sb.Append(c)
                        Else
                            If sb.Length = 0 Then
                                Continue For
                            Else
                                searchList.Add(CreateToken(sb.ToString))
                                sb.Length = 0
                            End If
                        End If

                    Case Else
                        sb.Append(c)
                End Select
            Next

            ' Adds the last token, including the text of an unclosed quote; a nonzero length
            ' converts to True under Option Strict Off.
            If sb.Length Then
                searchList.Add(CreateToken(sb.ToString))
            End If

            bFirst = True
            sb.Length = 0

            ' Tokens are joined back into one string, each one padded with a space on both sides,
            ' e.g. sales and java give " sales  java ".
            For Each searchItem In searchList
                If searchItem.StartsWith("""") Then
                    If bFirst = True Then
                        sb.Append(searchItem)
                    Else
                        sb.Append(" OR " & searchItem)
                    End If
                    bFirst = False
                Else
                    sb.Append(" " & searchItem & " ")
                    bFirst = True
                End If
            Next

            Return sb.ToString

        Catch
            ' A parse failure shows a message and returns an empty string, so QuickSearch stops
            ' without searching.
            MessageBox.Show("Error in search string")
            Return ""
        End Try

    End Function
    '--------------------------------------------------------------------------------------
    'Create search token
    '--------------------------------------------------------------------------------------
    Private Function CreateToken(ByRef itemString As String) As String

        ' Returns the string unchanged in every case; the only difference is whether it is
        ' recorded as a search term.
        Dim bOperator = False

        ' The comparison is case-sensitive, so only upper-case OR, AND and NOT count as operators;
        ' a lower-case or is recorded as a term.
        If (itemString = "OR") Or (itemString = "AND") Or (itemString = "NOT") Then
            bOperator = True
        End If

        If bOperator Then
            Return itemString
        Else
            CVSControl.SearchItems.Add(itemString)
            Return itemString
        End If

    End Function
    '-------------------------------------------------------------------------------------------------------------
    'Grid key down handler
    '-------------------------------------------------------------------------------------------------------------
    Private Sub DataGridView1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        Dim dgr As DataGridViewRow

        Try
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

            ' Return opens the file for the current row and suppresses the key press, so the grid
            ' does not also act on the key.
            If e.KeyCode = Keys.Return Then
                e.SuppressKeyPress = True
                dgr = DataGridView1.CurrentRow
                iGridRow = dgr.Index
                ' Substring(3) drops the first three characters of the path, e.g. X:\A\b.doc
                ' becomes A\b.doc; a shorter path throws and is reported below.
                CVSControl.ShowFile(dvResults.Item(iGridRow)("SYSTEM.ItemPathDisplay").ToString.Substring(3))
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' Focus goes back to the grid even after an error so keyboard navigation continues.
            Cursor.Current = Cursors.Default
            DataGridView1.Focus()
        End Try

    End Sub
    '-------------------------------------------------------------------------------------------------------------
    'Grid Click - Open selected file
    '-------------------------------------------------------------------------------------------------------------
    Private Sub DataGridView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Click

        Dim dgr As DataGridViewRow

        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        Try
            ' Any click with a selection shows the first selected row's file, separately from the
            ' click handling in MouseUp.
            dgr = DataGridView1.SelectedRows.Item(0)
            iGridRow = dgr.Index
            CVSControl.ShowFile(dvResults.Item(iGridRow)("SYSTEM.ItemPathDisplay").ToString.Substring(3))

        Catch
            MessageBox.Show("Cannot show CV")

        Finally

        End Try
    End Sub
    '-------------------------------------------------------------------------------------------------------------
    'Datagrid mouse down
    '-------------------------------------------------------------------------------------------------------------
    Private Sub DataGrid1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        'Called before a cell click or drag event
        Dim hti As DataGridView.HitTestInfo

        Try
            ' Right-button presses and an empty result do not change the click or drag state.
            If e.Button = MouseButtons.Right Or dvResults.Count = 0 Then Exit Sub

            hti = DataGridView1.HitTest(e.X, e.Y)

            iGridRow = hti.RowIndex
            ' A hit outside the rows gives -1; iGridRow is set to -2 so it can never match the
            ' cleared iCurrentClick and be taken as a second click.
            If iGridRow < 0 Then
                iCurrentClick = -1
                iGridRow = -2
            Else
                'Get the drag rectangle (must be outside this to start drag etc)
                Me.DragRectangle = New Rectangle(New Point(e.X - (dragsize.Width) / 2, e.Y - (dragsize.Height) / 2), dragsize)
            End If

        Catch
        Finally

        End Try
    End Sub
    '-------------------------------------------------------------------------------------------------------------
    'Datagrid mouse move
    '-------------------------------------------------------------------------------------------------------------
    Private Sub datagrid1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseMove
        Dim dataset As String

        Try
            ' Dragging starts only with the left button held, a drag rectangle set by MouseDown
            ' (an empty rectangle equals Nothing), and the pointer moved outside it.
            If (e.Button And MouseButtons.Left) = MouseButtons.Left AndAlso DragRectangle <> Nothing And Not DragRectangle.Contains(e.X, e.Y) Then

                Try
                    ' Drag data is a comma-separated line of the number 2, the path without its
                    ' first three characters, the folder searched and the file name; commas inside
                    ' the path or name would add fields.
                    dataset = "2," + dvResults.Item(iGridRow)("SYSTEM.ItemPathDisplay").ToString.Substring(3) + "," + _
                                                  searchFolder + "," + dvResults.Item(iGridRow)("SYSTEM.FILENAME")
                    Dim dragObject As DataObject = New DataObject(DataFormats.CommaSeparatedValue, dataset)
                    ' Offered as comma-separated text with Copy only, and the call returns when
                    ' the drop ends.
                    DataGridView1.DoDragDrop(dragObject, DragDropEffects.Copy)

                Catch ex As Exception
                    MessageBox.Show(ex.ToString)

                End Try
            End If

        Catch

        End Try
    End Sub
    '-------------------------------------------------------------------------------------------------------------
    'Datagrid mouse up
    '-------------------------------------------------------------------------------------------------------------
    Private Sub DataGrid1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseUp

        Try
            If DataGridView1.Rows.Count = 0 Then Exit Sub

            ' A left-button release counts as a click only if the pointer stayed inside the drag
            ' rectangle, or none was set.
            If (e.Button And MouseButtons.Left) = MouseButtons.Left AndAlso Not (DragRectangle <> Nothing And Not DragRectangle.Contains(e.X, e.Y)) Then

                ' Two consecutive clicks on the same row count as a double click whatever the time
                ' between them, and open the file.
                If iCurrentClick = iGridRow Then
                    'This click is the second click of a double click
                    iCurrentClick = -1

                    CVSControl.ShowFile(dvResults.Item(iGridRow)("SYSTEM.ItemPathDisplay").ToString.Substring(3))

                    iGridRow = DataGridView1.CurrentRow.Index

                Else
                    'First click
                    iCurrentClick = iGridRow
                    ' A first click only records the file as selected and notifies the control; it
                    ' does not open the file.
                    CVSControl.SelectedFile = dvResults.Item(iGridRow)("SYSTEM.ItemPathDisplay").ToString.Substring(3)

                    CVSControl.FileSelected(CVSControl.SelectedFile)

                End If

            End If

            ' Reselects the row that was handled, since the grid's own selection can differ after
            ' the click logic.
            DataGridView1.Rows(iGridRow).Selected = True

            ' Cleared so that moving with the button held, without a new mouse down, cannot start
            ' a drag.
            DragRectangle = Rectangle.Empty

        Catch
            ' Any failure, such as iGridRow being -2 after a click outside the rows, falls back to
            ' selecting the first row.
            DataGridView1.Rows(0).Selected = True
        Finally

        End Try
    End Sub
    '-------------------------------------------------------------------------------------------------------------
    'Show the CV as a form
    '-------------------------------------------------------------------------------------------------------------
    Private Sub ShowForm()
        Dim sql As String
        Dim dtCon As DataTable

        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        ' When only personal views are allowed, no contact form is opened.
        If RRdata.PersonalViewsOnly Then Exit Sub

        Dim iRowIndex = DataGridView1.SelectedRows(0).Index
        Try

            'Get the id and name of the contact
            Dim CVFile = System.IO.Path.GetFileNameWithoutExtension(dvResults.Item(iRowIndex)("SYSTEM.FILENAME").ToString)
            ' A file name whose first underscore is at index 6 is read as a contact id, with every
            ' underscore turned into a hyphen, e.g. ABC123_45 becomes ABC123-45.
            If CVFile.IndexOf("_") = 6 Then
                Dim contactId = CVFile.Replace("_", "-")
                ' If no display name is found for that id, the lookup by attachment file name
                ' below is tried instead.
                Dim contactName = RSObjectModel.Application.DataService.DataServer.GetItem("Contacts", contactId, "DisplayName")
                If Not String.IsNullOrEmpty(contactName) Then
                    DisplayForms.ShowForm(GetType(Contact2), contactName, contactId, FormMode.DisplayMode)
                    Exit Sub
                End If
            End If

            'Display the record as a form
            sql = "SELECT Contacts.ContactId, Contacts.DisplayName " & _
                  "FROM Attachments INNER JOIN Contacts ON Attachments.Id = Contacts.ContactId " & _
                  "WHERE (Attachments.AttachmentType = 4 OR Attachments.AttachmentType=2 OR Attachments.AttachmentType = 21 or Attachments.AttachmentType = 40) AND (Attachments.Filename = '{0}')"

            ' The full file name, extension included, is matched against attachment file names,
            ' with single quotes doubled so they stay inside the SQL literal, e.g. O'Neil.doc is
            ' sent as O''Neil.doc.
            dtCon = RSObjectModel.Application.DataService.DataServer.SQLQuery(
                String.Format(sql, dvResults.Item(iRowIndex)("SYSTEM.FILENAME").ToString.Replace("'", "''")))

            ' A failed query and an empty result give the same message.
            If dtCon Is Nothing Then
                MessageBox.Show("Candidate not found")
                Exit Sub
            End If

            If dtCon.Rows.Count = 0 Then
                MessageBox.Show("Candidate not found")
                Exit Sub
            End If

            ' Only the first matching contact is shown: column 1 is its display name and column 0
            ' its id.
            DisplayForms.ShowForm(GetType(Contact2), dtCon.Rows(0).Item(1), dtCon.Rows(0).Item(0), FormMode.DisplayMode)

        Catch ex As Exception
            MessageBox.Show("Cannot show CV")
            Exit Sub
        End Try

    End Sub
    '--------------------------------------------------------------------------------------------------
    'A file has been selected - extract email address/es
    '---------------------------------------------------------------------------------------------------
    Private Sub ExtractEmails()

        Dim iRowIndex As Integer
        Dim f As ExtractEmailAddresses

        Try
            ' Every selected row is sent, not just the first, unlike removal and ShowForm.
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

            iRowIndex = 0

            f = New ExtractEmailAddresses

            ' Each path loses its first three characters, as in the other row actions.
            For Each dgvr As DataGridViewRow In DataGridView1.SelectedRows
                iRowIndex = dgvr.Index
                f.AddFile(dvResults.Item(iRowIndex)("SYSTEM.ItemPathDisplay").ToString.Substring(3))
            Next

            ' The dialog is modal, so it is disposed only after the user closes it.
            f.ShowDialog()
            f.Dispose()

        Catch ex As Exception
            MessageBox.Show("Error extracting email addresses")


        End Try
    End Sub

End Class
