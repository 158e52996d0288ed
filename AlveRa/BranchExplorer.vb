' Shows one company as a tree of its branch companies, clients with their open vacancies and,
' optionally, candidates, all built from the shared DataSet. The control also turns toolbar and
' menu actions into events or controller calls. Data-source and controller notifications end in
' ShowTree, which clears the tree and rebuilds it in either branch layout or location layout.
' OnOpen creates the two DataViews once; every builder reuses them by resetting RowFilter, so
' OnOpen must run before any rebuild, and each builder leaves its last filter in place. Node Tag
' marks the kind: 5 main company, 3 branch, 1 client, 2 candidate, 4 vacancy, -1 grouping label.
' CloseDown detaches the handlers and releases the views and the tree.
Imports Crownwood.DotNetMagic.Controls

Public Class BranchExplorer
    ''' <summary>
    ''' Navigation, save, delete and new-record requests leave this control as these events, and the
    ''' subscribing host carries them out; other actions go straight to Controller.
    ''' </summary>
    Event NextCompany(ByVal CompanyId As String)
    Event NewClient(ByVal companyId As String)
    Event DeleteCompany(companyId As String)
    Event SaveData()
    Event ShowDataTables()
    Event NewVacancy(ByVal company As String, ByVal Id As String)
    Event NewCandidate(ByVal companyId As String)
    Event ItemClicked(ByVal Type As Integer, ByVal Id As String)
    Event ShowForm(Type As Integer, ByVal Id As String)
    ''' <summary>
    ''' Raised with kind 0 and the node key when a client or candidate node starts to drag.
    ''' </summary>
    Event DragItem(ByVal dragEnum As Integer, ByVal Id As String)
    ''' <summary>
    ''' Holds CompanyName, CompanyId and CompanyLocation, which OnOpen sets and the tree builders
    ''' read to label and key the root node.
    ''' </summary>
    Private Controller As CompanyController
    Private dragsize As Size
    Private DragRectangle As Rectangle
    Private doData As DataObject
    Private sortString As String = "LastName ASC"
    ''' <summary>
    ''' Decides whether Candidates groups are built; Load sets it from the ShowCandidatesInCompany
    ''' setting and the Show Candidates menu item sets it True.
    ''' </summary>
    Private showCandidates As Boolean = False
    ''' <summary>
    ''' Set to 1 by the add-client button and 2 by the add-candidate button before a company menu
    ''' item runs Company_Selected, which reads it to choose the event.
    ''' </summary>
    Private newContact As Integer = 0
    Private DataSource As BusinessComponent
    Private dsData As DataSet
    ''' <summary>
    ''' Created once in OnOpen and shared by every builder and menu action, each of which overwrites
    ''' RowFilter and Sort before reading.
    ''' </summary>
    Private dvVacancies, dvContacts As DataView
    Private objSearcher As SearchResults2
    Private currentNode As Node
    ''' <summary>
    ''' Rebuilt on every tree rebuild: index 0 is a heading with no handler, index 1 is the main
    ''' company, and each placed branch follows, with the company key in Tag.
    ''' </summary>
    Private WithEvents ContextMenu1 As New ContextMenu
    ''' <summary>
    ''' Read only during a rebuild; Hide Vacancy rebuilds with it False, while Show All sets it True
    ''' and only expands the current tree.
    ''' </summary>
    Private expandVacancyNodes As Boolean = True 'This is used to expand or collapse vacancy nodes
    ''' <summary>
    ''' Passed straight to DataView.Sort; the first-name and last-name menu items switch it between
    ''' DisplayName and LastName.
    ''' </summary>
    Private sortBy As String = "LastName ASC"
    ''' <summary>
    ''' Chooses the layout in ShowTree; it starts from the LocationView setting and the toolbar and
    ''' menu items change it.
    ''' </summary>
    Private locationView As Boolean
    ''' <summary>
    ''' True shows contacts as "LastName, FirstName"; False shows DisplayName.
    ''' </summary>
    Private showLastNameFirst As Boolean = True
    ''' <summary>
    ''' Id of the company last passed to OnOpen; embargo, newsletter and vacancy-backfill code use
    ''' it, while the tree builders key nodes from Controller.CompanyId and branch ids.
    ''' </summary>
    Private companyId As String
    ''' <summary>
    ''' Maps a lowercased location name to its location node for the company node being laid out;
    ''' SetLocationNodes clears it, so it only ever holds one company's locations plus the "No
    ''' Locations" entry.
    ''' </summary>
    Dim locations As New Dictionary(Of String, Node)
    ''' <summary>
    ''' Root of the current tree; CompanyNameOf compares node identity against it to tell the main
    ''' company from a branch.
    ''' </summary>
    Private mainCompanyNode As Node
    ''' <summary>
    ''' Ids already placed during one rebuild, so AddBranches never places the same company twice or
    ''' follows a cycle.
    ''' </summary>
    Private branchList As List(Of String)

    Public Sub New(ByVal controller As CompanyController)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Controller = controller
        ' The data object is taken from whichever document is active at construction and stays
        ' fixed for the life of the control.
        DataSource = RSObjectModel.Application.ActiveDocument.DataObject

        dsData = DataSource.GetDataSet()
        DataSource.RegisterForClose(Me)
        locationView = RSObjectModel.Application.Settings.LocationView

        ' Opening a company builds the tree; a reshow request or the controller's ShowCompanyTree
        ' goes straight to ShowTree.
        AddHandler DataSource.OnOpenCompany, AddressOf OnOpen
        AddHandler DataSource.OnReShow, AddressOf ShowTree
        AddHandler DataSource.OnLocationChanged, AddressOf ContactLocationChanged

        ' Deletions anywhere in the application reach OnDelete, which rebuilds only for contacts
        ' and vacancies.
        AddHandler RSObjectModel.Application.OnDelete, AddressOf OnDelete

        AddHandler Me.Controller.ItemAdded, AddressOf OnItemAdded
        AddHandler Me.Controller.ShowCompanyTree, AddressOf ShowTree
    End Sub
    Private Sub BranchExplorer_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Stored for drag handling.
        dragsize = SystemInformation.DragSize
        If Not String.IsNullOrEmpty(RSObjectModel.Application.UIStyle) Then
            Style(RSObjectModel.Application.UIStyle)
        End If

        TreeControl2.GroupBackColor = SystemColors.Window
        Me.TreeControl2.BackColor = SystemColors.Window
        ' Style changes made while the control is open reapply the tree colours; CloseDown
        ' detaches this handler.
        AddHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected
        ' Read at every Load, so it overrides any value from before the control was loaded.
        showCandidates = RSObjectModel.Application.Settings.ShowCandidatesInCompany
        TreeControl2.AllowDrop = True

        ' Attached here rather than in the constructor; CloseDown detaches it with the others.
        AddHandler DataSource.OnCompanyStatusChanged, AddressOf OnCompanyStatusChanged
    End Sub
    Private Sub OnUIStyleSelected(source As Object, e As RSObjectModel.StringArgs)
        Style(e.Data)
    End Sub
    ''' <summary>
    ''' The style name is not read: both back colours are always reset to the system window colour.
    ''' </summary>
    Private Sub Style(Style As String)
        Try
            TreeControl2.BackColor = SystemColors.Window
            TreeControl2.GroupBackColor = SystemColors.Window
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The status argument is not read; every candidate row in DataSource.ContactsTable is switched
    ''' off, whatever its company column holds, both locally and on the server.
    ''' </summary>
    Private Sub OnCompanyStatusChanged(status As String)
        'This event will see that the newsletter option is set to false for all of the companies's candidates if the status matches the status that causes ceases the newsletter
        For Each row As DataRow In DataSource.ContactsTable.Rows
            ' Deleted rows are skipped because reading their columns throws.
            If Not row.RowState = DataRowState.Deleted Then
                'This is for all of the Company's candidates and there is a status matching the ceases status
                If CInt(row("Descriptor")) = RRModule.Candidates Then
                    row("Newsletter") = False
                    row.EndEdit()

                    ' One UPDATE per candidate, keyed on the row's first column with single quotes
                    ' doubled so the id stays inside the SQL literal.
                    RRdata.DataServer.SQLQuery(String.Format("Update Contacts Set Newsletter = 'false' where ContactId = '{0}'", row(0).ToString.Replace("'", "''")))
                End If
            End If
        Next
        ' The status message appears even when no candidate row matched.
        RSObjectModel.Application.ShowStatus(Me, "All Candidate's Newsletter settings removed for this Status")
    End Sub
    ''' <summary>
    ''' Only the location layout needs a rebuild, because only there does a location change move a
    ''' contact to another group.
    ''' </summary>
    Private Sub ContactLocationChanged(Id As String)
        Try
            If locationView Then
                ShowTree()
                Dim node = FindNode(Id, mainCompanyNode)
                If node Is Nothing Then Exit Sub
                ' A contact sits under a Clients or Candidates label under its location node, so
                ' the grandparent is the location and the parent is the label; both are expanded
                ' to reveal it.
                node.Parent.Parent.Expand()
                node.Parent.Expand()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Depth-first, pre-order search that returns the first node whose key, as a string, equals Id,
    ''' checking the node itself before its children and the children in tree order.
    ''' </summary>
    Private Function FindNode(Id As String, ByRef node As Node) As Node
        If node.Key.ToString = Id Then
            Return node
        Else
            Dim foundNode As Node = Nothing
            For Each subnode As Node In node.Nodes
                foundNode = FindNode(Id, subnode)
                If foundNode IsNot Nothing Then Return foundNode
            Next
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' The item-type match is case-sensitive; any other type leaves the tree as it is.
    ''' </summary>
    Private Sub OnDelete(source As Object, ByRef e As RSObjectModel.RSItemArgs)
        'This will update the treeview if a vacancy or a candidate has been deleted
        If e.ItemType = "Contacts" Or e.ItemType = "Vacancies" Then
            ShowTree()
        End If
    End Sub
    Private Sub OnItemAdded(item As Integer, Id As String)
        'This will update the tree view when a new record has been added (vacancy or candidate) or an existing candidate has been linked to the company
        ShowTree()
    End Sub
    Private Sub OnOpen(ByVal Id As String)
        Try
            ' Views are created only on the first open and then reused for every later company.
            If dvVacancies Is Nothing Then dvVacancies = New DataView(dsData.Tables("Vacancies"))
            If dvContacts Is Nothing Then dvContacts = New DataView(dsData.Tables("Contacts"))

            ' Find looks up the table's primary key; an unknown id leaves the tree and Controller
            ' untouched.
            Dim row As DataRow = DataSource.CompaniesTable.Rows.Find(Id)
            If row Is Nothing Then Exit Sub

            ' companyId is set before the placeholder and blank-name checks, so for those rows the
            ' embargo and newsletter actions use this id while the tree still shows the previous
            ' company.
            companyId = Id
            If row("CompanyName").ToString.StartsWith("Click here") Then Exit Sub
            If row("CompanyName").ToString = "" Then Exit Sub

            Controller.CompanyName = row("CompanyName").ToString
            Controller.CompanyId = Id
            Controller.CompanyLocation = row("Location").ToString
            ShowTree()

            ' Both branches set every button, because the same control is reused across companies
            ' and must not keep the previous company's state.
            If DataSource.IsReadOnlyUser(Id) Then
                ToolStripButton1.Enabled = False
                ToolStripButton2.Enabled = False
                KryptonButton1.Enabled = False
                KryptonButton2.Enabled = False
                KryptonButton3.Enabled = False
            Else
                ToolStripButton1.Enabled = True
                ToolStripButton2.Enabled = True
                KryptonButton1.Enabled = True
                KryptonButton2.Enabled = True
                KryptonButton3.Enabled = True
            End If
            ' A user whose UserStatus is 4 loses ToolStripButton1, which raises SaveData, even
            ' when not read-only.
            If CInt(RRdata.dtUsers.Rows.Find(RRdata.userId)("UserStatus")) = 4 Then
                ToolStripButton1.Enabled = False
            End If

            ' ShowTree leaves dvContacts filtered to candidates, so the loop's rows are set here as
            ' the newsletter actions set them. The last matching client row decides whether the
            ' newsletter-off marker is shown.
            Dim isNewsletterOff As Boolean = False
            ToolStripButton6.Visible = False
            dvContacts.RowFilter = String.Format("CompanyId = '{0}' AND Descriptor=1", companyId)
            For Each view As DataRowView In dvContacts
                If CInt(view("Descriptor")) = RRModule.Clients Then
                    ' Rows with a null Newsletter leave the flag unchanged. Example: three clients
                    ' in view order with True, False, True end with False, so the marker stays
                    ' hidden.
                    If Not view.Row.IsNull("Newsletter") AndAlso String.Equals(companyId, view("CompanyId").ToString) Then
                        If view("Newsletter") Then
                            isNewsletterOff = False
                        Else
                            isNewsletterOff = True
                        End If
                        view.EndEdit()
                    End If
                End If
            Next
            If isNewsletterOff Then ToolStripButton6.Visible = True

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Every rebuild clears the tree, so expansion state and selection from before the rebuild are
    ''' lost.
    ''' </summary>
    Private Sub ShowTree()
        If locationView Then
            ShowLocationTree()
        Else
            ShowBranchTree()
        End If
    End Sub
    ''' <summary>
    ''' The root node goes into the tree first, then the menu, embargo, contacts and branches are
    ''' added; AddBranches finds its parent by key in the tree, so the root must already be there.
    ''' </summary>
    Private Sub ShowBranchTree()
        TreeControl2.Nodes.Clear()
        Try
            mainCompanyNode = New Node
            ' And is not short-circuit, so both sides are evaluated; with locations shown the root
            ' reads "Name (Location)".
            If Controller.ShowLocations And Not Controller.CompanyLocation = "" Then
                mainCompanyNode.Text = Controller.CompanyName & " (" & Controller.CompanyLocation & ")"
            Else
                mainCompanyNode.Text = Controller.CompanyName
            End If
            mainCompanyNode.Key = Controller.CompanyId
            mainCompanyNode.Tag = 5
            mainCompanyNode.ForeColor = Color.Blue
            mainCompanyNode.Image = My.Resources.Company16
            TreeControl2.Nodes.Add(mainCompanyNode)
            mainCompanyNode.Expand()

            ' Only the heading and main company are added here; AddBranches appends the branches,
            ' so a count of 2 later means there are no branches.
            ContextMenu1.MenuItems.Clear()
            ContextMenu1.MenuItems.Add("--- Select a Company ---")
            ContextMenu1.MenuItems.Add(Controller.CompanyName, AddressOf Company_Selected)
            ContextMenu1.MenuItems(ContextMenu1.MenuItems.Count - 1).Tag = Controller.CompanyId

            ' AddEmbargo reads the row of companyId, not the node key, so only the opened company
            ' can show an embargo.
            AddEmbargo(mainCompanyNode)
            AddContacts(mainCompanyNode)

            ' Branches are walked only when the table exists and has rows; branchList is emptied
            ' first so ids from an earlier rebuild do not hide branches.
            If dsData.Tables.Contains("BranchCompanies") Then
                If dsData.Tables("BranchCompanies").Rows.Count > 0 Then
                    If branchList Is Nothing Then
                        branchList = New List(Of String)
                    Else
                        branchList.Clear()
                    End If
                    AddBranches(Controller.CompanyId)
                End If
            End If

            ' Ends with nothing selected, so a rebuild never leaves a selection the controller did
            ' not see.
            TreeControl2.SelectMode = SelectMode.Single
            TreeControl2.DeselectAll()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Adds an "Embargoed until" node with the expiry as a red child, only when the column exists,
    ''' both fields are non-null and Embargoed is true; the date shows as day, short month name and
    ''' four-digit year.
    ''' </summary>
    Private Sub AddEmbargo(ByRef companyNode As Node)
        If Not DataSource.CompaniesTable.Columns.Contains("Embargoed") Then Exit Sub
        Dim row = DataSource.CompaniesTable.Rows.Find(companyId)
        If Not row.IsNull("Embargoed") AndAlso Not row.IsNull("EmbargoExpiry") Then
            If row("Embargoed") Then
                Dim branch As New Node("Embargoed until")
                branch.ForeColor = Color.Red
                Dim leaf As New Node(CDate(row("EmbargoExpiry")).ToString("dd MMM yyyy"))
                leaf.ForeColor = Color.Red
                branch.Nodes.Add(leaf)
                companyNode.Nodes.Add(branch)
                branch.Expand()
            End If
        End If
    End Sub
    ''' <summary>
    ''' In the branch layout, clients, each with their open vacancies, and then candidates are
    ''' grouped under one company node; clients whose status is listed in the settings are drawn in
    ''' a highlight colour.
    ''' </summary>
    Private Sub AddContacts(ByRef companyNode As Node)
        'We will build a list of Contacts Statuses we wish to cater for (which is held as System Settings
        Dim statusList As New List(Of String)
        Try

            ' Statuses are lowercased on load, as the comparison value is lowercased too.
            If RRdata.dtSettings.Select.Where(Function(p) p("Id") = 226).Count > 0 Then
                For Each row As DataRow In RRdata.dtSettings.Select("Id=226")
                    statusList.Add(row("StrValue1").ToString.ToLower)
                Next
            End If

            'We need to grab all of the candidates that have the People as a Company
            Dim branch As Node

            ' Matches on the company's name, not the node text, which can carry a " (Location)"
            ' suffix.
            Dim companyName As String = CompanyNameOf(companyNode).Replace("'", "''")
            ' This first pass matches on name only, and fills an empty CompanyId with the node key
            ' so id-based filters find these rows later; editing CompanyId does not drop a row
            ' from a name-only filter mid-loop.
            dvContacts.RowFilter = String.Format("Company = '{0}'", companyName)

            For Each cRowView As DataRowView In dvContacts
                If String.IsNullOrEmpty(cRowView("CompanyId").ToString) Then
                    cRowView("CompanyId") = companyNode.Key
                End If
            Next

            'if clients by id true, only clients with id of the Company will be able to be seen, else code states that companyId may equal NULL
            If RSObjectModel.Application.Settings.ClientsById Then
                ' Restricted is compared as the string 'false'; rows where it is true are left
                ' out, and null counts as unrestricted.
                dvContacts.RowFilter = String.Format("Descriptor = 1 AND (CompanyId = '{0}' AND (Restricted ='false' OR Restricted is null))", companyNode.Key)
            Else
                ' The Restricted test limits the id match as well as the name match.
                dvContacts.RowFilter = String.Format("Descriptor = 1 AND ((CompanyId = '{0}' OR Company = '{1}') AND (Restricted ='false' OR Restricted is null))", companyNode.Key, companyName)
            End If

            dvContacts.Sort = sortBy
            ' The Clients label is added only when there is at least one client; its Tag of -1
            ' blocks dragging and marks it as a label on selection.
            If dvContacts.Count > 0 Then
                Dim subBranch As New Node("Clients")
                subBranch.Tag = -1
                subBranch.Image = My.Resources.Client16
                companyNode.Nodes.Add(subBranch)

                For Each cRowView As DataRowView In dvContacts
                    If showLastNameFirst Then
                        branch = New Node(cRowView("LastName").ToString & ", " & cRowView("FirstName").ToString)
                    Else
                        branch = New Node(cRowView("DisplayName").ToString)
                    End If
                    ' The first column of the contacts table is used as the node key.
                    branch.Key = cRowView(0).ToString
                    branch.Tag = 1
                    ' Any status starting with "left co", case-insensitively, gets the Delete
                    ' image.
                    If cRowView("ContactStatus").ToString.ToLower.StartsWith("left co") Then
                        branch.Image = My.Resources.Delete
                    End If

                    ' Highlighting needs an exact lowercase match with a listed status, not a
                    ' prefix.
                    If statusList.Contains(cRowView("ContactStatus").ToString.ToLower) Then branch.ForeColor = Color.DeepSkyBlue

                    subBranch.Nodes.Add(branch)
                    ' AddVacancies only refilters dvVacancies, so enumerating dvContacts here is
                    ' not disturbed.
                    AddVacancies(branch.Key, branch)
                    If expandVacancyNodes Then
                        branch.Expand()
                    Else
                        branch.Collapse()
                    End If

                    cRowView.EndEdit()
                Next
                subBranch.Expand()
            End If


            ' Candidates use the same name-or-id and Restricted rules as clients, but with
            ' Descriptor 2.
            If RSObjectModel.Application.Settings.ClientsById Then
                dvContacts.RowFilter = String.Format("Descriptor = 2 AND (CompanyId = '{0}' AND (Restricted ='false' OR Restricted is null))", companyNode.Key)
            Else
                dvContacts.RowFilter = String.Format("Descriptor = 2 AND ((CompanyId = '{0}' OR Company = '{1}') AND (Restricted ='false' OR Restricted is null))", companyNode.Key, companyName)
            End If

            dvContacts.Sort = sortBy
            ' Candidates get no vacancies, status icons or highlighting, and are built only when
            ' showCandidates is set.
            If showCandidates And dvContacts.Count > 0 Then

                Dim subBranch As New Node("Candidates")
                subBranch.Image = My.Resources.Candidate16
                subBranch.Tag = -1
                companyNode.Nodes.Add(subBranch)
                For Each cRowView As DataRowView In dvContacts
                    If showLastNameFirst Then
                        branch = New Node(cRowView("LastName").ToString & ", " & cRowView("FirstName").ToString)
                    Else
                        branch = New Node(cRowView("DisplayName").ToString)
                    End If
                    branch.Key = cRowView(0).ToString
                    branch.Tag = 2

                    subBranch.Nodes.Add(branch)
                Next
                subBranch.Expand()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Adds the branches of company Id under its node and then recurses into each branch. The
    ''' parent is looked up in the tree by key, so each branch node is added before its own branches
    ''' are walked.
    ''' </summary>
    ''' <summary>
    ''' The company's own name for the main node, and the branch's BranchCompanies name for a branch.
    ''' </summary>
    Private Function CompanyNameOf(companyNode As Node) As String
        ' Identity, not key, decides: the main node uses the controller's name, and any other node
        ' is looked up in BranchCompanies by its key; with no matching row, indexing (0) throws
        ' and the calling builder's Try reports it.
        If companyNode Is mainCompanyNode Then Return Controller.CompanyName
        Return dsData.Tables("BranchCompanies").Select(String.Format("BranchCompanyId = '{0}'", companyNode.Key))(0)("CompanyName").ToString
    End Function

    Private Sub AddBranches(ByVal Id As String)
        Try
            ' Each id is recorded before its rows are walked. Example: rows (A,B) and (B,A):
            ' AddBranches(A) records A and places B, then AddBranches(B) skips the row pointing
            ' back to A.
            If Not branchList.Contains(Id) Then branchList.Add(Id)
            ' Rows whose CompanyId is this id are its direct branches.
            Dim rows() As DataRow = dsData.Tables("BranchCompanies").Select(String.Format("CompanyId = '{0}'", Id))
            If rows.Length = 0 Then Exit Sub

            Dim pnode As Node = TreeControl2.GetNodeFromKey(Id)
            If pnode Is Nothing Then Exit Sub

            For Each row As DataRow In rows
                ' Deleted rows are skipped because reading their columns throws.
                If Not row.RowState = DataRowState.Deleted Then
                    If Not branchList.Contains(row("BranchCompanyId").ToString) Then
                        Dim bnode As New Node

                        If Controller.ShowLocations And Not row("Location").ToString = "" Then
                            bnode.Text = row("CompanyName").ToString + " (" + row("Location") + ")"
                        Else
                            bnode.Text = row("CompanyName").ToString
                        End If
                        bnode.Key = row("BranchCompanyId").ToString
                        bnode.Tag = 3
                        bnode.ForeColor = Color.Blue
                        bnode.Image = My.Resources.Company16
                        pnode.Nodes.Add(bnode)
                        bnode.Expand()

                        ' Each placed branch also becomes a target in the add-contact menu, keyed
                        ' by the branch id.
                        ContextMenu1.MenuItems.Add(bnode.Text, AddressOf Company_Selected)
                        ContextMenu1.MenuItems(ContextMenu1.MenuItems.Count - 1).Tag = bnode.Key

                        ' SetLocationNodes clears the shared dictionary, so this branch's
                        ' locations replace the previous company's and RemoveEmptyNodes prunes
                        ' only this branch; the main company's labels were already pruned.
                        If locationView Then
                            SetLocationNodes(bnode)
                            AddContactsByLocation(bnode)
                            RemoveEmptyNodes()
                        Else
                            AddContacts(bnode)
                        End If
                        ' Recursion happens right after the node is placed, so the tree is built
                        ' depth-first.
                        AddBranches(bnode.Key)
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Adds the client's vacancies with Status 0 as Tag 4 nodes; empty vacancy CompanyId values are
    ''' filled with the opened company's id, even for a branch's client.
    ''' </summary>
    Private Sub AddVacancies(ByVal Id As String, ByVal clientNode As Node)

        Try
            ' The client id is inserted into the filter without quote doubling.
            dvVacancies.RowFilter = String.Format("ContactId = '{0}' AND Status = 0", Id)
            If dvVacancies.Count = 0 Then Exit Sub
            For Each cRowView As DataRowView In dvVacancies
                If String.IsNullOrEmpty(cRowView("CompanyId").ToString) Then cRowView("CompanyId") = companyId

                Dim node As New Node
                node.Text = cRowView("JobTitle").ToString
                node.Key = cRowView(0)
                node.Image = My.Resources.vacancy16
                node.Tag = 4

                clientNode.Nodes.Add(node)
                cRowView.EndEdit()
            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the branch layout, but the root never carries a location suffix and no embargo
    ''' node is added.
    ''' </summary>
    Private Sub ShowLocationTree()
        TreeControl2.Nodes.Clear()
        Try
            mainCompanyNode = New Node
            mainCompanyNode.Text = Controller.CompanyName
            mainCompanyNode.Key = Controller.CompanyId
            mainCompanyNode.Tag = 5
            mainCompanyNode.ForeColor = Color.Blue
            mainCompanyNode.Image = My.Resources.Company16
            TreeControl2.Nodes.Add(mainCompanyNode)
            mainCompanyNode.Expand()

            ContextMenu1.MenuItems.Clear()
            ContextMenu1.MenuItems.Add("--- Select a Company ---")
            ContextMenu1.MenuItems.Add(Controller.CompanyName, AddressOf Company_Selected)
            ContextMenu1.MenuItems(ContextMenu1.MenuItems.Count - 1).Tag = Controller.CompanyId

            ' SetLocationNodes must come first, because AddContactsByLocation looks contacts up in
            ' the dictionary it fills, including the "No Locations" entry.
            SetLocationNodes(mainCompanyNode)
            AddContactsByLocation(mainCompanyNode)
            RemoveEmptyNodes()

            If dsData.Tables.Contains("BranchCompanies") Then
                If dsData.Tables("BranchCompanies").Rows.Count > 0 Then
                    If branchList Is Nothing Then
                        branchList = New List(Of String)
                    Else
                        branchList.Clear()
                    End If
                    AddBranches(Controller.CompanyId)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds one red location node per distinct location among contacts whose Company is a prefix
    ''' of the node text, each with Clients and Candidates labels, plus a "No Locations" node.
    ''' </summary>
    Private Sub SetLocationNodes(ByRef companyNode As Node)
        locations.Clear()

        Dim lbranch, mbranch As Node
        For Each row As DataRow In dsData.Tables("Contacts").Rows
            ' Keys are lowercased so "Leeds" and "leeds" share one node. The node shows the first
            ' spelling seen. Deleted rows, whose columns can't be read, are skipped.
            If Not row.RowState = DataRowState.Deleted AndAlso companyNode.Text.StartsWith(row("Company").ToString) AndAlso Not String.IsNullOrEmpty(row("Location").ToString) AndAlso Not locations.ContainsKey(row("Location").ToString.ToLower) Then
                ' The keys are empty and the Tag is -1 so these nodes cannot be dragged and are
                ' treated as labels when selected.
                lbranch = New Node(row("Location").ToString)
                lbranch.Tag = -1
                lbranch.Key = ""
                lbranch.ForeColor = Color.Red
                companyNode.Nodes.Add(lbranch)
                locations.Add(row("Location").ToString.ToLower, lbranch)

                mbranch = New Node("Clients")
                mbranch.Tag = -1
                mbranch.Key = ""
                mbranch.ForeColor = Color.DimGray
                mbranch.Image = My.Resources.Client16
                lbranch.Nodes.Add(mbranch)
                mbranch = New Node("Candidates")
                mbranch.Tag = -1
                mbranch.Key = ""
                mbranch.ForeColor = Color.DimGray
                mbranch.Image = My.Resources.Candidate16
                lbranch.Nodes.Add(mbranch)
            End If
        Next

        ' "No Locations" is always added; its mixed-case key cannot clash with a lowercased
        ' location such as "no locations".
        Dim noLocation As New Node("No Locations")
        noLocation.Tag = -1
        noLocation.Key = ""
        noLocation.ForeColor = Color.Red
        locations.Add("No Locations", noLocation)
        companyNode.Nodes.Add(noLocation)

        mbranch = New Node("Clients")
        mbranch.Tag = -1
        mbranch.Key = ""
        mbranch.ForeColor = Color.DimGray
        mbranch.Image = My.Resources.Client16
        noLocation.Nodes.Add(mbranch)
        mbranch = New Node("Candidates")
        mbranch.Tag = -1
        mbranch.Key = ""
        mbranch.ForeColor = Color.DimGray
        mbranch.Image = My.Resources.Candidate16
        noLocation.Nodes.Add(mbranch)

    End Sub
    ''' <summary>
    ''' Places each client and candidate of the company under its location's label; unlike the
    ''' branch layout, these filters do not test Restricted.
    ''' </summary>
    Private Sub AddContactsByLocation(ByRef companyNode As Node)

        Try
            Dim companyName As String = CompanyNameOf(companyNode).Replace("'", "''")

            '1 = clients
            If RSObjectModel.Application.Settings.ClientsById Then
                dvContacts.RowFilter = String.Format("Descriptor = 1 AND (CompanyId = '{0}')", companyNode.Key)
            Else
                dvContacts.RowFilter = String.Format("Descriptor = 1 AND (CompanyId = '{0}' OR Company = '{1}')", companyNode.Key, companyName)
            End If

            dvContacts.Sort = sortBy

            Dim clientsNode As Node = Nothing
            If dvContacts.Count > 0 Then
                For Each row As DataRowView In dvContacts

                    ' Empty CompanyId values are filled with the node key, as in the branch
                    ' layout.
                    If row("CompanyId").ToString = "" Then
                        row("CompanyId") = companyNode.Key
                    End If

                    ' Placement example: "LEEDS" matches key "leeds" and goes under that location,
                    ' while an empty location or one never seen by SetLocationNodes goes under "No
                    ' Locations".
                    If String.IsNullOrEmpty(row("Location").ToString) Then
                        clientsNode = GetClientLabel(locations("No Locations"))
                    ElseIf locations.Keys.Contains(row("Location").ToString.ToLower) Then
                        clientsNode = GetClientLabel(locations(row("Location").ToString.ToLower))
                    Else
                        clientsNode = GetClientLabel(locations("No Locations"))
                    End If

                    'ContactNode is the actual Contact
                    Dim clientNode As Node
                    If showLastNameFirst Then
                        clientNode = New Node(row("LastName").ToString & ", " & row("FirstName").ToString)
                    Else
                        clientNode = New Node(row("DisplayName").ToString)
                    End If
                    clientNode.Key = row(0).ToString
                    clientNode.Tag = 1

                    If row("ContactStatus").ToString.ToLower.StartsWith("left co") Then
                        clientNode.Image = My.Resources.Delete
                    End If

                    clientsNode.Nodes.Add(clientNode)
                    ' Clients keep their vacancies in this layout too.
                    AddVacancies(clientNode.Key, clientNode)
                    If expandVacancyNodes Then
                        clientNode.Expand()
                    Else
                        clientNode.Collapse()
                    End If

                    row.EndEdit()
                Next

                ' Only the label that received the last client is expanded here.
                If Not clientsNode Is Nothing Then clientsNode.Expand()
            End If

            '2 = candidates
            If RSObjectModel.Application.Settings.ClientsById Then
                dvContacts.RowFilter = String.Format("Descriptor = 2 AND (CompanyId = '{0}')", companyNode.Key)
            Else
                dvContacts.RowFilter = String.Format("Descriptor = 2 AND (CompanyId = '{0}' OR Company = '{1}')", companyNode.Key, companyName)
            End If

            dvContacts.Sort = sortBy
            If showCandidates And dvContacts.Count > 0 Then

                For Each row As DataRowView In dvContacts
                    If row("CompanyId").ToString = "" Then
                        row("CompanyId") = companyNode.Key
                    End If

                    Dim candidateNode As Node

                    ' An empty location lowercases to "", which is never a key, so it takes the
                    ' outer else and lands in "No Locations" just as the inner test would send it.
                    If locations.Keys.Contains(row("Location").ToString.ToLower) Then
                        If String.IsNullOrEmpty(row("Location").ToString) Then
                            clientsNode = GetCandidateLabel(locations("No Locations"))
                        Else
                            clientsNode = GetCandidateLabel(locations(row("Location").ToString.ToLower))
                        End If
                    Else
                        clientsNode = GetCandidateLabel(locations("No Locations"))
                    End If

                    If showLastNameFirst Then
                        candidateNode = New Node(row("LastName").ToString & ", " & row("FirstName").ToString)
                    Else
                        candidateNode = New Node(row("DisplayName").ToString)
                    End If
                    candidateNode.Key = row(0).ToString
                    candidateNode.Tag = 2

                    clientsNode.Nodes.Add(candidateNode)

                Next
                ' Only the label of the last candidate is expanded.
                clientsNode.Expand()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Removes Clients and Candidates labels with no children; a named location node stays even
    ''' when both its labels are gone, and only "No Locations" is removed once empty.
    ''' </summary>
    Private Sub RemoveEmptyNodes()
        Dim subNode As Node

        If locations.Count = 0 Then Exit Sub
        Try
            For Each item As KeyValuePair(Of String, Node) In locations
                ' Example: Leeds with one client loses its Candidates label and keeps its Clients
                ' label and itself.
                subNode = GetClientLabel(item.Value)
                If subNode.Nodes.Count = 0 Then subNode.Remove()
                subNode = GetCandidateLabel(item.Value)
                If subNode.Nodes.Count = 0 Then subNode.Remove()
                If item.Key = "No Locations" And item.Value.Nodes.Count = 0 Then item.Value.Remove()
            Next

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Finds the direct child labelled "Clients" by text; when the location has none, such as after
    ''' pruning, it falls back to the "No Locations" label.
    ''' </summary>
    Private Function GetClientLabel(ByRef location As Node) As Node
        For Each subNode As Node In location.Nodes
            If subNode.Text = "Clients" Then Return subNode
        Next
        Return GetClientLabel(locations("No Locations"))
    End Function
    ''' <summary>
    ''' Same lookup as GetClientLabel, for the "Candidates" label.
    ''' </summary>
    Private Function GetCandidateLabel(ByRef location As Node) As Node
        For Each subNode As Node In location.Nodes
            If subNode.Text = "Candidates" Then Return subNode
        Next
        Return GetCandidateLabel(locations("No Locations"))
    End Function
    Private Sub ShowDataTablesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowDataTablesToolStripMenuItem.Click
        ' Pending edits are ended first; only administrators get the event.
        DataSource.EndEdits()
        If RSObjectModel.Application.Settings.IsAdministrator Then RaiseEvent ShowDataTables()
    End Sub
    Private Sub RemoveSelectedCompanyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveSelectedCompanyToolStripMenuItem.Click
        If Not TreeControl2.SelectedNode Is Nothing Then
            ' Only branch nodes (Tag 3) can be removed; the main company and contacts are ignored.
            If TreeControl2.SelectedNode.Tag = 3 Then
                ' Only Yes and No are offered, so anything other than No means Yes.
                If MessageBox.Show("Are you sure you want to remove this branch Company (it will not be deleted)", "Remove Company", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.No Then
                    Controller.RemoveCompany(TreeControl2.SelectedNode.Key)
                End If
            End If
        End If
    End Sub
    Private Sub ShowCompanyLocationsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowCompanyLocationsToolStripMenuItem.Click
        locationView = True
        ShowTree()
    End Sub
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        locationView = False
        ShowTree()
    End Sub
    ''' <summary>
    ''' Label nodes pass Tag -1 and an empty key; the controller decides what to open.
    ''' </summary>
    Private Sub ShowSelectedFormToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ShowSelectedFormToolStripMenuItem.Click
        If Not TreeControl2.SelectedNode Is Nothing Then
            Controller.ShowForm(TreeControl2.SelectedNode.Tag, TreeControl2.SelectedNode.Key, TreeControl2.SelectedNode.Text)
        End If
    End Sub
    Private Sub TreeControl2_DoubleClick(sender As Object, e As EventArgs) Handles TreeControl2.DoubleClick
        ShowSelectedFormToolStripMenuItem_Click(Me, Nothing)
    End Sub
    Private Sub TreeControl2_AfterSelect(tc As Crownwood.DotNetMagic.Controls.TreeControl, e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles TreeControl2.AfterSelect
        If Not TreeControl2.SelectedNode Is Nothing Then
            ' The controller gets the node kind and key, so label nodes report -1 with an empty
            ' key.
            currentNode = e.Node
            Controller.NodeSelected(TreeControl2.SelectedNode.Tag, TreeControl2.SelectedNode.Key)
        End If
    End Sub
    Private Sub TreeControl_MouseEnter(sender As Object, e As System.EventArgs) Handles TreeControl2.MouseEnter
        ' sender is an Object, so Focus is resolved late-bound at run time.
        sender.Focus()
    End Sub
    ''' <summary>
    ''' The drag payload is a CSV string "kind,key,text": 9 for companies and branches, 1 for
    ''' vacancies, 0 for contacts. Example: a vacancy keyed V1 titled Driver gives "1,V1,Driver".
    ''' </summary>
    Private Sub TreeControl2_NodeDrag(tc As Crownwood.DotNetMagic.Controls.TreeControl, e As Crownwood.DotNetMagic.Controls.StartDragEventArgs) Handles TreeControl2.NodeDrag
        Dim node As Node = e.Node
        Try
            Dim doData As DataObject
            Select Case node.Tag
                ' Label nodes carry -1 and cannot be dragged.
                Case Is < 1
                    e.Effect = DragDropEffects.None
                    Exit Sub
                Case 3, 5
                    doData = New DataObject(DataFormats.CommaSeparatedValue, "9," + node.Key + "," + node.Text)
                    e.Effect = DragDropEffects.All
                Case 4
                    doData = New DataObject(DataFormats.CommaSeparatedValue, "1," + node.Key + "," + node.Text)
                    e.Effect = DragDropEffects.All
                Case 1, 2
                    doData = New DataObject(DataFormats.CommaSeparatedValue, "0," + node.Key + "," + node.Text)
                    e.Effect = DragDropEffects.All
                    ' Only contacts raise DragItem, before the drag starts.
                    RaiseEvent DragItem(0, node.Key)
                Case Else
                    e.Effect = DragDropEffects.None
                    Exit Sub
            End Select
            ' DoDragDrop returns only when the drag ends.
            TreeControl2.DoDragDrop(doData, DragDropEffects.All)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    Private Sub ShowAllTreeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowAllTreeToolStripMenuItem.Click
        ' Expands the current tree without rebuilding; the flag set after it only affects later
        ' rebuilds.
        TreeControl2.ExpandAll()
        TreeControl2.DeselectAll()
        expandVacancyNodes = True
    End Sub
    Private Sub HideVacancyEntriiesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HideVacancyEntriiesToolStripMenuItem.Click
        expandVacancyNodes = False
        ShowTree()
    End Sub
    Private Sub TreeControl2_NodeDragOver(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal n As Crownwood.DotNetMagic.Controls.Node, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeControl2.NodeDragOver
        ' Any node accepts any drop; Controller.ItemDrop decides what to do with it.
        e.Effect = DragDropEffects.All
    End Sub
    Private Sub TreeControl2_NodeDragDrop(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal n As Crownwood.DotNetMagic.Controls.Node, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeControl2.NodeDragDrop
        ' The drop target node's kind, key and text go with the dragged payload.
        Controller.ItemDrop(e.Data, n.Tag, n.Key, n.Text)
    End Sub
    Private Sub TreeControl2_NodeDragEnter(tc As Crownwood.DotNetMagic.Controls.TreeControl, n As Crownwood.DotNetMagic.Controls.Node, e As System.Windows.Forms.DragEventArgs) Handles TreeControl2.NodeDragEnter
        e.Effect = DragDropEffects.All
    End Sub
    Private Sub ShowCandidatesToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles ShowCandidatesToolStripMenuItem.Click
        showCandidates = True
        ShowTree()
    End Sub
    ''' <summary>
    ''' Nothing hides the previous and next buttons but leaves the earlier searcher in place; any
    ''' other value shows them and replaces it.
    ''' </summary>
    Public Sub ShowScroll(ByVal addr As SearchResults2)
        'This displays the next and previous buttons
        Try
            If addr Is Nothing Then
                ToolStripButton3.Visible = False
                ToolStripButton4.Visible = False
            Else
                ToolStripButton3.Visible = True
                ToolStripButton4.Visible = True
                objSearcher = addr
            End If
        Catch ex As Exception

        End Try

    End Sub
    Private Sub FirstNameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FirstNameToolStripMenuItem.Click
        sortBy = "DisplayName ASC"
        ShowTree()
    End Sub
    Private Sub LastNameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LastNameToolStripMenuItem.Click
        sortBy = "LastName ASC"
        ShowTree()
    End Sub
    Private Sub MergeCompanyIntoParentCompanyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MergeCompanyIntoParentCompanyToolStripMenuItem.Click
        Controller.MergeCompany()
    End Sub
    Private Sub ToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton1.Click
        'This will initiate a save command
        RaiseEvent SaveData()
    End Sub
    Private Sub ToolStripButton2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton2.Click
        'This will initiate a delete company
        RaiseEvent DeleteCompany(Controller.CompanyId)
    End Sub
    Private Sub ToolStripButton3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton3.Click
        'This will move to the previous company
        Try
            ' Stepping back happens only while some open document is a new search or "all
            ' companies", compared in lowercase; objSearcher is used whichever document matched.
            For Each doc As RSObjectModel.Document In RSObjectModel.Application.Documents
                If doc.Name.ToLower.StartsWith("newsearch") Or doc.Name.ToLower = "all companies" Then
                    'Caters for all company searches and previous searches
                    Dim Id = objSearcher.Back
                    ' An empty id means there is no earlier company, so nothing is raised.
                    If Id = "" Then Exit Sub

                    RaiseEvent NextCompany(Id)
                    Exit Sub
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub
    Private Sub ToolStripButton4_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton4.Click
        'This will move to the next company
        Try
            For Each doc As RSObjectModel.Document In RSObjectModel.Application.Documents
                If doc.Name.ToLower.StartsWith("newsearch") Or doc.Name.ToLower = "all companies" Then
                    'Caters for all company searches and previous searches
                    Dim Id = objSearcher.Forward
                    ' An empty id means there is no further company.
                    If Id = "" Then Exit Sub

                    RaiseEvent NextCompany(Id)
                    Exit Sub
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    Private Sub KryptonButton3_Click(sender As Object, e As EventArgs) Handles KryptonButton3.Click
        'This will add a new person
        DataSource.EndEdits()
        newContact = 1
        ' Two items mean heading plus main company only, so with no branches the main company is
        ' chosen directly without showing the menu.
        If ContextMenu1.MenuItems.Count = 2 Then
            ContextMenu1.MenuItems(1).PerformClick()
            Exit Sub
        End If
        ContextMenu1.Show(KryptonButton3, New Point(15, 15))
    End Sub
    Private Sub KryptonButton2_Click(sender As Object, e As EventArgs) Handles KryptonButton2.Click
        'This will add a new person (candidate)
        DataSource.EndEdits()
        newContact = 2

        If ContextMenu1.MenuItems.Count = 2 Then
            ContextMenu1.MenuItems(1).PerformClick()
            Exit Sub
        End If
        ContextMenu1.Show(KryptonButton2, New Point(15, 15))
    End Sub
    Private Sub KryptonButton1_Click(sender As Object, e As EventArgs) Handles KryptonButton1.Click
        'This will add a new Vacancy
        Dim name As String = String.Empty
        Dim Id As String = String.Empty

        ' Only a selected branch node supplies a company; otherwise empty name and id are raised
        ' and the host decides.
        If TreeControl2.SelectedNodes.Count > 0 AndAlso TreeControl2.SelectedNode.Tag = 3 Then
            name = TreeControl2.SelectedNode.Text
            Id = TreeControl2.SelectedNode.Key
        End If

        RaiseEvent NewVacancy(name, Id)
    End Sub
    Private Sub Company_Selected(sender As Object, e As EventArgs)
        'This will allow use of the contact menu to add new people to a company without having to go to the required node
        If dsData.Tables("Companies").Rows.Find(sender.Tag) Is Nothing Then
            Controller.NodeSelected(3, sender.Tag)
        End If
        ' Any value other than 1 raises NewCandidate.
        If newContact = 1 Then
            RaiseEvent NewClient(sender.Tag)
        Else
            RaiseEvent NewCandidate(sender.Tag)
        End If
    End Sub
    Private Sub ToolStripButton5_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton5.Click
        locationView = Not locationView
        ShowTree()
    End Sub
    Private Sub ToolStripButton7_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton7.Click
        showLastNameFirst = Not showLastNameFirst
        ShowTree()
    End Sub

    ''' <summary>
    ''' Detaches every handler first so no event can reach half-released fields, then drops
    ''' references, disposes the tree and views, and closes.
    ''' </summary>
    Public Sub CloseDown()
        Try
            RemoveHandler RSObjectModel.Application.OnDelete, AddressOf OnDelete
            RemoveHandler RSObjectModel.Application.OnSetStyle, AddressOf OnUIStyleSelected

            RemoveHandler DataSource.OnOpenCompany, AddressOf OnOpen
            RemoveHandler DataSource.OnReShow, AddressOf ShowTree
            RemoveHandler DataSource.OnCompanyStatusChanged, AddressOf OnCompanyStatusChanged

            RemoveHandler Me.Controller.ItemAdded, AddressOf OnItemAdded
            RemoveHandler Me.Controller.ShowCompanyTree, AddressOf ShowTree

            RemoveHandler TreeControl2.AfterSelect, AddressOf TreeControl2_AfterSelect
            RemoveHandler TreeControl2.DoubleClick, AddressOf TreeControl2_DoubleClick
            RemoveHandler TreeControl2.MouseEnter, AddressOf TreeControl_MouseEnter
            RemoveHandler TreeControl2.NodeDragOver, AddressOf TreeControl2_NodeDragOver
            RemoveHandler TreeControl2.NodeDragDrop, AddressOf TreeControl2_NodeDragDrop
            RemoveHandler TreeControl2.NodeDragEnter, AddressOf TreeControl2_NodeDragEnter
            RemoveHandler TreeControl2.NodeDrag, AddressOf TreeControl2_NodeDrag

            RemoveHandler ToolStripButton1.Click, AddressOf ToolStripButton1_Click
            RemoveHandler ToolStripButton2.Click, AddressOf ToolStripButton2_Click
            RemoveHandler ToolStripButton3.Click, AddressOf ToolStripButton3_Click
            RemoveHandler ToolStripButton4.Click, AddressOf ToolStripButton4_Click

            RemoveHandler KryptonButton1.Click, AddressOf KryptonButton1_Click
            RemoveHandler KryptonButton2.Click, AddressOf KryptonButton2_Click
            RemoveHandler KryptonButton3.Click, AddressOf KryptonButton3_Click

            RemoveHandler ShowDataTablesToolStripMenuItem.Click, AddressOf ShowDataTablesToolStripMenuItem_Click
            RemoveHandler RemoveSelectedCompanyToolStripMenuItem.Click, AddressOf RemoveSelectedCompanyToolStripMenuItem_Click
            RemoveHandler ShowCompanyLocationsToolStripMenuItem.Click, AddressOf ShowCompanyLocationsToolStripMenuItem_Click
            RemoveHandler ShowSelectedFormToolStripMenuItem.Click, AddressOf ShowSelectedFormToolStripMenuItem_Click
            RemoveHandler ShowAllTreeToolStripMenuItem.Click, AddressOf ShowAllTreeToolStripMenuItem_Click
            RemoveHandler HideVacancyEntriiesToolStripMenuItem.Click, AddressOf HideVacancyEntriiesToolStripMenuItem_Click
            RemoveHandler ShowCandidatesToolStripMenuItem.Click, AddressOf ShowCandidatesToolStripMenuItem_Click
            RemoveHandler FirstNameToolStripMenuItem.Click, AddressOf FirstNameToolStripMenuItem_Click
            RemoveHandler LastNameToolStripMenuItem.Click, AddressOf LastNameToolStripMenuItem_Click
            RemoveHandler MergeCompanyIntoParentCompanyToolStripMenuItem.Click, AddressOf MergeCompanyIntoParentCompanyToolStripMenuItem_Click
            RemoveHandler ToolStripMenuItem1.Click, AddressOf ToolStripMenuItem1_Click

            RemoveHandler DataSource.OnLocationChanged, AddressOf ContactLocationChanged

            For Each item As MenuItem In ContextMenu1.MenuItems
            Next
            Me.ContextMenu1 = Nothing
            Me.Controller = Nothing
            DataSource = Nothing
            dsData = Nothing
            TreeControl2.Dispose()
            TreeControl2 = Nothing
            objSearcher = Nothing

            ' The views exist only if OnOpen ran.
            dvVacancies.Dispose()
            dvContacts.Dispose()
            dvVacancies = Nothing
            dvContacts = Nothing

            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets an embargo on the opened company and marks all its contacts, clients and candidates
    ''' alike, as embargoed, then logs and rebuilds so the embargo node appears.
    ''' </summary>
    Private Sub SetEmbargoDateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetEmbargoDateToolStripMenuItem.Click
        If Not DataSource.CompaniesTable.Columns.Contains("Embargoed") Then
            MessageBox.Show("Your database must be updated to use this facility")
            Exit Sub
        End If
        Dim row = DataSource.CompaniesTable.Rows.Find(companyId)
        If Not row Is Nothing Then
            ' Unlike cancelling, the role check comes after the company row is found.
            If Not RSObjectModel.Application.Settings.IsManager Then
                MessageBox.Show("You must be a Manager or Administrator to set an Embargo")
                Exit Sub
            End If
            ' A cancelled dialog leaves the company and its contacts as they were.
            Dim date_selector As New DateSelector
            If date_selector.ShowDialog = DialogResult.OK Then
                row("EmbargoExpiry") = date_selector.DaySelected
                row("Embargoed") = True
                row.EndEdit()
            Else
                date_selector.Dispose()
                Exit Sub
            End If
            date_selector.Dispose()
            ' The filter matches on CompanyId only, so contacts linked just by name are not
            ' marked.
            dvContacts.RowFilter = String.Format("(CompanyId = '{0}')", companyId)

            For Each view As DataRowView In dvContacts
                view("Embargoed") = True
                view.EndEdit()
            Next

            DataSource.CreateLog(Logtype.Company, companyId, "Embargo set until " & CDate(row("EmbargoExpiry")).ToString("dd MMM yyyy"), "", 1, DateTime.Now, "")

            If locationView Then
                ShowLocationTree()
            Else
                ShowBranchTree()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the expiry to DBNull and the flag to False, so AddEmbargo shows nothing; every
    ''' contact with this CompanyId is unmarked.
    ''' </summary>
    Private Sub CancelEmbargoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelEmbargoToolStripMenuItem.Click
        If Not DataSource.CompaniesTable.Columns.Contains("Embargoed") Then
            MessageBox.Show("Your database must be updated to use this facility")
            Exit Sub
        End If
        If Not RSObjectModel.Application.Settings.IsManager Then
            MessageBox.Show("You must be a Manager or Administrator to cancel an Embargo")
            Exit Sub
        End If
        Dim row = DataSource.CompaniesTable.Rows.Find(companyId)
        If Not row Is Nothing Then
            row("EmbargoExpiry") = DBNull.Value
            row("Embargoed") = False
            row.EndEdit()
            dvContacts.RowFilter = String.Format("(CompanyId = '{0}')", companyId)

            For Each view As DataRowView In dvContacts
                view("Embargoed") = False
                view.EndEdit()
            Next
            DataSource.CreateLog(Logtype.Company, companyId, "Embargo cancelled", "", 1, DateTime.Now, "")
            If locationView Then
                ShowLocationTree()
            Else
                ShowBranchTree()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switches the opened company's clients' Newsletter off locally, then sends one server UPDATE
    ''' per BranchCompanies row, keyed by its BranchCompanyId.
    ''' </summary>
    Private Sub NewsletterOffForClientsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewsletterOffForClientsToolStripMenuItem.Click
        ' The marker is shown before any update runs.
        ToolStripButton6.Visible = True

        dvContacts.RowFilter = String.Format("CompanyId = '{0}' AND Descriptor=1", companyId)
        For Each view As DataRowView In dvContacts
            If CInt(view("Descriptor")) = RRModule.Clients Then
                view("Newsletter") = False
                view.EndEdit()
            End If
        Next

        Dim sql As String = "Update Contacts set Newsletter = 'false' where CompanyId='{0}' AND Descriptor=1"
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The UPDATE runs only for ids listed in BranchCompanies, each with single quotes
            ' doubled.
            If dsData.Tables("BranchCompanies").Rows.Count > 0 Then
                For Each row As DataRow In dsData.Tables("BranchCompanies").Rows
                    RRdata.DataSave.SQLNonQuery(String.Format(sql, row("BranchCompanyId").ToString.Replace("'", "''")))
                Next
            End If
            DataSource.CreateLog(Logtype.Company, companyId, "Newsletter turned OFF for all clients", "", 1, DateTime.Now, "")
            MessageBox.Show("Newsletter turned OFF for all clients", "Newsletter Setting", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' The cursor is restored whether the updates succeed or fail.
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of the newsletter-off action: sets the flag true locally and for each listed branch
    ''' id, and hides the marker.
    ''' </summary>
    Private Sub NewsletterOnForAllClientsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewsletterOnForAllClientsToolStripMenuItem.Click
        ToolStripButton6.Visible = False
        dvContacts.RowFilter = String.Format("CompanyId = '{0}' AND Descriptor=1", companyId)
        For Each view As DataRowView In dvContacts
            If CInt(view("Descriptor")) = RRModule.Clients Then
                view("Newsletter") = True
                view.EndEdit()
            End If
        Next

        Dim sql As String = "Update Contacts set Newsletter = 'true' where CompanyId='{0}' AND Descriptor=1"
        Try
            Cursor.Current = Cursors.WaitCursor
            If dsData.Tables("BranchCompanies").Rows.Count > 0 Then
                For Each row As DataRow In dsData.Tables("BranchCompanies").Rows
                    RRdata.DataSave.SQLNonQuery(String.Format(sql, row("BranchCompanyId").ToString.Replace("'", "''")))
                Next
            End If
            DataSource.CreateLog(Logtype.Company, companyId, "Newsletter turned ON for all clients", "", 1, DateTime.Now, "")
            MessageBox.Show("Newsletter turned ON for all clients", "Newsletter Setting", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

End Class
