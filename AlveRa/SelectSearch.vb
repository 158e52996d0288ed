''' <summary>
''' A panel that shows the user's saved searches in a tree grouped by access level, and lets the
''' user create, open, run, re-classify, delete and save them. It shares two stores: the
''' controller's Searches and SearchItems lists, which the tree is drawn from, and the dataset taken
''' from the active document's business component, which Load fills and Serialise writes back into.
''' Controller events lead to NewSearch, QuickCandidateSearch or a redraw in ShowTree. Edits in the
''' tree change the in-memory Search and SearchItem2 objects, and they reach the dataset only when
''' Serialise runs. CloseDown removes every handler that was added before it closes the form.
''' </summary>
Public Class SelectSearch
    Private Controller As SearchController
    Private Datasource As BusinessComponent
    Private dsData As DataSet
    Private parentNode As TreeNode
    Private mySearches As TreeNode
    ''' <summary>
    ''' Counter for default names such as "Search1" and "Search2", shared by NewSearch and
    ''' QuickCandidateSearch; it counts only within this form instance and is not checked against
    ''' existing names.
    ''' </summary>
    Private searchCount As Integer = 0
    ''' <summary>
    ''' Added marks a search created in this session with no database row yet, so deletion skips
    ''' touching the dataset for it.
    ''' </summary>
    Public Enum SearchState
        Unchanged
        Added
        Updated
        Deleted
    End Enum

    Public Sub New()
        InitializeComponent()

        ' Both casts assume the active document is a search document; if it is not, the cast
        ' throws before any handler is attached.
        Controller = CType(RSObjectModel.Application.ActiveDocument.Inspector, SearchGUI).Controller
        Datasource = CType(RSObjectModel.Application.ActiveDocument.DataObject, BusinessComponent)
        dsData = Datasource.GetDataSet()
        ' Registering with the data source lets it reach this form when the document closes;
        ' CloseDown is the matching teardown.
        Datasource.RegisterForClose(Me)

        'setup the STYLE BEHAVIOUR
        AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected

        'setup the EVENT HANDLERS
        AddHandler Controller.OpenNewSearch, AddressOf NewSearch
        ' SearchUpdate and ShowResultsPanel both only trigger a full redraw of the tree.
        AddHandler Controller.SearchUpdate, AddressOf ShowTree
        AddHandler Controller.ShowResultsPanel, AddressOf ShowTree
        AddHandler Controller.QuickCandidateSearch, AddressOf QuickCandidateSearch

    End Sub

    Private Sub SelectSearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Style(RSObjectModel.Application.UIStyle)
        TreeView1.HideSelection = True
        TeamToolStripMenuItem.Enabled = False
        ' Searches are loaded only when the dataset already has a Searches table; otherwise the
        ' tree stays empty until a controller event redraws it.
        If dsData.Tables.Contains("Searches") Then
            dsData.Merge(RRdata.WinSearch.GetSearches(RSObjectModel.Application.LoginName, ""))
            ' AcceptChanges marks the merged rows as unchanged, so the only pending changes left
            ' in the dataset are the ones Serialise and the delete handler make later.
            dsData.AcceptChanges()
            For Each row As DataRow In dsData.Tables("Searches").Rows
                Controller.CreateSearchObject(row)
            Next
            For Each row As DataRow In dsData.Tables("SearchItems").Rows
                Controller.CreateSearchItem(row)
            Next

            ShowTree()
        End If
    End Sub

    ''' <summary>
    ''' Handlers must be removed before disposal; otherwise the controller and application events
    ''' would keep calling into a closed form and keep it alive.
    ''' </summary>
    Public Sub CloseDown()
        RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected

        RemoveHandler Controller.OpenNewSearch, AddressOf NewSearch
        RemoveHandler Controller.SearchUpdate, AddressOf ShowTree
        RemoveHandler Controller.ShowResultsPanel, AddressOf ShowTree
        RemoveHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
        RemoveHandler Controller.QuickCandidateSearch, AddressOf QuickCandidateSearch

        ToolStrip1.Dispose()
        TreeView1.Dispose()
        Datasource = Nothing
        Controller = Nothing
        Close()
    End Sub

    Private Sub ShowTree()
        Dim tmpSearchNode, tmpSearch, tmpExternalSearchNode, tmpBuiltInSearchNode As TreeNode
        TreeView1.Nodes.Clear()
        ' AfterCheck is detached while the tree is rebuilt so that setting Checked on item nodes
        ' does not feed back into IncludeInSearch; it is attached again at the end.
        RemoveHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
        parentNode = New TreeNode() With {
        .Name = Nothing,
        .Text = "Searches",
        .Checked = False,
        .Tag = Nothing
    }
        TreeView1.Nodes.Add(parentNode)
        mySearches = New TreeNode() With {
        .Name = Nothing,
        .Text = "My Searches",
        .Checked = False,
        .Tag = Nothing
    }
        parentNode.Nodes.Add(mySearches)


        tmpSearchNode = New TreeNode() With {
        .Name = Nothing,
        .Text = "Public Searches",
        .Checked = False,
        .Tag = Nothing
    }
        parentNode.Nodes.Add(tmpSearchNode)
        tmpBuiltInSearchNode = New TreeNode() With {
        .Name = Nothing,
        .Text = "Built-In Searches",
        .Checked = False,
        .Tag = Nothing
    }
        parentNode.Nodes.Add(tmpBuiltInSearchNode)
        tmpExternalSearchNode = New TreeNode() With {
        .Name = Nothing,
        .Text = "External Searches",
        .Checked = False,
        .Tag = Nothing
    }

        parentNode.Nodes.Add(tmpExternalSearchNode)
        For Each srch As Search In Controller.Searches
            Dim nm As String
            Dim sNode As TreeNode
            'Prepare count string
            sNode = New TreeNode()
            ' A count of -1 means no count is shown. For example, with Name "Search1", count 12
            ' and SearchFor "Candidates" the text is "Search1 (12 Candidates)", and with -1 it is
            ' "Search1 (Candidates)".
            If srch.ResultsCount <> -1 Then
                nm = srch.ResultsCount.ToString & " "
            Else
                nm = ""
            End If
            sNode.Text = srch.Name & " (" & nm & srch.SearchFor & ")"
            sNode.Tag = srch
            sNode.ForeColor = Color.Blue
            ' Any Access value other than these four, such as "Team" or "Imported", leaves the
            ' node unattached, so that search does not appear in the tree.
            Select Case srch.Access
                Case "Private"
                    mySearches.Nodes.Add(sNode)
                Case "Public"
                    tmpSearchNode.Nodes.Add(sNode)
                Case "BuiltIn"
                    tmpBuiltInSearchNode.Nodes.Add(sNode)
                Case "Desktop"
                    tmpExternalSearchNode.Nodes.Add(sNode)
            End Select
            For Each itm As SearchItem2 In Controller.SearchItems
                If itm.SearchId = srch.SearchId Then
                    ' Linking each item to its Search object here is what AfterCheck and
                    ' ChangeHitsCount depend on when they match an item by (SearchObject, Name).
                    itm.SearchObject = srch
                    tmpSearch = New TreeNode()
                    tmpSearch.Name = itm.Name
                    If itm.ResultsCount = -1 Then
                        tmpSearch.Text = itm.SearchString
                    Else
                        tmpSearch.Text = itm.SearchString & " (" & itm.ResultsCount.ToString & ")"
                    End If
                    ' Item nodes are tagged with their parent search, not the item, so the node's
                    ' Name is what tells items of the same search apart.
                    tmpSearch.Tag = srch
                    If itm.IncludeInSearch Then
                        tmpSearch.Checked = True
                    End If
                    sNode.Nodes.Add(tmpSearch)
                End If
            Next 'itm
            sNode.Collapse()
            ' The controller's active search is shown checked, expanded, inside an expanded group
            ' and coloured red.
            If Not Controller.ActiveSearch Is Nothing AndAlso Controller.ActiveSearch Is srch Then
                sNode.Checked = True
                sNode.Expand()
                sNode.Parent.Expand()
                sNode.ForeColor = Color.Red
            End If
        Next 'search
        parentNode.Expand()

        mySearches.Expand()
        tmpSearchNode.Collapse()

        ' Empty groups are removed, but "My Searches" is always kept, even when it has no entries.
        If tmpSearchNode.Nodes.Count = 0 Then tmpSearchNode.Remove()
        If tmpBuiltInSearchNode.Nodes.Count = 0 Then tmpBuiltInSearchNode.Remove()
        If tmpExternalSearchNode.Nodes.Count = 0 Then tmpExternalSearchNode.Remove()


        AddHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck

        TreeView1.Show()
    End Sub

    Private Sub OnUIStyleSelected(source As Object, e As RSObjectModel.StringArgs)
        Style(e.Data)
    End Sub

    ''' <summary>
    ''' Whatever style name is passed, only the tree background is set, and always to the same
    ''' system colour.
    ''' </summary>
    Private Sub Style(Style As String)
        TreeView1.BackColor = SystemColors.ControlLightLight
    End Sub

    ''' <summary>
    ''' The new search is made active and added to the controller before the modal AddSearch dialog
    ''' opens, so the tree already shows it while the user edits it.
    ''' </summary>
    Private Sub NewSearch(table As String, searchFor As String)
        searchCount += 1
        Dim tmpStr As String = "Search" & searchCount.ToString
        Dim tmpScr As New Search()
        With tmpScr
            .SearchId = CType(RSObjectModel.Application.Factory, Factory).GetStringKey()
            .Name = tmpStr
            .SearchTable = table
            .SearchFor = searchFor
            .State = SearchState.Added
            .TeamCode = ""
            ' TeamCode stays empty when no team access rules are loaded.
            If Not RRdata.TeamAccessRules Is Nothing Then .TeamCode = RRdata.TeamAccessRules.GetTeamCode
        End With
        Controller.ActiveSearch = tmpScr
        Controller.Searches.Add(tmpScr)

        ShowTree()
        Dim tmpSearch As New AddSearch(tmpScr)
        tmpSearch.ShowDialog()
        tmpSearch.Dispose()
    End Sub

    ''' <summary>
    ''' Same flow as NewSearch, but with a fixed Contacts/Candidates target and the BuildSearch
    ''' dialog instead of AddSearch.
    ''' </summary>
    Private Sub QuickCandidateSearch()
        searchCount += 1
        Dim tmpStr As String = "Search" & searchCount.ToString
        Dim tmpScr As New Search()
        With tmpScr
            .SearchId = CType(RSObjectModel.Application.Factory, Factory).GetStringKey()
            .Name = tmpStr
            .SearchTable = "Contacts"
            .SearchFor = "Candidates"
            .State = SearchState.Added
            .TeamCode = ""
            If Not RRdata.TeamAccessRules Is Nothing Then .TeamCode = RRdata.TeamAccessRules.GetTeamCode
        End With
        Controller.ActiveSearch = tmpScr
        Controller.Searches.Add(tmpScr)

        ShowTree()
        Dim tmpSearch As New BuildSearch(tmpScr)
        tmpSearch.ShowDialog()
        tmpSearch.Dispose()
    End Sub

    Private Sub TreeView1_DoubleClick(sender As Object, e As EventArgs) Handles TreeView1.DoubleClick
        Try
            Dim selectedNode As TreeNode = TreeView1.SelectedNode
            If selectedNode Is Nothing Then Exit Sub
            ' Group nodes have no Tag and are ignored; an item node carries its parent search, so
            ' double-clicking an item opens the whole search.
            If selectedNode.Tag Is Nothing Then Exit Sub
            Dim srch As Search = CType(selectedNode.Tag, Search)
            Controller.ActiveSearch = srch
            Controller.OpenSearch(srch)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
	End Sub

	Private Sub TreeView1_AfterCheck(sender As Object, e As TreeViewEventArgs)
		' Search nodes have an empty Name, so a check on one only matches items whose Name is also
		' empty.
		If Not e.Node.Tag Is Nothing Then 'search
			Try
				RemoveHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
				For Each itm As SearchItem2 In Controller.SearchItems
					If itm.SearchObject Is e.Node.Tag And itm.Name = e.Node.Name Then 'SearchItem
						itm.IncludeInSearch = e.Node.Checked
						' Because the string is cleared, the run handler will open the search for
						' editing instead of running it directly.
						itm.SearchObject.SearchString = ""              'Force the search String to be rebuilt
					End If
				Next
				' Return still runs the Finally block, so the handler is attached again;
				' exceptions are swallowed and the handler is still restored.
				Return
			Catch ex As Exception
			Finally
				AddHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
			End Try
		End If
	End Sub

	Private Sub PrivateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrivateToolStripMenuItem.Click
		Try
			If TreeView1.SelectedNode Is Nothing Then Exit Sub
			If TreeView1.SelectedNode.Tag Is Nothing Then Exit Sub
			Dim sr As Search = CType(TreeView1.SelectedNode.Tag, Search)
			sr.Access = "Private"
			' SaveSearch is the flag Serialise looks for, so a changed access level is written to
			' the dataset only when Serialise runs.
			sr.SaveSearch = True
			ShowTree()
		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try
	End Sub

	Private Sub TeamToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TeamToolStripMenuItem.Click
		If Not TreeView1.SelectedNode Is Nothing AndAlso Not TreeView1.SelectedNode.Tag Is Nothing Then
			Dim sr As Search = CType(TreeView1.SelectedNode.Tag, Search)
			sr.Access = "Team"
			sr.SaveSearch = True
			ShowTree()
		End If
	End Sub

	Private Sub PublicToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PublicToolStripMenuItem.Click
		Try
			If TreeView1.SelectedNode Is Nothing Then Exit Sub
			If TreeView1.SelectedNode.Tag Is Nothing Then Exit Sub
			' Making a search Public needs manager rights, while deleting a Public search needs
			' administrator rights.
			If Not CType(RSObjectModel.Application.Settings, Settings).IsManager() Then
				MessageBox.Show("You do not have permission to set a search to be Public")
				Exit Sub
			End If

			Dim sr As Search = CType(TreeView1.SelectedNode.Tag, Search)
			sr.Access = "Public"
			sr.SaveSearch = True
			ShowTree()
		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try
	End Sub

	Private Sub DeleteSelectedSearchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteSelectedSearchToolStripMenuItem.Click
		Try
			Dim selectedNode As TreeNode = TreeView1.SelectedNode
			If selectedNode Is Nothing Then Exit Sub
			Dim srch As Search = CType(selectedNode.Tag, Search)
			If srch Is Nothing Then Exit Sub
			If srch.Access = "Public" And Not CType(RSObjectModel.Application.Settings, Settings).IsAdministrator() Then
				MessageBox.Show("Only Admin can delete a Public search")
				Exit Sub
			End If

			' The search is removed from the controller's list, but its SearchItem2 entries stay
			' in the controller's item list.
			Controller.Searches.Remove(srch)
			Controller.SearchUpdated()
			If srch.State <> SearchState.Added Then 'exists in SQL database
				If dsData.Tables.Contains("Searches") Then
					Dim row As DataRow = dsData.Tables("Searches").Rows.Find(srch.SearchId)
					' Delete marks an existing row as Deleted in the dataset rather than removing
					' it, so the deletion can be carried to the database later; Find needs a
					' primary key on the table.
					If Not row Is Nothing Then row.Delete()
					Dim itms As DataRow() = dsData.Tables("SearchItems").Select(String.Format("SearchId = '{0}'", srch.SearchId))
					' The length is used as a condition, so the loop is skipped only when no item
					' rows match.
					If itms.Length Then
						For Each row In itms
							row.Delete()
						Next
					End If
				End If
			End If
		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try
	End Sub

	Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click, ToolStripButton1.Click
		Dim selectedNode As TreeNode = TreeView1.SelectedNode
		If selectedNode Is Nothing Then Exit Sub
		Dim srch As Search = CType(selectedNode.Tag, Search)
		If srch Is Nothing Then Exit Sub
		' An empty search string means the search is not built yet, so it is opened for editing;
		' otherwise it becomes active and runs.
		If srch.SearchString = "" Then
			Controller.OpenSearch(srch)
		Else
			Controller.ActiveSearch = srch
			Controller.RunSearch(srch)
		End If
	End Sub

	''' <summary>
	''' Returns True when at least one search flagged for saving was written, and False when the
	''' Searches table is missing, nothing was written or an exception occurred.
	''' </summary>
	Public Function Serialise() As Boolean
		Try
			Dim b As Boolean = False
			If Not dsData.Tables.Contains("Searches") Then Return False
			For Each srch As Search In Controller.Searches
				If srch.SaveSearch Then
					' Both skips jump to the next search: Public searches when the user is not a
					' manager, and any search with Imported access.
					If srch.Access = "Public" And Not CType(RSObjectModel.Application.Settings, Settings).IsManager() Then GoTo done
					If srch.Access = "Imported" Then GoTo done
					Dim r As DataRow = dsData.Tables("Searches").Rows.Find(srch.SearchId)
					If r Is Nothing Then
						r = dsData.Tables("Searches").NewRow()
						' Column 0 is filled with the SearchId because UpdateTables finds the row
						' by its key.
						r.Item(0) = srch.SearchId
						dsData.Tables("Searches").Rows.Add(r)
					End If
					UpdateTables(srch)
					b = True
				End If
done:		Next
			Return b
		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try
		Return False
	End Function

	''' <summary>
	''' Assumes Serialise has already made sure a Searches row exists for this SearchId; the item
	''' rows are created here when missing.
	''' </summary>
	Private Sub UpdateTables(ByRef scr As Search)
		Try
			Dim srchTable As DataRow = dsData.Tables("Searches").Rows.Find(scr.SearchId)
			srchTable.Item("Name") = scr.Name
			srchTable.Item("SearchTable") = scr.SearchTable.ToString
			srchTable.Item("SearchFor") = scr.SearchFor.ToString
			srchTable.Item("SearchString") = scr.SearchString.ToString
			srchTable.Item("IncludePlaced") = scr.IncludePlaced
			srchTable.Item("Access") = scr.Access.ToString
			srchTable.Item("Originator") = scr.Originator.ToString
			srchTable.Item("Description") = scr.Description.ToString
			srchTable.EndEdit()

			Dim searchItemTable As DataRow
			' Only items whose SearchId matches are written; item rows already in the dataset with
			' no matching SearchItem2 are left as they are.
			For Each itm As SearchItem2 In Controller.SearchItems
				If itm.SearchId = scr.SearchId Then
					searchItemTable = dsData.Tables("SearchItems").Rows.Find(itm.SearchItemId)
					If searchItemTable Is Nothing Then
						searchItemTable = dsData.Tables("SearchItems").NewRow()
						searchItemTable.Item(0) = itm.SearchItemId
						dsData.Tables("SearchItems").Rows.Add(searchItemTable)
					End If
					searchItemTable.Item("SearchId") = itm.SearchId
					searchItemTable.Item("Name") = itm.Name
					searchItemTable.Item("SearchType") = itm.SearchType
					searchItemTable.Item("SearchField") = itm.SearchField
					searchItemTable.Item("ItemIndex") = itm.Index
					searchItemTable.Item("SearchString") = itm.SearchString
					searchItemTable.Item("StringValue") = itm.StringValue
					searchItemTable.Item("Operator") = itm.Oper
					searchItemTable.Item("HitsCount") = itm.HitsCount
					searchItemTable.Item("IsNumeric") = itm.IsNumeric
					searchItemTable.Item("CertificateId") = itm.CertificateId
					searchItemTable.EndEdit()
				End If
			Next
		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try
	End Sub

	Public Sub CloseForm()
	End Sub

	Private Sub ChangeHitsCountToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChangeHitsCountToolStripMenuItem.Click
		Try
			Dim selectedNode As TreeNode = TreeView1.SelectedNode
			If selectedNode Is Nothing Then Exit Sub
			If selectedNode.Tag Is Nothing Then Exit Sub
			For Each itm As SearchItem2 In Controller.SearchItems
				If itm.SearchObject Is selectedNode.Tag And itm.Name = selectedNode.Name Then 'SearchItem
					' Only Skills items accept a hit count; for any other item the handler exits
					' before the tree is refreshed.
					If itm.SearchType.ToLower().Contains("skills") = False Then Exit Sub 'Not a Skills searchItem
					Dim selectNum As String = InputBox("Enter the number of hits to search for", "Hit Count", "")
					If String.IsNullOrEmpty(selectNum) Then Exit Sub
					Dim num As Integer
					' Input that is empty or not an integer, for example "abc", ends the handler
					' without changing anything.
					If Integer.TryParse(selectNum, num) = False Then Exit Sub
					itm.HitsCount = selectNum
					' Keeps the text up to "Hits" and puts the new threshold after it. For
					' example, "Java Hits >=2" with input 5 becomes "Java Hits >=5".
					itm.SearchString = itm.SearchString.Substring(0, itm.SearchString.IndexOf("Hits"))
					itm.SearchString = itm.SearchString & "Hits >=" & selectNum
					selectedNode.Text = itm.SearchString
					Exit For
				End If
			Next 'itm
			TreeView1.Refresh()
		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		End Try
	End Sub

End Class 'SelectSearch
