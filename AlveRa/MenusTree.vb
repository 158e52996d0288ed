''' <summary>
''' A WinForms control that lists the menu tables as a tree and sends each click to a
''' MenusController or to an editing dialog. The constructor takes the controller from the active
''' document and listens for added skills. Load builds the fixed nodes with SetupTree, then fills in
''' sectors with SectorNodes, and the controller's reset event repeats that same pair. Every node's
''' Tag holds an integer code that AfterSelect switches on, and -1 marks sector and discipline
''' entries rather than tables. Toolbar items add sectors, export tables to XML and refresh the
''' menus cache, and CloseDown detaches every handler before closing.
''' </summary>
Public Class MenusTree
    ''' <summary>
    ''' Controller shared by every handler here; it is set to Nothing in CloseDown, so no handler
    ''' should run after that.
    ''' </summary>
    Dim MenusController1 As MenusController
    Dim nodeState As New ArrayList
    Dim infoText As String
    ''' <summary>
    ''' Parent node for the sector entries; SetupTree replaces it on every rebuild, and AddSector
    ''' and the add-sector button write into whichever node it holds at the time.
    ''' </summary>
    Dim sectorsNode As TreeNode
    ''' <summary>
    ''' Parent node for AddDiscipline; like sectorsNode, it is replaced each time SetupTree runs.
    ''' </summary>
    Dim disciplinesNode As TreeNode
    ''' <summary>
    ''' When this holds "Sectors", SectorNodes leaves the Sectors branch expanded after a rebuild
    ''' instead of collapsed.
    ''' </summary>
    Dim openTable As String = ""

    Public Sub New()
        InitializeComponent()
        ' The document's DataObject is assigned without an explicit cast, so it must already be a
        ' MenusController or this assignment fails.
        MenusController1 = RSObjectModel.Application.ActiveDocument.DataObject
        AddHandler MenusController1.OnSkillAdded, AddressOf OnSkillAdded
    End Sub
    Private Sub MenusTree_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Looks for an existing Sectors node (tag 5) under the top node, although SetupTree
            ' clears the tree straight afterwards and sets sectorsNode again.
            For Each n As TreeNode In TreeView1.TopNode.Nodes
                If n.Tag = 5 Then
                    sectorsNode = n
                End If
            Next
            ' SetupTree has to run before SectorNodes, because AddSector adds children to the
            ' sectorsNode that SetupTree creates.
            SetupTree()
            SectorNodes()
            ' This is subscribed only after the first build, so a reset can only rebuild a tree
            ' that has already been built.
            AddHandler MenusController1.OnResetMenusTree, AddressOf OnResetTree
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub OnResetTree(currentTable As String)
        SetupTree()
        SectorNodes()
    End Sub
    Private Sub SetupTree()
        Dim n As TreeNode
        ' Clearing the tree first lets a reset rebuild it from scratch without duplicating nodes;
        ' the Sectors, Job Titles, Skills and Disciplines nodes get a Name so that Nodes.Find can
        ' locate them later.
        TreeView1.Nodes.Clear()
        n = GetNewNode("Menu Tables", 0)
        TreeView1.Nodes.Add(n)

        Dim addrNode = GetNewNode("Addressing", 1)
        n.Nodes.Add(addrNode)
        addrNode.Nodes.Add(GetNewNode("Titles", 25))
        addrNode.Nodes.Add(GetNewNode("Locations", 2))
        addrNode.Nodes.Add(GetNewNode("Counties", 3))
        addrNode.Nodes.Add(GetNewNode("Countries", 4))

        sectorsNode = GetNewNode("Sectors", 5)
        sectorsNode.Name = "Sectors"
        n.Nodes.Add(sectorsNode)

        Dim jobTitlesNode = GetNewNode("Job Titles", 44)
        jobTitlesNode.Name = "JobTitles"
        n.Nodes.Add(jobTitlesNode)

        Dim skillsNode = GetNewNode("Skills", 41)
        skillsNode.Name = "Skills"
        n.Nodes.Add(skillsNode)
        ' Key Skills (42) and Primary Skills (43) appear only when primary skills are enabled;
        ' otherwise only the Skills node (41) is offered.
        If RSObjectModel.Application.Settings.EnablePrimarySkills Then
            skillsNode.Nodes.Add(GetNewNode("Key Skills", 42))
            skillsNode.Nodes.Add(GetNewNode("Primary Skills", 43))
        End If

        disciplinesNode = GetNewNode("Disciplines", 37)
        disciplinesNode.Name = "Disciplines"
        n.Nodes.Add(disciplinesNode)

        Dim statusNode = GetNewNode("Status", 6)
        n.Nodes.Add(statusNode)
        statusNode.Nodes.Add(GetNewNode("Clients", 7))
        statusNode.Nodes.Add(GetNewNode("Candidates", 8))
        statusNode.Nodes.Add(GetNewNode("Companies", 35))
        statusNode.Nodes.Add(GetNewNode("Vacancies", 9))
        statusNode.Nodes.Add(GetNewNode("Interviews", 31))
        statusNode.Nodes.Add(GetNewNode("Availability", 51))

        Dim typesNode = GetNewNode("Types", 10)
        n.Nodes.Add(typesNode)
        typesNode.Nodes.Add(GetNewNode("Contact", 11))
        typesNode.Nodes.Add(GetNewNode("Vacancy", 12))
        typesNode.Nodes.Add(GetNewNode("Source", 13))
        typesNode.Nodes.Add(GetNewNode("Job", 14))
        ' When the settings table has a row whose Id is 258, tag 36 is labelled "Teams"; otherwise
        ' the same tag is labelled "Web Categories", so the label changes but the handler does
        ' not.
        If RRdata.dtSettings.Select().Count(Function(p) p.Item("Id") = 258) > 0 Then
            typesNode.Nodes.Add(GetNewNode("Teams", 36))
        Else
            typesNode.Nodes.Add(GetNewNode("Web Categories", 36))
        End If
        typesNode.Nodes.Add(GetNewNode("Vacancy Source", 52))

        Dim notesNode = GetNewNode("Notes", 15)
        n.Nodes.Add(notesNode)
        notesNode.Nodes.Add(GetNewNode("Log Notes", 29))
        notesNode.Nodes.Add(GetNewNode("EMail Notes", 30))

        n.Nodes.Add(GetNewNode("Nationalities", 27))
        n.Nodes.Add(GetNewNode("Currencies", 28))

        ' The nodes in this part depend on the database schema, so Clearances, Teams, Call Types
        ' and Checklists appear only if their custom table or diary column exists.
        If RSObjectModel.Application.CustomTables.Tables.Contains("Certificates") Then
            n.Nodes.Add(GetNewNode("Clearances", 32))
        End If
        If RSObjectModel.Application.CustomTables.Tables.Contains("Teams") Then
            n.Nodes.Add(GetNewNode("Teams", 33))
        End If
        If RRdata.DiaryData.DiaryTable.Columns.Contains("Descriptor") Then
            n.Nodes.Add(GetNewNode("Call Types", 34))
        End If
        n.Nodes.Add(GetNewNode("Languages", 40))

        If RSObjectModel.Application.CustomTables.Tables.Contains("Profiles") Then
            Dim profilesNode = GetNewNode("Checklists", 45)
            n.Nodes.Add(profilesNode)
            profilesNode.Nodes.Add(GetNewNode("Clients", 47))
            profilesNode.Nodes.Add(GetNewNode("Candidates", 48))
            profilesNode.Nodes.Add(GetNewNode("Companies", 49))
            profilesNode.Nodes.Add(GetNewNode("Vacancies", 50))
        End If
    End Sub
    ''' <summary>
    ''' Builds a bare node whose Tag carries the integer code that AfterSelect later dispatches on.
    ''' </summary>
    Private Function GetNewNode(ByVal text As String, ByVal tag As Integer) As TreeNode
        Dim n As TreeNode
        n = New TreeNode()
        n.Text = text
        n.Tag = tag
        Return n

    End Function
    ''' <summary>
    ''' Adds the new skill as a tag-26 child of the currently selected node, and the event is
    ''' ignored if nothing is selected; BeginUpdate and EndUpdate keep the tree from redrawing
    ''' partway through.
    ''' </summary>
    Private Sub OnSkillAdded(skill As String)
        TreeView1.BeginUpdate()
        If TreeView1.SelectedNode IsNot Nothing Then
            Dim cn As New TreeNode
            cn.Text = skill
            cn.Tag = 26
            TreeView1.SelectedNode.Nodes.Add(cn)
        End If
        TreeView1.EndUpdate()
    End Sub

    Private Sub SectorNodes()
        Dim dv As New DataView(RRdata.dsDataSet1.Tables("Sectors"))
        ' CurrentRows excludes deleted rows, so sectors removed in memory but not yet saved do not
        ' reappear; sorting on Sector makes the nodes alphabetical.
        dv.RowStateFilter = DataViewRowState.CurrentRows
        dv.Sort = "Sector ASC"
        For Each r As DataRowView In dv
            AddSector(r("Sector").ToString)
        Next
        dv.Dispose()

        ' Every first-level branch is expanded; then the Sectors branch, found by its Name, is
        ' collapsed again unless openTable asks for it to stay open.
        For Each n As TreeNode In TreeView1.TopNode.Nodes
            n.Expand()
        Next
        Dim sn = TreeView1.Nodes.Find("Sectors", True)
        If sn.Length > 0 Then
            sn(0).Collapse()
            If openTable = "Sectors" Then
                sn(0).Expand()
            End If
        End If
        TreeView1.TopNode.Expand()
    End Sub

    ''' <summary>
    ''' An empty name adds nothing and returns Nothing; otherwise it adds a tag -1 node, which
    ''' AfterSelect only toggles open or closed.
    ''' </summary>
    Private Function AddDiscipline(ByVal name As String) As TreeNode
        Try
            If name = "" Then
                Return Nothing
            End If
            Dim n As New TreeNode
            n.Text = name
            n.Tag = -1
            disciplinesNode.Nodes.Add(n)
            Return n
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
        Return Nothing
    End Function
    Private Function AddSector(ByVal name As String) As TreeNode
        Try
            If name = "" Then
                Return Nothing
            End If
            ' Adding a sector named "common" in any letter case, for example "Common", switches on
            ' the IsCommonInstalled setting; deleting it switches the setting off again.
            If name.ToLower = "common" Then
                RSObjectModel.Application.Settings.IsCommonInstalled = True
            End If
            Dim pn As New TreeNode
            pn.Text = name
            pn.Tag = -1
            sectorsNode.Nodes.Add(pn)
            ' Each sector gets a "SubSectors" child tagged 20, and selecting that child passes its
            ' parent's text, the sector name, to SectorSelected.
            Dim cn As New TreeNode
            cn.Text = "SubSectors"
            cn.Tag = 20
            pn.Nodes.Add(cn)
            Return pn
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return Nothing
        End Try
    End Function

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Dim sector As String
        ' An empty or cancelled input box returns an empty string, which exits without any change.
        sector = ComponentFactory.Krypton.Toolkit.KryptonInputBox.Show("Please enter the name of a new Sector", "Add New Sector")
        If String.IsNullOrEmpty(sector) Then
            Exit Sub
        End If
        Try
            ' The duplicate check compares text exactly, so "Retail" is rejected when "Retail"
            ' exists, but "retail" is accepted as a new sector.
            For Each n As TreeNode In sectorsNode.Nodes
                If n.Text = sector Then
                    MessageBox.Show("Sector " & sector & " already in list")
                    Exit Sub
                End If
            Next
            ' The controller records the sector first and the node is added afterwards, so an
            ' exception in NewSector leaves the tree unchanged.
            MenusController1.NewSector(sector)
            Dim nn = AddSector(sector)
            ' Collapsing and then expanding the Sectors branch redraws it with the new child
            ' visible, and ExpandAll also shows the new sector's SubSectors node.
            sectorsNode.Collapse()
            sectorsNode.Expand()
            nn.ExpandAll()
            TreeView1.Show()
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs)
        If RSObjectModel.Application.Settings.IsAdministrator() Then
            Dim n As TreeNode = TreeView1.SelectedNode
            ' Only tag -1 nodes are sectors (or disciplines), so any other selection is refused
            ' before the confirmation prompt.
            If CInt(n.Tag) <> -1 Then
                MessageBox.Show("Please select a Sector to delete")
                Exit Sub
            End If
            If MessageBox.Show(String.Format("Are you sure you want to delete the '{0}' Sector", n.Text), "Delete Sector", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                MenusController1.DeleteSector(n.Text)
                If (n.Text.ToLower = "common") Then
                    RSObjectModel.Application.Settings.IsCommonInstalled = False
                End If
                n.Remove()
            End If
        End If
    End Sub

    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        Try
            Dim pn As TreeNode = Nothing
            Dim n As TreeNode = TreeView1.SelectedNode
            ' The node's Object tag is converted to Integer here; all nodes built in this class
            ' carry an integer tag.
            Dim tag As Integer = n.Tag
            Select Case tag
                ' Sector and discipline entries carry no table, so a click only toggles their
                ' expansion.
                Case -1
                    If n.IsExpanded() Then
                        n.Collapse()
                    Else
                        n.Expand()
                    End If
                Case 0
                    MenusController1.HeaderNodeSelected(n.Text, tag)
                Case 1, 6, 10, 22
                    MenusController1.HeaderNodeSelected(n.Text, tag)
                ' A SubSectors node's parent is the sector, so for the "SubSectors" node under
                ' "Retail" the controller receives ("Retail", "SubSectors", 20).
                Case 20, 21
                    If Not RSObjectModel.Application.Settings.IsManager Then
                        Exit Sub
                    End If
                    pn = n.Parent
                    MenusController1.SectorSelected(pn.Text, n.Text, tag)

                ' These tags sit one level deeper, so the grandparent's text is passed as the
                ' sector name.
                Case 23, 24
                    If Not RSObjectModel.Application.Settings.IsManager Then
                        Exit Sub
                    End If
                    pn = n.Parent
                    MenusController1.SectorSelected(pn.Parent.Text, n.Text, tag)

                Case 26
                    If Not RSObjectModel.Application.Settings.IsManager Then
                        Exit Sub
                    End If
                    ' FullPath uses a backslash separator, so for "Menu Tables\Skills\Key
                    ' Skills\Java" the array holds four parts and s(2) is "Key Skills", the branch
                    ' the skill belongs to.
                    Dim s = n.FullPath.Split("\")
                    MenusController1.MenuSelected(s(2), n.Text, tag)
                Case 32 ' clearances
                    If Not RSObjectModel.Application.CustomTables.Tables.Contains("Certificates") Then
                        MessageBox.Show("You must update your database to use this facility - contact Support")
                        Exit Sub
                    End If
                    Dim cf As New Certifications
                    cf.ShowDialog()
                    cf.Dispose()
                    ' pn is still Nothing in this case, so this clears the selection after the
                    ' dialog closes.
                    TreeView1.SelectedNode = pn
                Case 33 ' Teams
                    If Not RSObjectModel.Application.Settings.IsAdministrator Then
                        Exit Sub
                    End If
                    Dim cf As New Teams
                    cf.ShowDialog()
                    cf.Dispose()
                    TreeView1.SelectedNode = pn
                ' The Sectors header opens its menu only for administrators; other users get
                ' nothing.
                Case 5
                    If RSObjectModel.Application.Settings.IsAdministrator Then MenusController1.MenuSelected(n.Parent.Text, n.Text, tag)
                Case 37 'disciplines
                    If Not RSObjectModel.Application.Settings.IsAdministrator Then
                        Exit Sub
                    End If
                    ' A Disciplines table with a ParentId column gets the EnterDisciplines2
                    ' dialog; without that column the generic menu editor is used.
                    If RSObjectModel.Application.CustomTables.Tables("Disciplines").Columns.Contains("ParentId") Then
                        Dim cf As New EnterDisciplines2
                        cf.ShowDialog()
                        cf.Dispose()
                    Else
                        MenusController1.MenuSelected(n.Parent.Text, n.Text, tag)
                    End If
                    TreeView1.SelectedNode = TreeView1.TopNode
                Case 38, 39
                    If RSObjectModel.Application.Settings.IsManager Then MenusController1.MenuSelected(n.Parent.Text, n.Text, tag)
                ' Skills and Key Skills open EnterSkills with 0, while Primary Skills opens it
                ' with 1.
                Case 41, 42 ' Skills (41) or Key Skills (42)
                    Dim cf As New EnterSkills(0)
                    cf.ShowDialog()
                    cf.Dispose()
                Case 43 'Primary Skills
                    Dim cf As New EnterSkills(1)
                    cf.ShowDialog()
                    cf.Dispose()
                Case 44 ' Job Titles
                    Dim cf As New EnterJobTitles
                    cf.ShowDialog()
                    cf.Dispose()
                ' Tags 47 to 50 open EnterProfiles with 1 to 4 for clients, candidates, companies
                ' and vacancies in that order.
                Case 47 'Clients Checklist
                    Dim cf As New EnterProfiles(1)
                    cf.ShowDialog()
                    cf.Dispose()
                Case 48 'Candidates checklist
                    Dim cf As New EnterProfiles(2)
                    cf.ShowDialog()
                    cf.Dispose()
                Case 49 'Companies checklist
                    Dim cf As New EnterProfiles(3)
                    cf.ShowDialog()
                    cf.Dispose()
                Case 50 ' Vacancies checklist
                    Dim cf As New EnterProfiles(4)
                    cf.ShowDialog()
                    cf.Dispose()

                ' Every other tag, including the leaf tables under Addressing, Status, Types and
                ' Notes, goes to MenuSelected with its parent's text, for example ("Status",
                ' "Vacancies", 9).
                Case Else
                    MenusController1.MenuSelected(n.Parent.Text, n.Text, tag)
            End Select
            ' Clearing the selection means that clicking the same node again changes the selection
            ' and so raises AfterSelect once more.
            TreeView1.SelectedNode = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        If RSObjectModel.Application.Settings.IsAdministrator Then
            Dim pin = InputBox("Please enter PIN to continue", "Authorisation")
            ' A blank or whitespace-only entry cancels without a message; any other text must
            ' equal the fixed PIN exactly before the controller shows the dataset.
            If Not String.IsNullOrWhiteSpace(pin) Then
                If Not String.Equals(pin, "2786") Then
                    MessageBox.Show("PIN not valid")
                    Exit Sub
                End If
                MenusController1.ShowDataset()
            End If
        End If
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        Try
            If Not RSObjectModel.Application.Settings.IsDBAdmin Then Exit Sub

            ' Clone copies only the schema, so the file holds the four imported tables with rows
            ' and every other table empty; ImportRow keeps each row's values and row state.
            Dim ds = RRdata.dsDataSet1.Clone()

            For Each row As DataRow In RRdata.dsDataSet1.Tables("Sectors").Rows
                ds.Tables("Sectors").ImportRow(row)
            Next
            For Each row As DataRow In RRdata.dsDataSet1.Tables("Skills").Rows
                ds.Tables("Skills").ImportRow(row)
            Next
            For Each row As DataRow In RRdata.dsDataSet1.Tables("Segments").Rows
                ds.Tables("Segments").ImportRow(row)
            Next
            For Each row As DataRow In RRdata.dsDataSet1.Tables("Locations").Rows
                ds.Tables("Locations").ImportRow(row)
            Next
            SaveFileDialog1.InitialDirectory = RRdata.sMyDocs
            SaveFileDialog1.FileName = "RSMenuTables"
            SaveFileDialog1.DefaultExt = "xml"
            SaveFileDialog1.Filter = "XML files (*.xml)|*.xml"
            If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                ds.WriteXml(SaveFileDialog1.FileName)
                MessageBox.Show("Sectors, Skills, SubSectors and Locations exported to " & SaveFileDialog1.FileName, "Export menus", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        Try
            If Not RSObjectModel.Application.Settings.IsAdministrator Then Exit Sub

            ' Only the Users rows are copied into the schema clone, so the export writes every
            ' table definition but only Users data.
            Dim ds = RRdata.dsDataSet1.Clone()


            For Each row As DataRow In RRdata.dsDataSet1.Tables("Users").Rows
                ds.Tables("Users").ImportRow(row)
            Next
            SaveFileDialog1.InitialDirectory = RRdata.sMyDocs
            SaveFileDialog1.FileName = "RSUsers"
            SaveFileDialog1.DefaultExt = "xml"
            SaveFileDialog1.Filter = "XML files (*.xml)|*.xml"
            If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                ds.WriteXml(SaveFileDialog1.FileName)
                MessageBox.Show("Users table exported to " & SaveFileDialog1.FileName, "Users Table", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub OutputDiaryTableToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OutputDiaryTableToolStripMenuItem.Click
        Try
            If Not RSObjectModel.Application.Settings.IsAdministrator Then Exit Sub

            ' The same clone-and-import pattern is used here, limited to DiaryTable.
            Dim ds = RRdata.dsDataSet1.Clone()


            For Each row As DataRow In RRdata.dsDataSet1.Tables("DiaryTable").Rows
                ds.Tables("DiaryTable").ImportRow(row)
            Next
            SaveFileDialog1.InitialDirectory = RRdata.sMyDocs
            SaveFileDialog1.FileName = "RS-Diary"
            SaveFileDialog1.DefaultExt = "xml"
            SaveFileDialog1.Filter = "XML files (*.xml)|*.xml"
            If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                ds.WriteXml(SaveFileDialog1.FileName)
                MessageBox.Show("Diary table exported to " & SaveFileDialog1.FileName, "Diary Table", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Removing the controller subscriptions stops the controller from keeping a reference to this
    ''' control or calling into it once it is disposed; the tree is disposed before Close is called.
    ''' </summary>
    Public Sub CloseDown()
        RemoveHandler MenusController1.OnSkillAdded, AddressOf OnSkillAdded
        RemoveHandler MenusController1.OnResetMenusTree, AddressOf OnResetTree
        RemoveHandler TreeView1.AfterSelect, AddressOf TreeView1_AfterSelect
        RemoveHandler ToolStripButton2.Click, AddressOf ToolStripButton2_Click
        RemoveHandler ToolStripMenuItem3.Click, AddressOf ToolStripButton3_Click
        RemoveHandler ToolStripMenuItem4.Click, AddressOf ToolStripMenuItem4_Click
        RemoveHandler OutputDiaryTableToolStripMenuItem.Click, AddressOf OutputDiaryTableToolStripMenuItem_Click

        MenusController1 = Nothing
        TreeView1.Dispose()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Calls MenusUpdated on the data-save object to refresh the menus cache and then confirms this
    ''' to the user, without rebuilding the tree.
    ''' </summary>
    Private Sub ToolStripButton3_Click_1(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        RRdata.DataSave.MenusUpdated()
        MessageBox.Show("Menus cache refreshed")
    End Sub
End Class
