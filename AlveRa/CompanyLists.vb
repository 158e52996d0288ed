' Shows a chosen named list of companies in a read-only grid, with a log panel beneath it, and
' lets the user open, create and delete lists and add or remove companies. Load stacks two tab
' groups vertically, binds a sub-dataset of log tables and calls SetGrid, which styles the grid
' and uses the user's AllowExport flag to decide whether clipboard copying is allowed. Opening or
' creating a list binds BindingSource1 to Model.ListTable only the first time. Model's
' CurrentListId, CurrentListName and CurrentAccess then hold the active list, and they gate
' drag-drop, reloading and deletion. CloseQuery tears the view down and always allows closing.
Imports System.IO

Public Class CompanyLists
    ''' <summary>
    ''' Business component handed to the active document on load; row clicks use it to resolve a
    ''' company, fetch its logs and open it, and CloseDown sets it to Nothing.
    ''' </summary>
    Private Datasource As New BusinessComponent
    Private WithEvents DataGridview1 As New DataGridView
    Private Model As New ListsModel
    ''' <summary>
    ''' Set by SetGrid to match the current user's AllowExport flag.
    ''' </summary>
    Private allowExport As Boolean = False
    Private Logs As LogPanel
    Private dsData As DataSet
    Private seq1 As Crownwood.DotNetMagic.Controls.TabGroupLeaf
    Private seq2 As Crownwood.DotNetMagic.Controls.TabGroupSequence
    Private WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Private leaf1 As Crownwood.DotNetMagic.Controls.TabGroupLeaf
    Private tab As Crownwood.DotNetMagic.Controls.TabPage
    ''' <summary>
    ''' Maps each grid column name to its visibility. It is built lazily from the grid's current
    ''' columns by SetColumns or BarButtonItem6 and is shared with the SelectCols dialog, which can
    ''' change it in place.
    ''' </summary>
    Private listOfColumns As Dictionary(Of String, Boolean)


    Private Sub CompanyLists_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        RSObjectModel.Application.ActiveDocument.DataObject = Datasource
        Dim arLogs As New ArrayList
        arLogs.Add("LogItems")
        arLogs.Add("LogData")
        arLogs.Add("LogDataIndex")
        arLogs.Add("Notes")
        arLogs.Add("LogNotes")
        arLogs.Add("Companies")
        ' These tables feed the log panel. LogItems must be present because each row click clears
        ' it, and Companies because each row click finds its company there.
        dsData = RRdata.DataProperties.GetSubDataSet(arLogs)
        Datasource.SetDataset = dsData 'just in case, kludge to close datagridviews in companydetails
        ' The root is cleared and made vertical. After seq2 is added, the root's first item is
        ' taken as seq1, which holds only the grid, so its tabs are always hidden.
        TabbedGroups1.RootSequence.Clear()
        TabbedGroups1.RootDirection = Crownwood.DotNetMagic.Common.LayoutDirection.Vertical
        seq2 = TabbedGroups1.RootSequence.AddNewSequence()
        seq1 = TabbedGroups1.RootSequence(0)
        TabControl1 = seq1.TabControl
        TabControl1.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways
        leaf1 = seq2.AddNewLeaf()
        leaf1.Tag = 1
        ' The log panel sits in its own leaf under seq2, separate from the grid's group.
        Logs = New LogPanel(2)

        leaf1.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage(("Logs"), Logs))

        tab = New Crownwood.DotNetMagic.Controls.TabPage("Lists", Me.DataGridview1)
        tab.Tag = 2
        seq1.TabPages.Add(tab) 'lowest tab gets focus!
        seq2.Space = 36
        TabbedGroups1.RootSequence.Space = 64
        TabbedGroups1.Style = Crownwood.DotNetMagic.Common.VisualStyle.IDE
        SetGrid()
    End Sub
    Private Sub SetGrid()
        With DataGridview1
            .DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
            .DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
            .EnableHeadersVisualStyles = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.DimGray
            .RowHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
            .BorderStyle = BorderStyle.None
            .ReadOnly = True
            .AllowUserToDeleteRows = False
            .AllowUserToAddRows = False
            .AllowDrop = True
            .AutoResizeColumns()
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .MultiSelect = True
            .BackgroundColor = Color.White
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .GridColor = Color.Gainsboro
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        End With
        ' Export starts allowed and is turned off when the user's AllowExport value is null or
        ' false, so only a true value keeps header-inclusive clipboard copying. The user's row
        ' must exist in dtUsers, because Find returns Nothing for a missing key.
        allowExport = True

        ' The null test comes first because converting DBNull to Boolean in the ElseIf would
        ' throw.
        If RRdata.dtUsers.Rows.Find(RRdata.userId).IsNull("AllowExport") Then
            DataGridview1.ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
            allowExport = False
        ElseIf Not RRdata.dtUsers.Rows.Find(RRdata.userId)("AllowExport") Then
            DataGridview1.ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
            allowExport = False
        End If
    End Sub

    ''' <summary>
    ''' Opens an existing list. Cancelling the dialog or getting back an empty list id leaves the
    ''' current list and grid unchanged.
    ''' </summary>
    Private Sub BarButtonItem1_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        Dim listSelect As ListSelection = Nothing
        Try
            listSelect = New ListSelection(4)
            If listSelect.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(listSelect.SelectedListId) Then
                Exit Sub
            End If

            Model.GetCompaniesList(listSelect.SelectedListId)

            ' The grid is bound and its columns are set up only on the first load. Later loads
            ' leave the binding as it is, and the header texts and hidden columns stay. The named
            ' columns must exist in ListTable, or the column indexer returns Nothing and the line
            ' throws.
            If BindingSource1.DataSource Is Nothing Then
                BindingSource1.DataSource = Model.ListTable
                DataGridview1.DataSource = BindingSource1
                DataGridview1.Columns("CompanyId").Visible = False
                DataGridview1.Columns("ListItemId").Visible = False
                DataGridview1.Columns("CompanyName").HeaderText = "Company"
                DataGridview1.Columns("CompanyStatus").HeaderText = "Status"
                DataGridview1.Show()
            End If

            ' The current list fields are updated only after GetCompaniesList succeeds, so an
            ' exception keeps the previous list as current.
            Model.CurrentListName = listSelect.SelectedListName
            Model.CurrentListId = listSelect.SelectedListId
            Model.CurrentAccess = listSelect.SelectedAccess
            Me.RibbonPage1.Text = listSelect.SelectedListName
            RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " Items")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' Runs on every path, including the early Exit Sub returns, so the dialog is always
            ' disposed.
            If listSelect IsNot Nothing Then
                listSelect.Dispose()
            End If
        End Try
    End Sub

    Private Sub BarButtonItem2_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        CreateNewList("Private", "")
    End Sub

    ''' <summary>
    ''' A team list is offered only when the user's row has a non-empty TeamId; otherwise the click
    ''' does nothing.
    ''' </summary>
    Private Sub BarButtonItem3_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem3.ItemClick
        If Not String.IsNullOrEmpty(RRdata.dtUsers.Rows.Find(RRdata.userId)("TeamId").ToString) Then
            CreateNewList("Team", RRdata.dtUsers.Rows.Find(RRdata.userId)("TeamId").ToString)
        End If
    End Sub

    Private Sub BarButtonItem4_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem4.ItemClick
        CreateNewList("Public", "")
    End Sub

    ''' <summary>
    ''' InputBox returns an empty string on Cancel, so cancelling and entering a blank name both
    ''' stop here. A non-empty id from CreateList counts as success, and the ribbon title then comes
    ''' from Model.CurrentListName rather than from newName.
    ''' </summary>
    Private Sub CreateNewList(access As String, teamId As String)
        Dim newName As String
        newName = InputBox("Please enter the name of the new Companies list", "New List")
        If String.IsNullOrEmpty(newName) Then
            Exit Sub
        End If
        Try
            Dim listId As String
            listId = Model.CreateList(newName, access, teamId, 4)
            If Not String.IsNullOrEmpty(listId) Then
                If BindingSource1.DataSource Is Nothing Then
                    BindingSource1.DataSource = Model.ListTable
                    DataGridview1.DataSource = BindingSource1
                End If

                RibbonPage1.Text = Model.CurrentListName
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        ' The item count is shown even when creation failed or returned no id.
        RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " Items")
    End Sub

    ''' <summary>
    ''' Removes the selected companies from the current list after confirmation, then reloads the
    ''' list and tries to keep the selection near where it was.
    ''' </summary>
    Private Sub BarButtonItem5_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem5.ItemClick

        If DataGridview1.SelectedRows.Count = 0 Then Exit Sub

        Try
            ' The first selected row's index is captured before the reload so a nearby row can be
            ' re-selected afterwards.
            Dim selectedIndex As Integer = DataGridview1.SelectedRows.Item(0).Index
            Dim idList As New List(Of String)
            ' The ids are collected before the confirmation dialog and before any deletion, so the
            ' reload cannot change which rows are removed. Grid row indexes are read as
            ' BindingSource1 positions.
            For Each row As DataGridViewRow In DataGridview1.SelectedRows
                idList.Add(BindingSource1.Item(row.Index)("ListItemId").ToString)
            Next
            If MessageBox.Show("Are you sure you want to remove the selected Companies ?", "Remove Selected", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then Exit Sub
            Cursor.Current = Cursors.WaitCursor
            For Each id As String In idList


                Model.DeleteCollectionRecord(id)


            Next
            Model.GetCompaniesList(Model.CurrentListId)
            DataGridview1.ClearSelection()
            ' The old index is clamped to the new last row. For example, with 10 rows and index 9
            ' selected, removing two rows leaves 8 rows, so row 7 is selected. When no rows
            ' remain, nothing is selected.
            If selectedIndex > DataGridview1.Rows.Count - 1 Then selectedIndex = DataGridview1.Rows.Count - 1
            If DataGridview1.Rows.Count > 0 Then
                DataGridview1.Rows(selectedIndex).Selected = True
                DataGridview1.FirstDisplayedScrollingRowIndex = selectedIndex
            End If
            RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " Items")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' When the TruncateEmailAddresses setting is on, cells under the header "Email" show their
    ''' first five characters followed by "....". For example, "abcdefg@host" is shown as
    ''' "abcde....". Values that are blank, shorter than five characters or already containing
    ''' "...." are left alone. The non-short-circuit And evaluates all three tests.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridview1.CellFormatting
        If CType(RSObjectModel.Application.Settings, Settings).TruncateEmailAddresses Then
            If String.Equals(DataGridview1.Columns(e.ColumnIndex).HeaderText, "Email") Then
                Dim col As String = e.Value.ToString
                If Not String.IsNullOrWhiteSpace(col) And Not col.Contains("....") And col.Length >= 5 Then
                    e.Value = col.Substring(0, 5) & "...."
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the company form only when exactly one row is selected, passing the row's CompanyName
    ''' and CompanyId.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridview1.DoubleClick
        Try
            If DataGridview1.SelectedRows.Count <> 1 Then Exit Sub
            Dim selectedIndex As Integer = DataGridview1.SelectedRows.Item(0).Index
            Cursor.Current = Cursors.WaitCursor

            RRdata.DisplayForms.ShowForm(GetType(Company2), BindingSource1(selectedIndex)("CompanyName").ToString, BindingSource1(selectedIndex)("CompanyId").ToString)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' A drop is accepted only while a list is open. Otherwise Effect stays at its default and the
    ''' grid refuses the drop.
    ''' </summary>
    Private Sub DataGridView1_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles DataGridview1.DragEnter
        If String.IsNullOrEmpty(Model.CurrentListName) Then
            Exit Sub
        End If
        e.Effect = DragDropEffects.All
    End Sub

    ''' <summary>
    ''' Expects comma-separated text whose first field is an object-type number and whose second is
    ''' an id. Payloads with fewer than two fields or a non-numeric first field are ignored. Only
    ''' the Company type is added, and the list is reloaded only when AddCompanyToList reports
    ''' success.
    ''' </summary>
    Private Sub DataGridView1_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles DataGridview1.DragDrop
        Dim data As DataObject = e.Data
        If data.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
            Dim splits As String() = data.GetData(DataFormats.CommaSeparatedValue, False).split(",")
            Dim kind As Integer
            If splits.Length < 2 OrElse Not Integer.TryParse(splits(0), kind) Then Exit Sub
            Select Case kind
                Case ObjectType.Company
                    If Model.AddCompanyToList(splits(1), Model.CurrentListName, Model.CurrentListId) Then
                        Model.GetCompaniesList(Model.CurrentListId)
                        RSObjectModel.Application.ShowStatus(Me, BindingSource1.Count.ToString & " Items")
                    End If
                Case Else
                    MessageBox.Show("You can only drag in a company")
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Deleting requires an open list. Team and Public lists also need a manager, Private lists
    ''' need no extra check, and any other access value exits without asking.
    ''' </summary>
    Private Sub BarButtonItem7_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem7.ItemClick
        If String.IsNullOrEmpty(Model.CurrentListId) Then
            Exit Sub
        End If
        Select Case Model.CurrentAccess
            Case "Team", "Public"
                If Not CType(RSObjectModel.Application.Settings, Settings).IsManager Then
                    MessageBox.Show("You must be a Manager to delete a Team or Public list")
                    Exit Sub
                End If
            Case "Private"
            Case Else
                Exit Sub
        End Select
        If MessageBox.Show("Are you sure you want to delete the current list ?", "Delete List", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.No Then Exit Sub
        Model.DeleteList()
        ' After deletion the title and status are reset, since the grid no longer shows a saved
        ' list.
        Me.RibbonPage1.Text = "No List"
        RSObjectModel.Application.ShowStatus(Me, "")
    End Sub

    ''' <summary>
    ''' Always returns True, so closing is never vetoed; teardown happens as a side effect.
    ''' </summary>
    Public Function CloseQuery() As Boolean
        CloseDown()
        Return True
    End Function


    ''' <summary>
    ''' The grid is detached from its tab page before the page is disposed. Because tab and
    ''' Datasource are set to Nothing here, a second call would fail on tab.
    ''' </summary>
    Private Sub CloseDown()
        seq1.TabPages.Clear()
        tab.Control = Nothing
        tab.Dispose()
        tab = Nothing
        Logs = Nothing
        dsData.Dispose()
        Datasource = Nothing
        Me.RibbonControl1.Dispose()
        RSObjectModel.Application.ShowStatus(Me, "Ready")
    End Sub


    ''' <summary>
    ''' Loads the clicked company's logs and opens it through Datasource. An id that FindCompany
    ''' cannot resolve changes nothing, so the log panel keeps its previous contents.
    ''' </summary>
    Private Sub DataGridView1_Click(sender As Object, e As EventArgs) Handles DataGridview1.Click

        If DataGridview1.SelectedRows.Count = 0 Then
            Exit Sub

        End If

        ' Only the first selected row is used when several rows are selected.
        Dim id As String = BindingSource1(DataGridview1.SelectedRows(0).Index)("CompanyId").ToString


        Dim rowView As DataRow = Datasource.FindCompany(id)
        If rowView IsNot Nothing Then

            dsData.Tables("LogItems").Clear()
            Datasource.GetCompanyLogs(id)

            Datasource.OpenCompany(id)

            ' Focus is returned to the grid after OpenCompany.
            DataGridview1.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Applies saved column visibility from CompanyNamedLists.txt under the user's Documents
    ''' folder. Each line is "ColumnName,Value", and a value starting with "T" means visible, so
    ''' "Email,True" shows the column and "Email,False" hides it. Without the file, only CompanyId
    ''' is hidden.
    ''' </summary>
    Private Sub SetColumns()
        Dim filename As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\RSFormSettings\CompanyNamedLists.txt"

        Try
            If listOfColumns Is Nothing Then
                listOfColumns = New Dictionary(Of String, Boolean)
                For Each col As DataGridViewColumn In DataGridview1.Columns
                    listOfColumns.Add(col.Name, col.Visible)
                Next
            End If

            If File.Exists(filename) Then
                Dim stream As New FileStream(filename, FileMode.Open, FileAccess.Read)
                Dim s As New StreamReader(stream)
                Dim line As String
                line = s.ReadLine()
                ' Reading stops at the first empty line, so entries after a blank line are
                ' ignored. Lines that do not split into exactly two fields are skipped.
                While Not String.IsNullOrEmpty(line)
                    Dim vis As Boolean = False
                    Dim splits As String() = line.Split(",")
                    If splits.Length = 2 Then
                        If splits(1).ToString.StartsWith("T") Then
                            vis = True
                        End If
                        ' The indexer adds a name that is not yet present or overwrites an
                        ' existing entry.
                        listOfColumns.Item(splits(0)) = vis
                    End If
                    line = s.ReadLine()
                End While
                s.Close()
                s.Dispose()
                stream.Close()
                stream.Dispose()
                ' Every dictionary key must name an existing grid column. An unknown name from the
                ' file makes Columns(key) return Nothing, the assignment throws, and the generic
                ' error message is shown.
                For Each pair As KeyValuePair(Of String, Boolean) In listOfColumns
                    DataGridview1.Columns(pair.Key).Visible = pair.Value
                Next
                DataGridview1.Refresh()
            Else
                DataGridview1.Columns("CompanyId").Visible = False
            End If
        Catch ex As Exception
            MessageBox.Show("Error setting columns")
        End Try
        ' Runs whether or not the column settings were applied, because it sits outside the Try.
        BindingSource1.Sort = "LastName ASC"
    End Sub

    ''' <summary>
    ''' Lets the user choose visible columns through SelectCols, which receives the shared
    ''' dictionary and the settings file name.
    ''' </summary>
    Private Sub BarButtonItem6_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem6.ItemClick
        Try
            If listOfColumns Is Nothing Then
                listOfColumns = New Dictionary(Of String, Boolean)
                For Each col As DataGridViewColumn In DataGridview1.Columns
                    listOfColumns.Add(col.Name, col.Visible)
                Next
            End If
            Dim filename As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\RSFormSettings\CompanyNamedLists.txt"

            Dim setSelections As New SelectCols(listOfColumns) With {
                .Filename = "CompanyNamedLists.txt"
            }

            ' The dictionary is reapplied however the dialog closes, so any change SelectCols made
            ' to it shows in the grid.
            setSelections.ShowDialog()
            setSelections.Dispose()

            For Each pair As KeyValuePair(Of String, Boolean) In listOfColumns
                DataGridview1.Columns(pair.Key).Visible = pair.Value
            Next
            DataGridview1.Refresh()
        Catch ex As Exception
            MessageBox.Show("There was an error reading your column settings - please select columns again")
        End Try
    End Sub
End Class
