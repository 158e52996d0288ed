' Edits the lookup lists behind the controller's menu tree. The controller raises menu, sector and
' header events, and the handlers choose a table in RRdata.dsDataSet1, a row filter and one
' display column, then bind a new DataView of that table to a one-column grid. The chosen table,
' itemType, skillType, sectorId and currentSkillId are shared state that later handlers read to
' build rows with the right key columns, so a selection event must come before any Enter, paste,
' colour or priority action. New rows get their key from the application factory, and adding,
' editing or deleting a sector or discipline asks the controller to rebuild its menu tree.
' CloseDown detaches the handlers and closes the form.
Imports System.ComponentModel
Public Class MenusData
    ''' <summary>
    ''' Taken from the active document when the form loads. Its events drive the grid, and it is
    ''' told to rebuild menus after structural edits. CloseDown sets it to Nothing.
    ''' </summary>
    Private MenusController1 As MenusController


    ''' <summary>
    ''' Nothing until the first selection. MenuSelected sets it to "" when the chosen table is not
    ''' in the working dataset.
    ''' </summary>
    Private currentTable As String = Nothing
    ''' <summary>
    ''' Discriminator written into new rows: the StatusType for Status, the TypeIdentifier for Types
    ''' and the NoteType for LogNotes2. The selection cases set it to the same value they filter on.
    ''' ToolStripMenuItem7 also reads it: 1 sets the client default status and 2 sets the candidate
    ''' default status.
    ''' </summary>
    Private itemType As Integer
    ''' <summary>
    ''' SectorId stamped into new Segments, JobTitles, SubSectors and Skills rows. SectorSelected
    ''' takes it from the Sectors table. MenuSelected ids 38 and 39 take it from the matching
    ''' Disciplines row.
    ''' </summary>
    Private sectorId As String
    ''' <summary>
    ''' SkillType written into new Skills rows. SectorSelected sets it for ids 23 and 24, and
    ''' MenuSelected sets it for id 38.
    ''' </summary>
    Private skillType As Integer
    ''' <summary>
    ''' Rebuilt on every successful selection. The handlers map grid row indexes to DataRowViews
    ''' through this view. That works because the grid is bound to this view and shows rows in the
    ''' view's own sort order.
    ''' </summary>
    Private dvTable As DataView
    ''' <summary>
    ''' One value serves three roles: the grid's only column, the sort key, and the field copied to
    ''' myClipboard.
    ''' </summary>
    Private showColumn As String
    ''' <summary>
    ''' SkillId of the skill whose aliases are listed. It is stamped into new SkillAliases rows.
    ''' </summary>
    Private currentSkillId As String
    ''' <summary>
    ''' Sector name last passed to SectorSelected.
    ''' </summary>
    Private currentSector As String

    ''' <summary>
    ''' Holds the showColumn values copied by ToolStripMenuItem2. The paste builds rows for whatever
    ''' table is current at paste time, so values can be copied from one list into another.
    ''' </summary>
    Private myClipboard As New ArrayList

    Private dragsize As Size
    ''' <summary>
    ''' Area around the last left-button press. Moving with the left button held outside it starts a
    ''' drag.
    ''' </summary>
    Private DragRectangle As Rectangle



    ''' <summary>
    ''' Table names indexed by menu Id, paired with cols at the same index for the display column.
    ''' MenuSelected reads only indexes 3 and 4, so Id 3 gives Counties/County and Id 4 gives
    ''' Countries/Country.
    ''' </summary>
    Private Menus() As String = New String() {"", "", "Locations", "Counties", "Countries"}
    Private cols() As String = New String() {"", "", "Location", "County", "Country"}


    ''' <summary>
    ''' Get the MenusController object reference and set the controls required for data entry.
    ''' Set RR events to this class.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MenusData_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' The active document's DataObject is used as the controller. The handlers added below
        ' depend on it being set.
        MenusController1 = RSObjectModel.Application.ActiveDocument.DataObject

        ' Cached once. MouseDown sizes the drag rectangle from it.
        dragsize = SystemInformation.DragSize

        With DataGridView1
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = True
            .RowHeadersVisible = False
            .ColumnHeadersVisible = False
            ' Turned off so the grid shows only the single column added by SetColumn, whatever the
            ' table's schema.
            .AutoGenerateColumns = False
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            ' The grid and text box stay disabled until a selection event names a table.
            .Enabled = False

        End With

        ToolStripTextBox1.Enabled = False
        ' Re-enabled only for menu ids 7 and 8. Those are the cases where itemType is 1 or 2, the
        ' only values ToolStripMenuItem7_Click acts on.
        ToolStripMenuItem7.Enabled = False 'Default Status cell selection
        ' The priority menu items write a Collation column on Locations, so the menu is turned off
        ' when the custom Locations table lacks that column.
        If Not CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Locations").Columns.Contains("Collation") Then _
            SetLocationToToolStripMenuItem.Enabled = False 'If not exists turn off the menu

        ' These subscriptions are removed in CloseDown. Calling CloseDown is what detaches the
        ' form from the controller.
        AddHandler MenusController1.OnMenuSelected, AddressOf MenuSelected
        AddHandler MenusController1.OnSectorSelected, AddressOf SectorSelected
        AddHandler MenusController1.OnHeaderNodeSelected, AddressOf HeaderNodeSelected

    End Sub

    ''' <summary>
    ''' A menu item has been selected. 
    ''' Usually select the appropriate table and show the column.
    ''' </summary>
    ''' <param name="parentName"></param>
    ''' <param name="name"></param>
    ''' <param name="Id"></param>
    ''' <remarks></remarks>
    Private Sub MenuSelected(ByVal parentName As String, ByVal name As String, ByVal Id As Integer)

        Dim filter As String = Nothing

        ' Every call first enables entry and turns off the colour and default-status items. Only
        ' the cases that support those items turn them back on.
        ToolStripTextBox1.Enabled = True
        ToolStripMenuItem1.Enabled = False
        ToolStripMenuItem4.Enabled = False
        ToolStripMenuItem7.Enabled = False

        ToolStripDropDownButton1.Enabled = True
        DataGridView1.Enabled = True
        DataGridView1.Show()

        Select Case Id
            ' Ids 0 and 1 return before any table is touched, so the previous grid binding stays.
            Case Is < 2
                'Child menus have no functions and so we skip these, leaving only the SectorSelected Sub to handle them.
                Return

            Case 2
                ' After the dialog closes, execution continues past the Select with currentTable
                ' and showColumn left from the previous selection, and filter still Nothing.
                Dim em As New EnterLocations
                em.ShowDialog()
                em.Dispose()

            Case 3, 4
                currentTable = Menus(Id)
                filter = ""
                showColumn = cols(Id)

            Case 5 'Part of the enterKSs list
                currentTable = "Sectors"
                filter = ""
                showColumn = "Sector"

            Case 7
                ' The Status lists with StatusType 1 and 2 also enable the default-status item.
                ' Their itemType is the value that item maps to the client or candidate default.
                currentTable = "Status"
                filter = "StatusType = 1"
                showColumn = "StatusValue"
                itemType = 1
                ToolStripMenuItem1.Enabled = True
                ToolStripMenuItem4.Enabled = True
                ToolStripMenuItem7.Enabled = True

            Case 8
                currentTable = "Status"
                filter = "StatusType = 2"
                showColumn = "StatusValue"
                itemType = 2
                ToolStripMenuItem1.Enabled = True
                ToolStripMenuItem4.Enabled = True
                ToolStripMenuItem7.Enabled = True

            Case 9 'Client contacts
                currentTable = "Status"
                filter = "StatusType = 4"
                showColumn = "StatusValue"
                itemType = 4
                ToolStripMenuItem1.Enabled = True
                ToolStripMenuItem4.Enabled = True

            Case 11
                currentTable = "Types"
                filter = "TypeIdentifier = 1"
                showColumn = "TypeValue"
                itemType = 1
                'Only admins can make amendments
                If Not CType(RSObjectModel.Application.Settings, Settings).IsAdministrator _
                Then
                    ToolStripTextBox1.Enabled = False
                    DataGridView1.Enabled = False
                End If

            Case 12
                currentTable = "Types"
                filter = "TypeIdentifier = 4"
                showColumn = "TypeValue"
                itemType = 4

            Case 13
                currentTable = "Types"
                filter = "TypeIdentifier = 7"
                showColumn = "TypeValue"
                itemType = 7

            Case 14
                currentTable = "Types"
                filter = "TypeIdentifier = 0"
                showColumn = "TypeValue"
                itemType = 0

            Case 15
                ' Returns with the grid still enabled and bound to the previous view.
                Return 'Uses custom control to do this: Departments

            Case 25
                currentTable = "Titles"
                filter = ""
                showColumn = "Title"

            Case 26 'Disciplines

                ' Here parentName is a sector name and name is a skill. The sector row is found
                ' first, then the SkillType 0 or 1 skill of that name in that sector, and the grid
                ' lists that skill's aliases. Single quotes are doubled so that a name containing
                ' an apostrophe still parses in RowFilter.
                Dim dvSector As DataView = RRdata.menuSource.Sectors
                dvSector.RowStateFilter = DataViewRowState.CurrentRows
                dvSector.RowFilter = String.Format("Sector = '{0}'", Replace(parentName, "'", "''"))

                ' An unknown sector or skill returns with the grid already enabled but still
                ' showing the previous view.
                If dvSector.Count = 0 Then Return

                Dim dvSkills As DataView = RRdata.menuSource.Skills(0, parentName)
                dvSkills.RowStateFilter = DataViewRowState.CurrentRows
                ' The first column of the matching sector row is used as its SectorId.
                dvSkills.RowFilter = String.Format("SkillType < 2 AND Skill = '{0}' AND SectorId = '{1}'", Replace(name, "'", "''"), dvSector.Item(0).Item(0))

                If dvSkills.Count = 0 Then Return

                currentSkillId = dvSkills.Item(0).Item("SkillId") 'Checked for value at Enter
                ' SkillId is compared as quoted text in the filter.
                filter = String.Format("SkillId = '{0}' ", currentSkillId)
                currentTable = "SkillAliases"
                showColumn = "SkillAlias"

                ' The colour items are enabled only when the Skills table carries a BackColour
                ' column.
                If RRdata.dsDataSet1.Tables("Skills").Columns.Contains("BackColour") Then
                    ToolStripMenuItem1.Enabled = True
                    ToolStripMenuItem4.Enabled = True
                End If
            Case 27 'Status, Activity
                currentTable = "Status"
                filter = "StatusType=6"
                showColumn = "StatusValue"
                itemType = 6

            Case 28 'Job Types
                currentTable = "Types"
                filter = "TypeIdentifier=8"
                showColumn = "TypeValue"
                itemType = 8

            Case 29 'interview
                currentTable = "LogNotes2"
                filter = "NoteType=1"
                showColumn = "Note"
                itemType = 1

            Case 30 'notes
                currentTable = "LogNotes2"
                filter = "NoteType=0"
                showColumn = "Note"
                itemType = 0

            Case 31 'Employee contacts
                currentTable = "Status"
                filter = "StatusType=5"
                showColumn = "StatusValue"
                itemType = 5

            Case 34 'employee converants e.g. Homes, Blogs
                currentTable = "Status"
                filter = "StatusType=7"
                showColumn = "StatusValue"
                itemType = 7

            Case 35 'Threads
                currentTable = "Status"
                filter = "StatusType=3"
                showColumn = "StatusValue"
                itemType = 3
                ToolStripMenuItem1.Enabled = True
                ToolStripMenuItem4.Enabled = True

            Case 36 'Places
                currentTable = "Types"
                filter = "TypeIdentifier = 9"
                showColumn = "TypeValue"
                itemType = 9

            Case 37 'Specialisation
                ' Returns when the custom dataset has no Disciplines table.
                If Not CType(RSObjectModel.Application.CustomTables, DataSet).Tables.Contains("Disciplines") Then Return
                currentTable = "Disciplines"
                showColumn = "Discipline"
                filter = ""

            Case 38 'Disciplines

                'parentName contains Employee work titles. Need to get the Discipline.
                Dim dicView As DataView = RRdata.menuSource.Disciplines

                If dicView Is Nothing Then Exit Sub
                ' Here parentName is a discipline name. The first column of its row becomes
                ' sectorId, so skills and job titles under a discipline are keyed by that
                ' discipline's id in SectorId.
                dicView.RowFilter = String.Format("Discipline = '{0}'", Replace(parentName, "'", "''"))

                If dicView.Count = 0 Then Exit Sub
                sectorId = dicView.Item(0).Item(0)
                filter = String.Format("SkillType=2 AND SectorId = '{0}'", sectorId)
                currentTable = "Skills"
                showColumn = "Skill"
                ' With skillType 2, rows added from this view are discipline-level skills,
                ' matching the SkillType=2 filter.
                skillType = 2


            Case 39 'Job titles
                'parentName contains Employee work titles. Need to get the Discipline.
                Dim dicView As DataView = RRdata.menuSource.Disciplines

                If dicView Is Nothing Then Exit Sub
                dicView.RowFilter = String.Format("Discipline = '{0}'", Replace(parentName, "'", "''"))

                If dicView.Count = 0 Then Exit Sub
                sectorId = dicView.Item(0).Item(0)

                filter = String.Format("SectorId = '{0}'", sectorId)
                currentTable = "JobTitles"
                showColumn = "JobTitle"

            Case 40 ' Client Activities
                currentTable = "Status"
                filter = "StatusType=9"
                showColumn = "StatusValue"
                itemType = 9
            Case 51 'Candidate Activities
                currentTable = "Status"
                filter = "StatusType=10"
                showColumn = "StatusValue"
                itemType = 10
            Case 52 'Candidate Converants
                currentTable = "Types"
                filter = "TypeIdentifier = 11"
                showColumn = "TypeValue"
                itemType = 11

        End Select

        ' If the table is absent from the working dataset, currentTable becomes "" and the
        ' previous grid binding is left in place.
        If Not RRdata.dsDataSet1.Tables.Contains(currentTable) Then
            currentTable = ""
            Return
        Else
            ' A new view is built rather than using the table's DefaultView, so the sort and
            ' filter set here stay independent of other views of the table.
            dvTable = New DataView(RRdata.dsDataSet1.Tables(currentTable))
        End If

        ' CurrentRows hides rows marked deleted. Deletions therefore vanish from the grid while
        ' the rows stay in the table until changes are accepted.
        dvTable.RowStateFilter = DataViewRowState.CurrentRows
        ' Sorting by the display column makes grid order differ from table order. This is why the
        ' handlers index dvTable and not the table's Rows.
        dvTable.Sort = showColumn & " ASC"
        ' A Nothing or "" filter shows every current row.
        dvTable.RowFilter = filter
        dvTable.AllowDelete = True
        ' The column is set up before the DataSource changes, so the grid has its one bound column
        ' when the new view arrives.
        SetColumn(showColumn)

        With DataGridView1
            .DataSource = dvTable
            .GridColor = Color.WhiteSmoke
        End With

    End Sub
    ''' <summary>
    ''' Sector and menu selected. Show the appropriate data.
    ''' </summary>
    ''' <param name="sector"></param>
    ''' <param name="item"></param>
    ''' <param name="Id"></param>
    ''' <remarks>Splitting Contents (subsectors, jobtitles, segments) works as follows. Select the sector, 
    ''' select the parameter and select the parameters contents. The contents are not sector specific but there 
    ''' may occur special requirments and so we want to keep the option of specified contents.</remarks>
    Private Sub SectorSelected(ByVal sector As String, ByVal item As String, ByVal Id As Integer)
        Dim filter As String = ""
        ToolStripTextBox1.Enabled = True
        DataGridView1.Show()
        ToolStripDropDownButton1.Enabled = True
        DataGridView1.Enabled = True
        currentSector = sector
        ' Sector names are compared case-insensitively, and the last match wins. If nothing
        ' matches, sectorId keeps its previous value. Deleted rows are skipped because reading
        ' their current values throws.
        For Each dr As DataRow In RRdata.dsDataSet1.Tables("Sectors").Rows
            If dr.RowState <> DataRowState.Deleted Then
                If dr.Item("Sector").ToString.ToLower = sector.ToLower _
                Then sectorId = dr.Item(0)
            End If
        Next

        ' Ids other than 20, 21, 23, 24 and 26 keep currentTable and showColumn from before, with
        ' an empty filter.
        Select Case Id

            Case 20 'split contents
                currentTable = "Segments"
                showColumn = "Segment"
                filter = String.Format("SectorId = '{0}'", sectorId)
                ' Non-managers can view segments but cannot add or edit them.
                If Not CType(RSObjectModel.Application.Settings, Settings).IsManager Then
                    ToolStripTextBox1.Enabled = False 'Not for operatives 091217
                    DataGridView1.Enabled = False
                End If

            Case 21 'split Contents
                currentTable = "JobTitles"
                showColumn = "JobTitle"
                filter = String.Format("SectorId = '{0}'", sectorId)

            Case 23, 24 'skills both types
                currentTable = "Skills"
                showColumn = "Skill"
                If Id = 23 _
                 Then skillType = 1 _
                 Else skillType = 0
                ' {1} is the unquoted number and {0} the quoted id. For example, Id 23 in a sector
                ' with id S1 gives "SkillType = 1 AND SectorId = 'S1'".
                filter = String.Format("SkillType = {1} AND SectorId = '{0}'", sectorId, skillType)

            Case 26 'synonyms
                'skillType = 2 is always a Discipline and therefore a menu item.
                'skillType = 1 is always a sector specific skill and a ListView item.
                'SkillType = 0 is a generic, sector free skill and a listview item.
                Dim skills() As DataRow = RRdata.dsDataSet1.Tables("Skills").Select(String.Format("SkillType < 2 AND Skill = '{0}' AND SectorId = '{1}'", Replace(item, "'", "''"), sectorId))
                ' No matching skill returns with the previous binding still shown.
                If skills.Length = 0 Then Return
                currentSkillId = skills(0).Item("SkillId") 'Checked for value at Enter
                currentTable = "SkillAliases"
                showColumn = "SkillAlias"
                filter = String.Format("SkillId = '{0}'", currentSkillId)

        End Select

        SetColumn(showColumn)

        ' Tables(currentTable) is used without a Contains check, so currentTable must name a table
        ' of the working dataset by this point.
        dvTable = New DataView(RRdata.dsDataSet1.Tables(currentTable))
        dvTable.RowStateFilter = DataViewRowState.CurrentRows
        If showColumn <> "Counties" _
        Or showColumn <> "Countries" _
        Then dvTable.Sort = showColumn & " ASC" 'Already set
        dvTable.AllowDelete = True
        dvTable.RowFilter = filter


        With DataGridView1
            .DataSource = dvTable
            .GridColor = Color.WhiteSmoke
        End With
    End Sub
    ''' <summary>
    ''' Need to receive this event even though we have not written it at this time. 28/4/2021
    ''' </summary>
    ''' <param name="name"></param>
    ''' <param name="tag"></param>
    ''' <remarks></remarks>
    Private Sub HeaderNodeSelected(ByVal name As String, ByVal tag As Integer)

    End Sub
    ''' <summary>
    ''' The content is set as one of the column so on entry we simply clear any text (and discard it).
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripTextBox1_GotFocus(sender As Object, e As EventArgs) Handles ToolStripTextBox1.GotFocus

        ToolStripTextBox1.Text = ""

    End Sub

    ''' <summary>
    ''' When Enter is pressed with text, builds a new row for currentTable. Column 0 gets a fresh
    ''' key from the factory, and the remaining columns are filled by position per table with the
    ''' text, itemType, skillType or sectorId. These are the same values the current filter uses, so
    ''' the added row passes dvTable's filter and appears in the grid at once.
    ''' </summary>
    Private Sub ToolStripTextBox1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStripTextBox1.KeyUp

        Try
            If e.KeyCode = Keys.Enter Then
                ' Empty text adds nothing. Text made only of spaces passes this check and is
                ' trimmed to "".
                If ToolStripTextBox1.Text = "" Then
                    Exit Sub
                End If
                Dim dr As DataRow = RRdata.dsDataSet1.Tables(currentTable).NewRow
                dr(0) = RSObjectModel.Application.Factory.GetStringKey
                Select Case currentTable
                    Case "Titles", "Locations", "Counties", "Countries"
                        dr(1) = ToolStripTextBox1.Text.Trim
                    Case "Disciplines", "Sectors"
                        dr(1) = ToolStripTextBox1.Text.Trim
                    Case "Status", "Types"
                        dr(1) = itemType
                        dr(2) = ToolStripTextBox1.Text.Trim
                    Case "Segments", "JobTitles", "SubSectors"
                        dr(1) = ToolStripTextBox1.Text.Trim
                        dr(2) = sectorId
                    Case "Skills"
                        dr(1) = ToolStripTextBox1.Text.Trim
                        dr(2) = skillType
                        dr(3) = sectorId
                    Case "LogNotes2"
                        dr(1) = ToolStripTextBox1.Text.Trim
                        dr(2) = itemType
                    Case "SkillAliases"
                        ' SkillAliases columns are set by name instead of by position.
                        dr("SkillId") = currentSkillId
                        dr("SkillAlias") = ToolStripTextBox1.Text.Trim
                        dr("CaseSensitive") = False
                    Case "" 'new database
                        Exit Sub
                End Select
                ' Column 1 is given "" if it is still null after the cases above.
                If dr.IsNull(1) Then dr(1) = ""

                dr.EndEdit()
                ' Commits any cell edit in progress before the add changes the bound view.
                Me.DataGridView1.EndEdit()
                RRdata.dsDataSet1.Tables(currentTable).Rows.Add(dr)
                ' For Skills, dr(2) holds skillType, so 0 means a generic skill, and its text is
                ' passed to the controller. AndAlso keeps dr(2) from being read for other tables.
                If currentTable = "Skills" _
                AndAlso dr(2) = 0 Then
                    MenusController1.SkillAdded(ToolStripTextBox1.Text.Trim)
                End If

                ' Sectors and Disciplines feed the menu tree, so the tree is rebuilt after adding
                ' one.
                If currentTable = "Disciplines" _
                Or currentTable = "Sectors" Then
                    MenusController1.ResetMenusTree(currentTable)
                End If
                ToolStripTextBox1.Text = ""

            End If

        Catch ex As Exception
            ' Any failure, such as a constraint error from Rows.Add, is shown in a message box and
            ' not raised further.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces all grid columns with one text column bound to and named after col. Its width is
    ''' the grid width less 20, so a 300-pixel grid gets a 280-pixel column.
    ''' </summary>
    Private Sub SetColumn(ByVal col As String)
        Me.DataGridView1.Columns.Clear()
        Dim dgc As DataGridViewColumn = New DataGridViewTextBoxColumn
        dgc.DataPropertyName = col
        dgc.Width = Me.DataGridView1.Width - 20
        dgc.Name = col
        Me.DataGridView1.Columns.Add(dgc)
    End Sub
    ''' <summary>
    ''' Collects a DataRowView for each selected cell before deleting any of them. Deleting inside
    ''' the first loop would shift dvTable's indexes, because deleted rows leave a CurrentRows view.
    ''' With full-row selection and one column, each selected row contributes one entry.
    ''' </summary>
    Private Sub DataGridView1_KeyUp(sender As Object, e As KeyEventArgs)

        'Deletes
        If e.KeyCode = Keys.Delete Then
            Dim rows As New ArrayList
            For Each cell As DataGridViewCell In Me.DataGridView1.SelectedCells
                'we also need to keep the true row as reference 
                rows.Add(dvTable.Item(cell.RowIndex))

            Next
            For Each dv As DataRowView In rows
                dv.Delete()
            Next
        End If

    End Sub

    Private Sub DataGridView1_Resize(sender As Object, e As System.EventArgs)

        Try
            If DataGridView1.Columns.Count = 0 Then Exit Sub
            ' Keeps the single column at the same 20-pixel margin as SetColumn. Errors during
            ' resizing are ignored.
            DataGridView1.Columns(0).Width = DataGridView1.Width - 20

        Catch
        End Try

    End Sub

    Private Sub DataGridView1_MouseDown(sender As Object, e As MouseEventArgs)

        If e.Button = Windows.Forms.MouseButtons.Right Then Exit Sub

        ' Centres the system drag rectangle on the press point. A 4x4 drag size pressed at
        ' (100,50) gives a rectangle starting at (98,48).
        Dim dragpoint As New Point(e.X - dragsize.Width / 2, e.Y - dragsize.Height / 2)
        DragRectangle = New Rectangle(dragpoint, dragsize)

    End Sub

    Private Sub DataGridView1_MouseMove(sender As Object, e As MouseEventArgs)

        ' A drag starts only while the left button is held, after a press has set the rectangle,
        ' and once the pointer leaves it.
        If (e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left _
            AndAlso Not DragRectangle = Nothing _
            And Not DragRectangle.Contains(e.X, e.Y) Then

            Try
                ' The payload is a fixed comma-separated string, not the selected rows.
                Dim dobj As New DataObject(DataFormats.CommaSeparatedValue, "21,")
                DataGridView1.DoDragDrop(dobj, DragDropEffects.Copy)
                ' Emptying the rectangle makes it equal Nothing, so no further drag starts until
                ' the next mouse-down.
                DragRectangle = Rectangle.Empty
            Catch
            End Try

        End If


    End Sub
    Public Sub EndEdits()

        'This is a controller call to commit any pending changes prior to closing the form.
        If dvTable Is Nothing Then Exit Sub
        DataGridView1.EndEdit()
        ' Suspends the currency manager for dvTable, so the grid stops exchanging values with the
        ' view after the last edit is committed.
        DataGridView1.BindingContext(dvTable).SuspendBinding()

    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As Object, e As System.EventArgs) Handles ToolStripMenuItem2.Click
        'Copy Selected Items
        myClipboard.Clear()
        ' Grid row indexes match dvTable indexes, so each selected row's display value is read
        ' from the view.
        For Each dgr As DataGridViewRow In Me.DataGridView1.Rows
            If dgr.Selected Then
                myClipboard.Add(dvTable.Item(dgr.Index).Item(showColumn))
            End If
        Next

    End Sub

    Private Sub ToolStripMenuItem3_Click(sender As Object, e As System.EventArgs) Handles ToolStripMenuItem3.Click
        'Paste Items
        Try
            ' Each copied value becomes a new row with a fresh key, filled by the same column
            ' rules as the Enter handler. Unlike Enter, the text is not trimmed and column 1 is
            ' not defaulted. For a table not listed, only the key is set.
            For Each i As String In myClipboard
                Dim dr As DataRow
                dr = RRdata.dsDataSet1.Tables(currentTable).NewRow
                dr(0) = RSObjectModel.Application.Factory.GetStringKey
                Select Case currentTable
                    Case "Titles", "Locations", "Counties", "Countries", "Disciplines", "Sectors"
                        dr(1) = i
                    Case "LogNotes2"
                        dr(1) = i
                        dr(2) = itemType
                    Case "SkillAliases"
                        dr("SkillId") = currentSkillId
                        dr("SkillAlias") = i
                        dr("CaseSensitive") = False
                    Case "Status", "Types"
                        dr(1) = itemType
                        dr(2) = i
                    Case "Segments", "JobTitles", "SubSectors"
                        dr(1) = i
                        dr(2) = sectorId
                    Case "Skills"
                        dr(1) = i
                        dr(2) = skillType
                        dr(3) = sectorId
                End Select
                RRdata.dsDataSet1.Tables(currentTable).Rows.Add(dr)
            Next


            ' Rebuilds once after all rows are added, whatever the current table.
            MenusController1.ResetMenusTree(currentTable)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        DataGridView1.SelectAll()
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As System.EventArgs) Handles ToolStripMenuItem1.Click
        'Set ColourRow()
        If currentTable Is Nothing _
        Then Return

        If RRdata.dsDataSet1.Tables(currentTable).Columns.Contains("BackColour") _
        AndAlso DataGridView1.SelectedRows.Count <> 0 Then
            ' Only the first selected row is coloured. Its grid index is used as the view index.
            Dim i As Integer = Me.DataGridView1.SelectedRows.Item(0).Index
            If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim col As Color = ColorDialog1.Color()
                ' Stored as an ARGB integer. For example, Color.Red is stored as -65536.
                dvTable.Item(i).Item("BackColour") = col.ToArgb
                Me.DataGridView1.EndEdit()
            End If
        End If
    End Sub

    Private Sub ToolStripMenuItem4_Click(sender As Object, e As System.EventArgs) Handles ToolStripMenuItem4.Click
        'Reset ColourRow()
        If currentTable Is Nothing _
        Then Return

        If RRdata.dsDataSet1.Tables(currentTable).Columns.Contains("BackColour") _
        AndAlso DataGridView1.SelectedRows.Count <> 0 Then
            For Each dgr As DataGridViewRow In Me.DataGridView1.SelectedRows
                ' DBNull clears the colour on every selected row.
                dvTable.Item(dgr.Index).Item("BackColour") = DBNull.Value
            Next
            Me.DataGridView1.EndEdit()
        End If
    End Sub


    Private Sub ToolStripMenuItem5_Click(sender As Object, e As System.EventArgs) Handles ToolStripMenuItem5.Click
        'adds contained tables/rows to the existing database.

        Try

            OpenFileDialog1.InitialDirectory = RRdata.sMyDocs
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = "xml files (*.xml)|*.xml|All files (*.*)|*.*"
            OpenFileDialog1.Multiselect = False

            If OpenFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
            ' ReadXml merges the file's tables and rows into the existing CustomTables dataset.
            ' Read errors are reported by the Catch.
            CType(RSObjectModel.Application.CustomTables, DataSet).ReadXml(OpenFileDialog1.FileName)

            ' Called with an empty name because the imported file may add rows to any table.
            MenusController1.ResetMenusTree("")

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            OpenFileDialog1.Dispose()
        End Try
    End Sub

    Private Sub ToolStripMenuItem7_Click(sender As Object, e As System.EventArgs) Handles ToolStripMenuItem7.Click
        If DataGridView1.SelectedCells.Count = 0 Then
            Exit Sub
        Else
            ' Only itemType 1, the client default, and 2, the candidate default, change a setting.
            ' The value is the first selected cell's text. Settings are saved in every case.
            Select Case itemType
                Case 1
                    RSObjectModel.Application.Settings.NewClientStatus = DataGridView1.SelectedCells(0).Value
                    MessageBox.Show("New Client Status set to " + RSObjectModel.Application.Settings.NewClientStatus, "Default Status")

                Case 2
                    RSObjectModel.Application.Settings.NewCandidateStatus = DataGridView1.SelectedCells(0).Value
                    MessageBox.Show("New Candidate Status set to " + RSObjectModel.Application.Settings.NewCandidateStatus, "Default Status")

            End Select
        End If
        CType(RSObjectModel.Application.Settings, Settings).SaveChanges()
    End Sub

    ''' <summary>
    ''' Resets relevant trees when a change has been made in Sectors ar Disciplines or Delete in the Terms Data.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DataGridView1_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        ' Fires for every committed cell edit. Each edit of a sector or discipline name therefore
        ' rebuilds the tree.
        If currentTable = "Disciplines" _
        Or currentTable = "Sectors" _
        Then
            MenusController1.ResetMenusTree(currentTable)
        End If

    End Sub
    ''' <summary>
    ''' Resets relevant trees when a change has been made in Sectors ar Disciplines or Delete in the Terms Data.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DataGridView1_UserDeletedRow(sender As Object, e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridView1.UserDeletedRow
        Select Case currentTable
            ' Skills is rebuilt after a delete but not after a cell edit.
            Case "Sectors", "Disciplines", "Skills"
                MenusController1.ResetMenusTree(currentTable)
            Case Else
                Exit Sub
        End Select
    End Sub

    Private Sub SetAsPriorityInListsToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles SetAsPriorityInListsToolStripMenuItem.Click
        'If not locations you should not see this menu item anyway as it is not enabled.
        If DataGridView1.SelectedRows.Count = 0 _
        OrElse currentTable Is Nothing _
        OrElse Not RRdata.dsDataSet1.Tables(currentTable).TableName = "Locations" Then Exit Sub 'only locations
        ' Collation 1 marks each selected location. The cancel item below writes 0 instead.
        For Each dgr As DataGridViewRow In DataGridView1.SelectedRows
            dvTable.Item(dgr.Index).Item("Collation") = 1
        Next
        DataGridView1.EndEdit()

    End Sub

    Private Sub CancelPriorityToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelPriorityToolStripMenuItem.Click

        If DataGridView1.SelectedRows.Count = 0 _
        OrElse currentTable Is Nothing _
        OrElse Not RRdata.dsDataSet1.Tables(currentTable).TableName = "Locations" Then Exit Sub 'only locations
        For Each dgr As DataGridViewRow In DataGridView1.SelectedRows
            dvTable.Item(dgr.Index).Item("Collation") = 0
        Next
        DataGridView1.EndEdit()

    End Sub

    Public Sub CloseDown()

        ' Detaches from the controller first so its events no longer reach a closing form. This
        ' requires Load to have set MenusController1.
        RemoveHandler MenusController1.OnMenuSelected, AddressOf MenuSelected
        RemoveHandler MenusController1.OnSectorSelected, AddressOf SectorSelected
        RemoveHandler MenusController1.OnHeaderNodeSelected, AddressOf HeaderNodeSelected
        RemoveHandler ToolStripTextBox1.GotFocus, AddressOf ToolStripTextBox1_GotFocus
        RemoveHandler ToolStripTextBox1.KeyUp, AddressOf ToolStripTextBox1_KeyUp
        RemoveHandler ToolStripMenuItem1.Click, AddressOf ToolStripMenuItem1_Click
        RemoveHandler ToolStripMenuItem2.Click, AddressOf ToolStripMenuItem2_Click
        RemoveHandler ToolStripMenuItem3.Click, AddressOf ToolStripMenuItem3_Click
        RemoveHandler ToolStripMenuItem4.Click, AddressOf ToolStripMenuItem4_Click
        RemoveHandler ToolStripMenuItem5.Click, AddressOf ToolStripMenuItem5_Click
        RemoveHandler ToolStripMenuItem7.Click, AddressOf ToolStripMenuItem7_Click
        RemoveHandler SelectAllToolStripMenuItem.Click, AddressOf SelectAllToolStripMenuItem_Click
        RemoveHandler DataGridView1.CellValueChanged, AddressOf DataGridView1_CellValueChanged
        RemoveHandler DataGridView1.UserDeletedRow, AddressOf DataGridView1_UserDeletedRow
        RemoveHandler SetAsPriorityInListsToolStripMenuItem.Click, AddressOf SetAsPriorityInListsToolStripMenuItem_Click
        RemoveHandler CancelPriorityToolStripMenuItem.Click, AddressOf CancelPriorityToolStripMenuItem_Click

        ' Drops the controller reference once every handler has been removed.
        MenusController1 = Nothing
        ToolStrip1.Dispose()
        Me.Close()

    End Sub


End Class
