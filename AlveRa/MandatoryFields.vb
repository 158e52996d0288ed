''' <summary>
''' Checks the rows that have pending changes in a business component's contacts, candidates,
''' companies and vacancies against rules held in a mandatory-field view. Each missing field it
''' finds becomes one row in an in-memory list table. PerformMandatoryChecks clears that list and
''' runs the four checks in order. It then builds a tree grouped by entity type and returns a code
''' to the caller. Selecting an entity node asks the business component to open that item and flag
''' each of its missing fields. The constructor must run before any check, and CloseDown releases
''' the list, the rule view and the tree.
''' </summary>
Public Class MandatoryFields
    Private Datasource As BusinessComponent
    Private dsData As DataSet
    Private dvMandatory As DataView
    ''' <summary>
    ''' One row per missing field, with columns Id, EntityName, EntityType, Table and FieldName;
    ''' CreateRecord fills them by position, so their order must match CreateTable.
    ''' </summary>
    Private dtMandatoryList As New DataTable
    ''' <summary>
    ''' Root of the current tree; ShowTree rebuilds it and FindNode searches it.
    ''' </summary>
    Private topNode As Crownwood.DotNetMagic.Controls.Node

    ''' <summary>
    ''' Registers with the business component so it can close this form, then caches its data set
    ''' and the mandatory rule view. CreateTable has to run here, because every later CreateRecord
    ''' writes into those columns.
    ''' </summary>
    Public Sub New(ByRef bedo As BusinessComponent)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Datasource = bedo
        Datasource.RegisterForClose(Me)
        dsData = Datasource.GetDataSet
        ' The four check methods share this view, and each one replaces its RowFilter before
        ' reading it.
        dvMandatory = RRdata.menuSource.GetMandatoryFields

        CreateTable()

        TreeControl1.LineVisibility = Crownwood.DotNetMagic.Controls.LineBoxVisibility.Nowhere
        TreeControl1.BoxVisibility = Crownwood.DotNetMagic.Controls.LineBoxVisibility.Nowhere
    End Sub

    ''' <summary>
    ''' Returns 0 when nothing is missing, when an administrator skips the checks, or on an
    ''' exception. Returns 1 when every missing field belongs to one entity in one table, and that
    ''' entity's node is selected. Returns 2 otherwise, or when that node cannot be found.
    ''' </summary>
    Public Function PerformMandatoryChecks() As Integer
        Try
            ' Administrators are exempt unless dtSettings holds a row whose Id is 232.
            If RSObjectModel.Application.Settings.IsAdministrator AndAlso RRdata.dtSettings.Select.Where(Function(p) p("Id") = 232).Count = 0 Then
                Return 0
            End If

            ' CreateRecord only appends, so without this clear a second call would list every
            ' field twice.
            dtMandatoryList.Clear()
            TreeControl1.Nodes.Clear()

            CheckContacts()
            CheckCandidates()
            CheckCompanies()
            CheckVacancies()

            If dtMandatoryList.Rows.Count > 0 Then
                ShowTree()

                Dim dvCount As New DataView(dtMandatoryList)
                ' Counts the rows that share the first row's Id and Table. Example: with three
                ' rows all Id "17" and Table "Contacts", the count is 3, which equals the row
                ' count, so the result is 1. If one of them had Table "Candidates", the count is 2
                ' against 3, so the result is 2.
                dvCount.RowFilter = String.Format("Id = '{0}' AND Table = '{1}'", dtMandatoryList.Rows(0)(0), dtMandatoryList.Rows(0)("Table"))
                Dim id As Integer = dvCount.Count
                dvCount.Dispose()

                If id = dtMandatoryList.Rows.Count Then
                    Dim tNode As Crownwood.DotNetMagic.Controls.Node = FindNode(topNode, dtMandatoryList.Rows(0)(0))
                    If tNode Is Nothing Then
                        Return 2
                    End If
                    ' The selection handler below reacts to this selection, so a single entity is
                    ' opened straight away.
                    tNode.Select()
                    Return 1
                Else
                    Return 2
                End If
            Else
                Return 0
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' After this call the list, the view and the tree are disposed, and the component reference is
    ''' gone; PerformMandatoryChecks must not be called again.
    ''' </summary>
    Public Sub CloseDown()
        dtMandatoryList.Dispose()
        dvMandatory.Dispose()
        TreeControl1.Dispose()
        Datasource = Nothing
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks contact rows against the rules whose StrValue1 is 'Contacts'. The key, display name
    ''' and Client or Candidate type of each failing row go to CreateRecord.
    ''' </summary>
    Private Sub CheckContacts()
        Dim CompanyId As String
        Dim ContactType As String
        Dim dr As DataRow = Nothing

        Try
            dvMandatory.RowFilter = "Id = 35 AND StrValue1 = 'Contacts'"
            If dvMandatory.Count = 0 Then Return

            For Each drRow As DataRow In Datasource.ContactsTable.Rows
                ' Reset on every pass, so a candidate row found for an earlier contact is not
                ' reused for a client.
                dr = Nothing
                If drRow.RowState = DataRowState.Deleted Then Continue For
                ' Only contacts owned by the logged-in user are checked, unless MandatoryToAll is
                ' set.
                If drRow("Username").ToString = RSObjectModel.Application.LoginName OrElse RSObjectModel.Application.Settings.MandatoryToAll Then
                    ' Column 1 holds the contact type. When the type is 2 and a MandatoryStatus is
                    ' set, the contact passes only if its trimmed, lower-cased ContactStatus
                    ' equals that status; any other contact passes. The second operand is reached
                    ' only when MandatoryStatus is non-empty, so ToLower never runs on an empty
                    ' setting.
                    If Not (drRow(1) = 2 And Not String.IsNullOrEmpty(RSObjectModel.Application.Settings.MandatoryStatus)) OrElse drRow("ContactStatus").ToString.ToLower.Trim = RSObjectModel.Application.Settings.MandatoryStatus.ToLower Then
                        If drRow(1) = 1 Then
                            ContactType = "Client"
                        Else
                            ContactType = "Candidate"
                            ' The candidate row shares the contact's key in column 0.
                            dr = dsData.Tables("Candidates").Rows.Find(drRow(0))
                            If dr IsNot Nothing Then
                                ' A null Placed is written as False so the Boolean test below has
                                ' a value; this edits the candidate row itself.
                                If dr.IsNull("Placed") Then
                                    dr("Placed") = False
                                End If
                                ' For a core company, placed candidates are not checked at all.
                                If RSObjectModel.Application.Settings.IsCoreCompany And dr.Item("Placed") Then Continue For
                            End If
                        End If
                        ' Only rows with pending changes are checked; unchanged rows are never
                        ' reported.
                        If Not (drRow.RowState = DataRowState.Deleted Or drRow.RowState = DataRowState.Unchanged) Then
                            If dr IsNot Nothing Then
                                dr(1) = 2
                                dr.EndEdit()
                            End If
                            ' Holds the contact's key, whatever its name says; it becomes the list
                            ' Id and the tree node Tag.
                            CompanyId = drRow(0)
                            For Each drRowView As DataRowView In dvMandatory
                                Select Case drRowView("StrValue1").ToString.Trim.ToLower
                                    Case "contacts"
                                        ' A null IntValue1 is written back into the rule view as
                                        ' -1, so that rule only matches contacts whose type column
                                        ' is -1.
                                        If drRowView.Row.IsNull("IntValue1") Then
                                            drRowView("IntValue1") = -1I
                                        End If
                                        ' The rule's IntValue1 picks the contact type it applies
                                        ' to; for example, a rule with 1 is only tested on
                                        ' contacts of type 1.
                                        If drRowView("IntValue1") = drRow(1) Then
                                            ' An Integer field counts as missing when it is null
                                            ' or 0, and a String field when it is null or blank
                                            ' after trimming. A column of any other type is never
                                            ' reported.
                                            If Datasource.ContactsTable.Columns(drRowView("StrValue2").ToString).DataType Is GetType(Integer) Then
                                                If drRow.IsNull(drRowView("StrValue2").ToString) Then
                                                    CreateRecord(drRow("DisplayName"), "Contacts", drRowView("StrValue2"), CompanyId, ContactType)
                                                ElseIf drRow.Item(drRowView("StrValue2")) = 0 Then
                                                    CreateRecord(drRow("DisplayName"), "Contacts", drRowView("StrValue2"), CompanyId, ContactType)
                                                End If
                                            ElseIf Datasource.ContactsTable.Columns(drRowView("StrValue2").ToString).DataType Is GetType(String) Then
                                                ' DBNull.ToString gives an empty string, so a null
                                                ' string field is also caught here.
                                                If String.IsNullOrEmpty(drRow(drRowView("StrValue2").ToString).ToString.Trim) Then
                                                    CreateRecord(drRow("DisplayName"), "Contacts", drRowView("StrValue2").ToString.Trim, CompanyId, ContactType)
                                                End If
                                            End If
                                        End If
                                    ' Rules of this kind match here but add nothing.
                                    Case "sgmtinstances"
                                End Select
                            Next
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checks candidate rows against the 'Candidates' rules. Name, status and owner come from the
    ''' matching contact row, and candidates without one are skipped.
    ''' </summary>
    Private Sub CheckCandidates()
        Dim drCandidates As DataRow = Nothing
        Dim drRow As DataRow

        Try
            dvMandatory.RowFilter = "Id = 35 AND StrValue1 = 'Candidates'"
            If dvMandatory.Count = 0 Then Return

            For Each drCandidates In dsData.Tables("Candidates").Rows
                If drCandidates.RowState = DataRowState.Deleted Then Continue For
                drRow = Datasource.ContactsTable.Rows.Find(drCandidates(0))
                If drRow Is Nothing Then Continue For
                ' Unlike CheckContacts, the status test applies to every candidate whenever
                ' MandatoryStatus is set.
                If String.IsNullOrEmpty(RSObjectModel.Application.Settings.MandatoryStatus) OrElse drRow("ContactStatus").ToString.ToLower.Trim = RSObjectModel.Application.Settings.MandatoryStatus.ToLower Then
                    If Not (drCandidates.RowState = DataRowState.Deleted Or drCandidates.RowState = DataRowState.Unchanged) Then
                        If drRow("Username").ToString = RSObjectModel.Application.LoginName OrElse RSObjectModel.Application.Settings.MandatoryToAll Then
                            For Each drRowView As DataRowView In dvMandatory
                                Select Case drRowView("StrValue1").ToString.Trim.ToLower
                                    Case "candidates"
                                        If dsData.Tables("Candidates").Columns(drRowView("StrValue2").ToString).DataType Is GetType(Integer) Then
                                            If drCandidates.IsNull(drRowView("StrValue2").ToString) Then
                                                ' The Id is the contact key, which is also the
                                                ' candidate key, so a person's contact and candidate
                                                ' gaps land under one tree node.
                                                CreateRecord(drRow("DisplayName"), "Candidates", drRowView("StrValue2"), drRow(0), "Candidate")
                                            ElseIf drCandidates.Item(drRowView("StrValue2")) = 0 Then
                                                CreateRecord(drRow("DisplayName"), "Candidates", drRowView("StrValue2"), drRow(0), "Candidate")
                                            End If
                                        ElseIf dsData.Tables("Candidates").Columns(drRowView("StrValue2").ToString).DataType Is GetType(String) Then
                                            If String.IsNullOrEmpty(drCandidates.Item(drRowView("StrValue2").ToString).ToString.Trim) Then
                                                CreateRecord(drRow("DisplayName"), "Candidates", drRowView("StrValue2").ToString.Trim, drRow(0), "Candidate")
                                            End If
                                        End If
                                End Select
                            Next
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The filter takes every Id 35 rule, and the Select Case keeps only the company and address
    ''' rules.
    ''' </summary>
    Private Sub CheckCompanies()
        Dim CompanyId As String
        Dim drRowView As DataRowView

        Try
            dvMandatory.RowFilter = "Id = 35"
            If dvMandatory.Count = 0 Then
                Exit Sub
            End If

            For Each drRow As DataRow In Datasource.CompaniesTable.Rows
                If Not (drRow.RowState = DataRowState.Deleted Or drRow.RowState = DataRowState.Unchanged) Then
                    CompanyId = drRow(0)
                    ' Companies are matched on Owner rather than Username.
                    If drRow("Owner").ToString = RSObjectModel.Application.LoginName OrElse RSObjectModel.Application.Settings.MandatoryToAll Then
                        For Each drRowView In dvMandatory
                            Select Case drRowView("StrValue1").ToString.Trim.ToLower
                                Case "companies"
                                    If dsData.Tables("Companies").Columns(drRowView("StrValue2").ToString).DataType Is GetType(Integer) Then
                                        If drRow.IsNull(drRowView("StrValue2").ToString) Then
                                            CreateRecord(drRow("CompanyName"), "companies", drRowView("StrValue2"), CompanyId, "Company")
                                        ElseIf drRow.Item(drRowView("StrValue2").ToString) = 0 Then
                                            CreateRecord(drRow("CompanyName"), "companies", drRowView("StrValue2"), CompanyId, "Company")
                                        End If
                                    ElseIf dsData.Tables("Companies").Columns(drRowView("StrValue2").ToString).DataType Is GetType(String) Then
                                        ' Only an exact empty string counts as missing here, so a
                                        ' value of spaces is not reported, unlike in contacts and
                                        ' candidates.
                                        If drRow.Item(drRowView("StrValue2").ToString).ToString = "" Then
                                            CreateRecord(drRow("CompanyName"), "companies", drRowView("StrValue2"), CompanyId, "Company")
                                        End If
                                    End If
                                Case "addresses"
                                    ' A null IntValue1 is written back as 3, so an address rule
                                    ' applies unless it is set to some other value.
                                    If drRowView.Row.IsNull("IntValue1") Then
                                        drRowView("IntValue1") = 3
                                    End If
                                    If CInt(drRowView("IntValue1")) = 3 Then
                                        ' A company is missing an address when no Addresses row
                                        ' has its key as ContactId.
                                        If dsData.Tables("Addresses").Select(String.Format("ContactId = '{0}'", drRow.Item(0))).Length = 0 Then
                                            CreateRecord(drRow("CompanyName"), "Addresses", "Address", CompanyId, "Company")
                                        End If
                                    End If
                            End Select
                        Next
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Only vacancies added since the last accept are checked, and the owner filter is not applied
    ''' here.
    ''' </summary>
    Private Sub CheckVacancies()
        Dim drRowView As DataRowView

        ' Set outside the Try, so an error here reaches PerformMandatoryChecks and is caught
        ' there.
        dvMandatory.RowFilter = "Id = 35"
        If dvMandatory.Count = 0 Then
            Exit Sub
        End If

        Try
            For Each drRow As DataRow In Datasource.VacanciesTable.Rows
                If drRow.RowState = DataRowState.Added Then
                    For Each drRowView In dvMandatory
                        Select Case drRowView("StrValue1").ToString.Trim.ToLower
                            Case "vacancies"
                                If drRowView.Row.IsNull("IntValue1") Then
                                    drRowView("IntValue1") = -1I
                                End If
                                If dsData.Tables("Vacancies").Columns(drRowView("StrValue2").ToString).DataType Is GetType(Integer) Then
                                    If drRow.IsNull(drRowView("StrValue2").ToString) Then
                                        ' The node text is the vacancy's Company value, while the
                                        ' Id is the vacancy key.
                                        CreateRecord(drRow("Company"), "vacancies", drRowView("StrValue2"), drRow.Item(0), "Vacancy")
                                    ElseIf drRow.Item(drRowView("StrValue2").ToString) = 0 Then
                                        CreateRecord(drRow("Company"), "vacancies", drRowView("StrValue2"), drRow.Item(0), "Vacancy")
                                    End If
                                ElseIf dsData.Tables("Vacancies").Columns(drRowView("StrValue2").ToString).DataType Is GetType(String) Then
                                    If drRow.Item(drRowView("StrValue2").ToString).ToString = "" Then
                                        CreateRecord(drRow("Company"), "vacancies", drRowView("StrValue2"), drRow.Item(0), "Vacancy")
                                    End If
                                End If
                        End Select
                    Next
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a tree from the list: a root, one group per entity type, one node per entity Id and
    ''' one child per missing field. Afterwards the empty groups are removed.
    ''' </summary>
    Private Sub ShowTree()
        Dim treeClients As Crownwood.DotNetMagic.Controls.Node
        Dim treeC As Crownwood.DotNetMagic.Controls.Node
        Dim treeComp As Crownwood.DotNetMagic.Controls.Node
        Dim treeVac As Crownwood.DotNetMagic.Controls.Node
        Dim cNode As Crownwood.DotNetMagic.Controls.Node

        TreeControl1.Nodes.Clear()
        If dtMandatoryList.Rows.Count = 0 Then Exit Sub
        Try
            topNode = New Crownwood.DotNetMagic.Controls.Node("Missing Mandatory Fields - Click name to show missing items.")
            topNode.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold, GraphicsUnit.Point)
            topNode.ForeColor = Color.Blue
            topNode.Image = My.Resources.NoEntry
            ' An empty Tag marks a node that is not an entity, so the selection handler ignores
            ' it.
            topNode.Tag = ""
            TreeControl1.Nodes.Add(topNode)

            treeClients = New Crownwood.DotNetMagic.Controls.Node("Clients")
            treeClients.Image = My.Resources.client
            treeClients.Tag = ""
            topNode.Nodes.Add(treeClients)

            treeC = New Crownwood.DotNetMagic.Controls.Node("Candidates")
            treeC.Image = My.Resources.candidate
            treeC.Tag = ""
            topNode.Nodes.Add(treeC)

            treeComp = New Crownwood.DotNetMagic.Controls.Node("Companies")
            treeComp.Image = My.Resources.company2
            treeComp.Tag = ""
            topNode.Nodes.Add(treeComp)

            treeVac = New Crownwood.DotNetMagic.Controls.Node("Vacancies")
            treeVac.Image = My.Resources.vacancy
            treeVac.Tag = ""
            topNode.Nodes.Add(treeVac)

            For Each drrow As DataRow In dtMandatoryList.Rows
                ' An entity node already built is reused, so all of one entity's missing fields
                ' sit under one parent, even across tables.
                cNode = FindNode(topNode, drrow("Id"))
                If cNode Is Nothing Then
                    cNode = New Crownwood.DotNetMagic.Controls.Node(drrow("EntityName"))
                    cNode.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 10.5, FontStyle.Bold, GraphicsUnit.Point)
                    ' The Tag carries the entity Id, which FindNode and the selection handler both
                    ' rely on.
                    cNode.Tag = drrow("Id")
                    Select Case drrow("EntityType").ToString
                        Case "Client"
                            treeClients.Nodes.Add(cNode)
                        Case "Candidate"
                            treeC.Nodes.Add(cNode)
                        Case "Company"
                            treeComp.Nodes.Add(cNode)
                        Case "Vacancy"
                            treeVac.Nodes.Add(cNode)
                    End Select
                End If

                Dim item As New Crownwood.DotNetMagic.Controls.Node(drrow("FieldName"))
                item.Tag = ""
                cNode.Nodes.Add(item)
            Next

            ' The groups are pruned only after the loop, since any row may fill any group.
            If treeClients.Nodes.Count = 0 Then
                topNode.Nodes(treeClients.Index).Remove()
            End If
            If treeC.Nodes.Count = 0 Then
                topNode.Nodes(treeC.Index).Remove()
            End If
            If treeComp.Nodes.Count = 0 Then
                topNode.Nodes(treeComp.Index).Remove()
            End If
            If treeVac.Nodes.Count = 0 Then
                topNode.Nodes(treeVac.Index).Remove()
            End If
            TreeControl1.ExpandAll()
            TreeControl1.Show()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A depth-first search that tests each node before its children and returns the first node
    ''' whose Tag equals Id, or Nothing.
    ''' </summary>
    Private Function FindNode(ByRef topNode As Crownwood.DotNetMagic.Controls.Node, ByVal Id As String) As Crownwood.DotNetMagic.Controls.Node
        Dim cNode As Crownwood.DotNetMagic.Controls.Node
        Dim tNode As Crownwood.DotNetMagic.Controls.Node

        For Each cNode In topNode.Nodes
            If cNode.Tag = Id Then
                Return cNode
            Else
                tNode = FindNode(cNode, Id)
                If tNode IsNot Nothing Then
                    Return tNode
                End If
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' The write positions follow the column order set in CreateTable; name and contactType feed
    ''' the tree text and grouping.
    ''' </summary>
    Private Sub CreateRecord(ByVal name As String, ByVal table As String, ByVal field As String, ByVal Id As String, ByVal contactType As String)
        Dim rowEnt As DataRow

        rowEnt = dtMandatoryList.NewRow
        rowEnt(0) = Id
        rowEnt(1) = name
        rowEnt(2) = contactType
        rowEnt(3) = table
        rowEnt(4) = field
        dtMandatoryList.Rows.Add(rowEnt)
    End Sub

    ''' <summary>
    ''' Every column is a String, so Ids from any table compare as text in filters and in FindNode.
    ''' </summary>
    Private Sub CreateTable()
        Dim dc As DataColumn

        dc = New DataColumn
        dc.DataType = Type.GetType("System.String")
        dc.ColumnName = "Id"
        dtMandatoryList.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = Type.GetType("System.String")
        dc.ColumnName = "EntityName"
        dtMandatoryList.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = Type.GetType("System.String")
        dc.ColumnName = "EntityType"
        dtMandatoryList.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = Type.GetType("System.String")
        dc.ColumnName = "Table"
        dtMandatoryList.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = Type.GetType("System.String")
        dc.ColumnName = "FieldName"
        dtMandatoryList.Columns.Add(dc)

    End Sub

    ''' <summary>
    ''' Clicking an entity node opens the item, then flags each missing field recorded for that Id
    ''' in every table. Root, group and field nodes carry an empty Tag and are ignored.
    ''' </summary>
    Private Sub TreeControl1_AfterSelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TreeControl1.AfterSelectionChanged
        Dim dvStore As DataView

        Try
            If TreeControl1.SelectedNode Is Nothing Then
                Exit Sub
            End If
            If TreeControl1.SelectedNode.Tag = "" Then
                Exit Sub
            End If
            Datasource.ShowItem(TreeControl1.SelectedNode.Tag.ToString)

            dvStore = New DataView(dtMandatoryList)
            ' Filters on Id only, so a person's contact and candidate fields are all flagged in
            ' one pass.
            dvStore.RowFilter = String.Format("Id = '{0}'", TreeControl1.SelectedNode.Tag.ToString)

            For Each drRowView As DataRowView In dvStore
                Datasource.MandatoryField(drRowView("Table").ToString, drRowView("FieldName").ToString, TreeControl1.SelectedNode.Tag.ToString)
            Next

            ' The selection is cleared, so clicking the same entity later counts as a new
            ' selection change.
            TreeControl1.DeselectAll()
            dvStore.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
