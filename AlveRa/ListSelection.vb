' Shows the lists stored in the Collections table in a tree grouped by access level (Private,
' Team, Public, Archived). The user can pick a list, edit its notes, and move, rename, transfer or
' inspect it. On load, ShowListsInTree builds the tree, or ShowContactInTree does when the form
' was given a contact id. Both fill the shared dt field, which SaveNotes and ShowNotes later scan.
' Selecting a node records the name, id and access that the read-only properties hand back to the
' caller. Each context-menu action writes to the database and then rebuilds the whole tree.
Imports RSObjectModel

Public Class ListSelection
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These stay empty until a list node (one with a Tag) is selected. Selecting a header resets
    ''' the name and id to empty.
    ''' </summary>
    Private selectedListName1 As String = ""
    Private selectedListId1 As String = ""
    ''' <summary>
    ''' Holds the Name of the selected list node, which is the group it was filed under. Only
    ''' AfterSelect sets it, and selecting a header does not clear it.
    ''' </summary>
    Private selectedAccess1 As String
    ''' <summary>
    ''' Set only by ShowListsInTree, from whether the queried table has a Notes column. All notes
    ''' saving and loading is gated on it. In contact mode it stays False, because ShowListsInTree
    ''' hands off before the check.
    ''' </summary>
    Private hasNotesCol As Boolean = False
    Private contactId As String
    Private displayName As String
    Private isCore As Boolean = False
    ''' <summary>
    ''' Holds the latest query result and is replaced on every rebuild. The notes lookups scan its
    ''' rows.
    ''' </summary>
    Private WithEvents dt As DataTable
    ''' <summary>
    ''' Used both in the Collections query filter and in the transfer update. The contact
    ''' constructor fixes it at 2.
    ''' </summary>
    Private itemType As Integer

    ''' <summary>
    ''' List mode: contactId stays empty, so the tree shows every list of item type itemT that the
    ''' user may see.
    ''' </summary>
    Public Sub New(ByVal itemT As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        itemType = itemT

    End Sub

    ''' <summary>
    ''' Contact mode: a non-empty Id makes the tree show only the lists that contain that object,
    ''' each with the name added under it in red.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal Id As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        contactId = Id
        displayName = name
        Label1.Text = ""
        itemType = 2
    End Sub
    Public ReadOnly Property SelectedListName() As String
        Get
            Return selectedListName1
        End Get
    End Property
    Public ReadOnly Property SelectedListId() As String
        Get
            Return selectedListId1
        End Get
    End Property
    Public ReadOnly Property SelectedAccess() As String
        Get
            Return selectedAccess1
        End Get
    End Property


    ''' <summary>
    ''' In core-company mode the menu labels are renamed and the Team move is hidden, to match the
    ''' renamed headers and the skipped team group in ShowListsInTree.
    ''' </summary>
    Private Sub ListSelection_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If Application.Settings.IsCoreCompany Then
            isCore = True
            Me.ToPrivateToolStripMenuItem.Text = "To Account Management"
            Me.ToTeamToolStripMenuItem.Visible = False
            Me.ToPublicToolStripMenuItem.Text = "To Key Clients"
        End If
        ShowListsInTree()
    End Sub

    Private Sub ShowListsInTree()
        ' Contact mode replaces the whole per-user build below.
        If Not String.IsNullOrEmpty(contactId) Then
            ShowContactInTree()
            Return
        End If

        Dim dv As DataView
        Dim nd As TreeNode
        Dim ndPrivate, ndPublic, ndArchived, ndTeam As TreeNode
        Dim dr As DataRow

        Try

            TreeView1.HideSelection = False
            Cursor.Current = Cursors.WaitCursor

            TreeView1.Nodes.Clear()

            ' The table is loaded once, and each group below is cut from it by changing the same
            ' DataView's RowFilter.
            dt = Application.DataService.DataServer.SQLQuery(String.Format("Select * From Collections Where ItemType={0}", itemType))
            dv = New DataView(dt)
            dv.Sort = "ListName ASC"

            ' Without a Notes column the notes box becomes read-only and shows a message.
            ' hasNotesCol then stays False, so nothing is ever saved.
            If dt.Columns.Contains("Notes") Then
                hasNotesCol = True
            Else
                hasNotesCol = False
                RichTextBox1.ReadOnly = True
                RichTextBox1.Text = "Your database needs updating for the Notes facility"
            End If


            ' Managers with the IsSPS setting, and core-company mode, see every private list.
            ' Everyone else sees only their own. Quotes in the login name are doubled for the
            ' filter expression, so O'Neil becomes 'O''Neil'.
            If Application.Settings.IsSPS And Application.Settings.IsManager Then
                dv.RowFilter = "AccessModifier = 'Private'"
            ElseIf isCore Then
                dv.RowFilter = "AccessModifier = 'Private'"
            Else
                dv.RowFilter = String.Format("AccessModifier = 'Private' AND Username='{0}'", Replace(Application.LoginName, "'", "''"))
            End If

            ' A header is added only when its group has rows. Its Tag of Nothing is what the
            ' handlers use to tell headers from list nodes.
            If dv.Count > 0 Then
                ndPrivate = New TreeNode("Private")
                If isCore Then
                    ndPrivate.Text = "Account Management"
                End If
                ndPrivate.ForeColor = Color.Blue
                ndPrivate.Tag = Nothing
                TreeView1.Nodes.Add(ndPrivate)
                For Each drv As DataRowView In dv
                    ' The text reads "ListName [Username]", e.g. "Leads [jsmith]". The handlers
                    ' cut it back to "Leads" at the "[". The node's Name records its group.
                    nd = New TreeNode(drv("ListName").ToString + " [" + drv("Username") + "]")
                    nd.Tag = drv("ListId").ToString
                    nd.Name = "Private"
                    ndPrivate.Nodes.Add(nd)
                Next
            End If

            If Not isCore Then
                'add team lists
                dr = dtUsers.Rows.Find(RRdata.userId)
                ' Administrators see every team list; others see only lists whose TeamId matches
                ' the current user's row.
                If Not dr.IsNull("TeamId") Then
                    If Application.Settings.IsAdministrator Then
                        dv.RowFilter = "AccessModifier = 'Team'"
                    Else
                        dv.RowFilter = String.Format("AccessModifier = 'Team' AND TeamId='{0}'", dr("TeamId"))
                    End If

                    If dv.Count > 0 Then
                        ndTeam = New TreeNode("Team")
                        ndTeam.ForeColor = Color.Blue
                        ndTeam.Tag = Nothing
                        TreeView1.Nodes.Add(ndTeam)
                        For Each drv As DataRowView In dv
                            nd = New TreeNode(drv("ListName").ToString + " [" + drv("Username") + "]")
                            nd.Tag = drv("ListId").ToString
                            nd.Name = "Team"
                            ndTeam.Nodes.Add(nd)
                        Next
                    End If
                End If
            End If

            ' Reset so the collapse check after the loops only touches a header created in this
            ' pass.
            ndPublic = Nothing
            dv.RowFilter = "AccessModifier = 'Public'"
            If dv.Count > 0 Then
                ndPublic = New TreeNode("Public")
                ndPublic.ForeColor = Color.Blue
                ndPublic.Tag = Nothing
                If isCore Then
                    ndPublic.Text = "Key Clients"
                End If
                TreeView1.Nodes.Add(ndPublic)
                For Each drv As DataRowView In dv
                    nd = New TreeNode(drv("ListName").ToString + " [" + drv("Username") + "]")
                    nd.Tag = drv("ListId").ToString
                    nd.Name = "Public"
                    ndPublic.Nodes.Add(nd)
                Next
            End If

            ndArchived = Nothing
            dv.RowFilter = "AccessModifier = 'Archived'"
            If dv.Count > 0 Then
                ndArchived = New TreeNode("Archived")
                ndArchived.ForeColor = Color.DimGray
                ndArchived.Tag = Nothing
                TreeView1.Nodes.Add(ndArchived)
                For Each drv As DataRowView In dv
                    ' Archived nodes carry no owner suffix.
                    nd = New TreeNode(drv("ListName").ToString)
                    nd.Tag = drv("ListId").ToString
                    nd.Name = "Archived"
                    ndArchived.Nodes.Add(nd)
                Next
            End If

            dv.Dispose()

            TreeView1.ExpandAll()
            If ndArchived IsNot Nothing Then
                ndArchived.Collapse()
            End If

            ' Clearing Modified first stops the selection below from saving the box text under the
            ' previous list's id. Selecting the first header fires AfterSelect, which then clears
            ' the selected name and id because headers have no Tag.
            RichTextBox1.Modified = False
            If ndPublic IsNot Nothing AndAlso Application.Settings.IsEnergize Then
                ndPublic.Collapse()
            End If
            If TreeView1.Nodes.Count > 0 Then
                TreeView1.SelectedNode = TreeView1.Nodes(0)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Loads only rows whose ObjectId is the contact, so a list shows once for each such row. There
    ''' is no Archived group, no owner suffix and no error handler here, and the notes box is made
    ''' read-only.
    ''' </summary>
    Private Sub ShowContactInTree()

        Dim dv As DataView
        Dim nd As TreeNode
        Dim ndPrivate, ndPublic, ndTeam As TreeNode

        TreeView1.HideSelection = False
        Cursor.Current = Cursors.WaitCursor

        TreeView1.Nodes.Clear()

        ' Only three columns are fetched, so dt has no Notes column in this mode.
        dt = Application.DataService.DataServer.SQLQuery(String.Format("Select ListName, AccessModifier, ListId From Collections Where ObjectId ='{0}'", SqlText(contactId)))
        dv = New DataView(dt)
        dv.Sort = "ListName ASC"

        RichTextBox1.ReadOnly = True

        ' Replaced inside each loop; each list node gets its own red child showing displayName.
        Dim ndP As New TreeNode
        dv.RowFilter = "AccessModifier = 'Private'"
        If dv.Count > 0 Then
            ndPrivate = New TreeNode("Private")
            ndPrivate.Tag = Nothing
            TreeView1.Nodes.Add(ndPrivate)
            For Each drv As DataRowView In dv
                nd = New TreeNode(drv("ListName").ToString)
                nd.Tag = drv("ListId").ToString
                nd.Name = "Private"
                ndPrivate.Nodes.Add(nd)
                ndP = New TreeNode(displayName)
                ndP.ForeColor = Color.Red
                nd.Nodes.Add(ndP)

            Next
        End If
        If Not isCore Then
            dv.RowFilter = "AccessModifier = 'Team'"
            If dv.Count > 0 Then
                ndTeam = New TreeNode("Team")
                ndTeam.Tag = Nothing
                TreeView1.Nodes.Add(ndTeam)
                For Each drv As DataRowView In dv
                    nd = New TreeNode(drv("ListName").ToString)
                    nd.Tag = drv("ListId").ToString
                    nd.Name = "Team"
                    ndTeam.Nodes.Add(nd)
                    ndP = New TreeNode(displayName)
                    ndP.ForeColor = Color.Red
                    nd.Nodes.Add(ndP)
                Next
            End If
        End If

        dv.RowFilter = "AccessModifier = 'Public'"
        If dv.Count > 0 Then
            ndPublic = New TreeNode("Public")
            ndPublic.Tag = Nothing
            TreeView1.Nodes.Add(ndPublic)
            For Each drv As DataRowView In dv
                nd = New TreeNode(drv("ListName").ToString)
                nd.Tag = drv("ListId").ToString
                nd.Name = "Public"
                ndPublic.Nodes.Add(nd)
                ndP = New TreeNode(displayName)
                ndP.ForeColor = Color.Red
                nd.Nodes.Add(ndP)
            Next
        End If

        dv.Dispose()

        TreeView1.ExpandAll()
        RichTextBox1.Modified = False

    End Sub

    ''' <summary>
    ''' The button and the Enter key in TextBox1 run the same search over every root node.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If TextBox1.TextLength = 0 Then Exit Sub

        For Each nd As TreeNode In TreeView1.Nodes
            FindList(TextBox1.Text.Trim, nd)
        Next

    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            If TextBox1.TextLength = 0 Then Exit Sub

            For Each nd As TreeNode In TreeView1.Nodes
                FindList(TextBox1.Text.Trim, nd)
            Next

        End If
    End Sub
    ''' <summary>
    ''' Searches depth-first for a case-insensitive prefix of the node text. A matching node stops
    ''' the search within its own branch, but siblings and later roots are still searched. So the
    ''' last match visited wins: "le" selects "Leads [a]" and then "Letters [b]". Headers and the
    ''' red contact nodes can match too.
    ''' </summary>
    Private Sub FindList(ByVal name As String, ByRef nd As TreeNode)
        If nd.Text.ToLower.StartsWith(name.ToLower) Then
            TreeView1.SelectedNode = nd
            TreeView1.Focus()
            Exit Sub
        End If

        For Each childNode As TreeNode In nd.Nodes
            FindList(name, childNode)
        Next
    End Sub


    ''' <summary>
    ''' Saves any pending notes for the current list before closing with OK; the caller then reads
    ''' the properties.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If hasNotesCol Then
            SaveNotes(selectedListId1)
        End If

        DialogResult = Windows.Forms.DialogResult.OK
        Close()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' The save uses selectedListId1 before it is overwritten, so edits are stored under the list
    ''' they were typed for. Only then are the new list's notes loaded.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        If TreeView1.SelectedNode.Tag Is Nothing Then
            If hasNotesCol Then SaveNotes(selectedListId1)
            selectedListName1 = ""
            selectedListId1 = ""
        Else
            If hasNotesCol Then
                SaveNotes(selectedListId1)
                ShowNotes(TreeView1.SelectedNode.Tag)
            End If
            ' "Leads [jsmith]" gives ind 6 and the name "Leads". Nodes with no suffix keep their
            ' whole text, as does a "[" at position 0.
            Dim ind = TreeView1.SelectedNode.Text.IndexOf("[")
            If ind > 0 Then
                selectedListName1 = TreeView1.SelectedNode.Text.Substring(0, ind).Trim
            Else
                selectedListName1 = TreeView1.SelectedNode.Text
            End If

            selectedListId1 = TreeView1.SelectedNode.Tag
            selectedAccess1 = TreeView1.SelectedNode.Name

        End If
    End Sub


    ''' <summary>
    ''' Returns early when nothing was edited or no list is selected. The text is written as an N''
    ''' Unicode literal and then copied into the matching dt row, so ShowNotes shows it again
    ''' without a new query. Modified is cleared only when a row matched.
    ''' </summary>
    Private Sub SaveNotes(ByVal id As String)
        If Not RichTextBox1.Modified OrElse String.IsNullOrEmpty(id) Then Exit Sub

        Try
            Cursor.Current = Cursors.WaitCursor
            Application.DataService.Datasave.SQLNonQuery(String.Format("Update Collections Set Notes=N'{0}' Where ListItemId = '{1}'", SqlText(RichTextBox1.Text), SqlText(id)))
            ' Rows are matched by comparing the row's first column, as text, with the id.
            For Each dr As DataRow In dt.Rows
                If String.Equals(id, dr(0).ToString) Then
                    dr("Notes") = RichTextBox1.Text
                    dr.EndEdit()
                    RichTextBox1.Modified = False
                    Exit For
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Clearing first leaves the box empty when no row matches. Resetting Modified after loading
    ''' means the loaded text is saved back only if the user edits it.
    ''' </summary>
    Private Sub ShowNotes(ByVal id As String)
        RichTextBox1.Clear()
        For Each dr As DataRow In dt.Rows
            If String.Equals(id, dr(0).ToString) Then

                RichTextBox1.Text = dr("Notes").ToString
                RichTextBox1.Modified = False

                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Double-clicking a list accepts it and closes with OK. Double-clicking a header just clears
    ''' the selection and leaves the form open.
    ''' </summary>
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        If TreeView1.SelectedNode Is Nothing Then Exit Sub

        If TreeView1.SelectedNode.Tag Is Nothing Then
            selectedListName1 = ""
            selectedListId1 = ""
        Else
            Dim ind = TreeView1.SelectedNode.Text.IndexOf("[")
            If ind > 0 Then
                selectedListName1 = TreeView1.SelectedNode.Text.Substring(0, ind).Trim
            Else
                selectedListName1 = TreeView1.SelectedNode.Text
            End If

            selectedListId1 = TreeView1.SelectedNode.Tag
            ' The box holds this list's notes, because AfterSelect loaded them on the same click,
            ' so saving under this id keeps them paired.
            If hasNotesCol Then SaveNotes(selectedListId1)
            DialogResult = Windows.Forms.DialogResult.OK
            Close()

        End If
    End Sub

    Private Sub ToPrivateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToPrivateToolStripMenuItem.Click
        If TreeView1.SelectedNode Is Nothing OrElse TreeView1.SelectedNode.Tag Is Nothing Then Exit Sub

        ' Only list nodes carry a Tag. The permission checks compare against the node's Name, its
        ' stored access, as the header's text is renamed for core companies.
        Dim ndtext As String = TreeView1.SelectedNode.Name
        If ndtext = "Public" Then
            If Not Application.Settings.IsAdministrator Then
                MessageBox.Show("You must be an Administrator to change Public to Private")
                Exit Sub
            End If
        ElseIf ndtext = "Team" Then
            If Not Application.Settings.IsManager Then
                MessageBox.Show("You must be a Manager to change Team to Private")
                Exit Sub
            End If
        End If

        ' Matches on both the list name (suffix stripped) and the list id. The rebuild afterwards
        ' resets the selection to the first header.
        Application.DataService.Datasave.SQLNonQuery(String.Format("Update Collections Set AccessModifier='Private' Where ListName ='{0}' AND ListId='{1}'", SqlText(GetListName(TreeView1.SelectedNode.Text)), SqlText(TreeView1.SelectedNode.Tag)))
        ShowListsInTree()

    End Sub

    ''' <summary>
    ''' "Leads [jsmith]" returns "Leads", and text with no "[" is returned as is. "[x]" returns an
    ''' empty string, unlike the select handlers, which keep the whole text in that case.
    ''' </summary>
    Private Function GetListName(ByVal text As String) As String
        Dim ind As Integer = text.IndexOf("[")
        If ind = -1 Then
            Return text
        End If

        Return text.Substring(0, ind).Trim
    End Function

    ''' <summary>
    ''' Convert.ToString turns Nothing into an empty string. Doubling quotes keeps values inside the
    ''' string literal, so "O'Neil" becomes "O''Neil".
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Uses the parent header's text for the check. Only Public needs an administrator; other
    ''' groups pass.
    ''' </summary>
    Private Sub ToTeamToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToTeamToolStripMenuItem.Click
        If TreeView1.SelectedNode Is Nothing OrElse TreeView1.SelectedNode.Tag Is Nothing Then Exit Sub

        Dim ndtext As String = TreeView1.SelectedNode.Parent.Text
        If ndtext = "Public" Then
            If Not Application.Settings.IsAdministrator Then
                MessageBox.Show("You must be an Administrator to change Public to Team")
                Exit Sub
            End If
        ElseIf ndtext = "Private" Then

        End If

        ' Looks up the current user's row. A DBNull TeamId gives an empty string through ToString,
        ' so users without a team are stopped before the update.
        Dim drU As DataRow = dtUsers.Rows.Find(RRdata.userId)
        If String.IsNullOrEmpty(drU("TeamId").ToString) Then
            MessageBox.Show("You are not a member of a team")
            Exit Sub
        End If

        ' The user's TeamId is written with the access level, so the list appears under that team
        ' when the tree is rebuilt.
        Application.DataService.Datasave.SQLNonQuery(String.Format("Update Collections Set AccessModifier='Team', TeamId='{2}' Where ListName ='{0}' AND ListId='{1}'", SqlText(GetListName(TreeView1.SelectedNode.Text)), SqlText(TreeView1.SelectedNode.Tag), SqlText(drU("TeamId").ToString)))
        ShowListsInTree()
    End Sub

    ''' <summary>
    ''' Only a move from Team needs a manager. Lists from any other group become Public with no
    ''' check.
    ''' </summary>
    Private Sub ToPublicToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToPublicToolStripMenuItem.Click
        If TreeView1.SelectedNode Is Nothing OrElse TreeView1.SelectedNode.Tag Is Nothing Then Exit Sub

        Dim ndtext As String = TreeView1.SelectedNode.Parent.Text
        If ndtext = "Team" Then
            If Not Application.Settings.IsManager Then
                MessageBox.Show("You must be a Manager to change Team to Public")
                Exit Sub
            End If
        End If

        Application.DataService.Datasave.SQLNonQuery(String.Format("Update Collections Set AccessModifier='Public' Where ListName ='{0}' AND ListId='{1}'", SqlText(GetListName(TreeView1.SelectedNode.Text)), SqlText(TreeView1.SelectedNode.Tag)))
        ShowListsInTree()

    End Sub

    ''' <summary>
    ''' Checks the node's Name, like the Private move, so the check is unaffected by renamed
    ''' headers.
    ''' </summary>
    Private Sub ToArchiveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToArchiveToolStripMenuItem.Click
        If TreeView1.SelectedNode Is Nothing OrElse TreeView1.SelectedNode.Tag Is Nothing Then Exit Sub

        Dim ndtext As String = TreeView1.SelectedNode.Name
        If ndtext = "Public" Then
            If Not Application.Settings.IsAdministrator Then
                MessageBox.Show("You must be an Administrator to change Public to Archived")
                Exit Sub
            End If
        ElseIf ndtext = "Team" Then
            If Not Application.Settings.IsManager Then
                MessageBox.Show("You must be a Manager to change Team to Archived")
                Exit Sub
            End If
        End If

        Application.DataService.Datasave.SQLNonQuery(String.Format("Update Collections Set AccessModifier='Archived' Where ListName ='{0}' AND ListId='{1}'", SqlText(GetListName(TreeView1.SelectedNode.Text)), SqlText(TreeView1.SelectedNode.Tag)))
        ShowListsInTree()

    End Sub

    ''' <summary>
    ''' The old name is read before the node text changes, because the update must match the name as
    ''' stored.
    ''' </summary>
    Private Sub ChangeListNameToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeListNameToolStripMenuItem.Click
        If TreeView1.SelectedNode Is Nothing OrElse TreeView1.SelectedNode.Tag Is Nothing Then Exit Sub

        Dim oldName As String = GetListName(TreeView1.SelectedNode.Text)

        Dim name As String = ""
        ' The prompt starts with the selected name. Cancel returns an empty string, which leaves
        ' everything unchanged.
        name = InputBox("Please enter the new list name", "Re-name list", selectedListName1).Trim

        If Not String.IsNullOrEmpty(name) Then
            ' The node is renamed at once, but the rebuild right after replaces it with the stored
            ' value.
            TreeView1.SelectedNode.Text = name
            selectedListName1 = name
            ' The update matches on the old name and the list id, so only this list's rows are
            ' renamed.
            Application.DataService.Datasave.SQLNonQuery(String.Format("Update Collections Set ListName = N'{0}' Where ListName = N'{1}' AND ListId = '{2}'", SqlText(name), SqlText(oldName), SqlText(TreeView1.SelectedNode.Tag)))
            ShowListsInTree()
        End If
    End Sub

    Private Sub TransferListToOtherConsultantToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransferListToOtherConsultantToolStripMenuItem.Click
        If TreeView1.SelectedNode Is Nothing OrElse TreeView1.SelectedNode.Tag Is Nothing Then Exit Sub

        ' The id is taken before the dialog opens, so it is the list that was selected when the
        ' menu was used.
        Dim listId As String = TreeView1.SelectedNode.Tag

        Dim ue As UsersExplorer = Nothing
        Try
            ue = New UsersExplorer
            If ue.ShowDialog = DialogResult.Cancel Then Exit Sub

            If String.IsNullOrEmpty(ue.SelectedUser) Then Exit Sub

            ' Exceptions are swallowed, and Finally still disposes the dialog on the early exits.
            Application.DataService.Datasave.SQLNonQuery(String.Format("Update Collections Set Username = N'{0}' Where ItemType={2} AND ListItemId = '{1}'", SqlText(ue.SelectedUser), SqlText(listId), itemType))
            ShowListsInTree()

        Catch ex As Exception
        Finally
            ue.Dispose()
        End Try

    End Sub

    Private Sub PropertiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropertiesToolStripMenuItem.Click
        If TreeView1.SelectedNode Is Nothing OrElse TreeView1.SelectedNode.Tag Is Nothing Then Exit Sub

        Dim listId As String = TreeView1.SelectedNode.Tag

        ' The same id fills both placeholders. The subquery counts every item-type-0 row of the
        ' list, and Distinct folds rows with the same name, date and owner into one.
        Dim sql As String = String.Format("Select Distinct (Select count(*) From Collections Where ListId='{0}' and ItemType=0) as Count, ListName,RegDate, Username From Collections Where ListId='{1}' and ItemType=0", SqlText(listId), SqlText(listId))
        Dim dtL As DataTable = DataServer.SQLQuery(sql)
        ' A list with no item-type-0 rows shows nothing.
        If dtL.Rows.Count = 0 Then
            Exit Sub
        End If
        Dim cm As New ContextMenu()
        cm.MenuItems.Add(String.Format("Name:  {0}", dtL(0)("ListName")))
        ' Formats the date as day, abbreviated month and four-digit year.
        Dim regD = CDate(dtL(0)("RegDate")).ToString("d MMM yyyy")
        cm.MenuItems.Add(String.Format("Username:  {0}", dtL(0)("Username")))
        cm.MenuItems.Add(String.Format("RegDate:  {0}", regD))
        cm.MenuItems.Add(String.Format("Records:  {0}", dtL(0)("Count")))
        ' The details appear as entries in a context menu at a fixed offset inside the tree.
        cm.Show(TreeView1, New Point(50, 100))

        dtL.Dispose()

    End Sub

End Class
