' Shows the skill instances attached to one contact, company or vacancy record as a tree, and lets
' the user add, paste, drag in and delete them. Each constructor binds to a BusinessComponent and
' its shared DataSet. OnOpenObject or NewContact then sets contactId and the sector. From there,
' ListSkills rebuilds the tree from SkillInstances rows filtered by ObjectId, looking up each
' skill's name and type in the custom Skills table. All add paths funnel into CreateSkillInstance,
' which skips duplicates and marks the owning row's HasSkills; delete paths remove rows locally,
' issue SQL deletes and clear HasSkills once nothing remains.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports WDS.TempStaffLib

Public Class Skills : Inherits System.Windows.Forms.Form

    Private dv As DataView
    Private dtSkills As DataTable
    ''' <summary>
    ''' Rows matched by the last ObjectId filter in ListSkills.
    ''' </summary>
    Private drList() As DataRow
    Private Datasource As BusinessComponent
    Private dsData As DataSet
    ''' <summary>
    ''' Key of the open record, whichever of the three tables it lives in; every filter, insert and
    ''' delete here uses it.
    ''' </summary>
    Private contactId As String = ""
    ''' <summary>
    ''' Row found by GetSector; CreateSkillInstance sets HasSkills on it, and it is Nothing when no
    ''' table held the Id.
    ''' </summary>
    Private drItem As DataRow = Nothing
    Private parentTableName As String
    ''' <summary>
    ''' Passed to SelectSkills along with the skill type when the user adds skills.
    ''' </summary>
    Private currentSector As String = ""
    Private sectorId As String
    Private keySkills As Boolean = True            'Every time we open skills blade we default to key skills

    ''' <summary>
    ''' Subscribes to the open and clear events so the form follows whichever record the data object
    ''' opens; nothing is listed until OnOpenContact fires.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = Datasource.GetDataSet

        Datasource.RegisterForClose(Me)

        dtSkills = dsData.Tables("SkillInstances")

        AddHandler Datasource.OnOpenContact, AddressOf OnOpenObject
        AddHandler Datasource.OnClearContact, AddressOf OnClear

    End Sub

    ''' <summary>
    ''' Loads the given record at once; unlike the parameterless constructor it subscribes to no
    ''' open or clear events, so the form stays on this record unless OnOpenObject or Clear is
    ''' called.
    ''' </summary>
    Public Sub New(ByVal Id As String)
        ' This call is required by the Windows Form Designer.

        InitializeComponent()

        Datasource = RSObjectModel.Application.ActiveDocument.DataObject
        dsData = Datasource.GetDataSet

        Datasource.RegisterForClose(Me)
        dtSkills = dsData.Tables("SkillInstances")

        'Get Skill List for specific ContactId
        If Id <> "" Then
            OnOpenObject(Id)
        End If
    End Sub

    ''' <summary>
    ''' Same as the single-argument constructor, but works against the supplied BusinessComponent
    ''' instead of the active document's.
    ''' </summary>
    Public Sub New(ByVal Id As String, ByRef bedo As BusinessComponent)
        ' This call is required by the Windows Form Designer.

        InitializeComponent()

        Datasource = bedo
        dsData = Datasource.GetDataSet

        Datasource.RegisterForClose(Me)
        dtSkills = dsData.Tables("SkillInstances")

        'Get Skill List for specific ContactId
        If Id <> "" Then OnOpenObject(Id)
    End Sub

    ''' <summary>
    ''' With primary skills disabled, ListSkills never builds a primary group, so the button that
    ''' adds them is hidden too.
    ''' </summary>
    Private Sub Skills_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        TreeView1.ContextMenu = ContextMenu1

        If Not CType(RSObjectModel.Application.Settings, Settings).EnablePrimarySkills Then
            ToolStripButton2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Searches Contacts, Companies and Vacancies in that order by primary key; the first hit sets
    ''' drItem and parentTableName and returns its Sector as text. With no hit the loop ends with
    ''' drItem Nothing and "" is returned; any exception is swallowed and also yields "".
    ''' </summary>
    Private Function GetSector(ByVal Id As String) As String
        Dim tables() As String = New String() {"Contacts", "Companies", "Vacancies"}
        Dim table As String

        Try
            For Each table In tables
                drItem = dsData.Tables(table).Rows.Find(Id)
                If drItem IsNot Nothing Then
                    parentTableName = table
                    Return drItem.Item("Sector").ToString()
                End If
            Next
        Catch
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' Exceptions are ignored, so a clear event can never surface an error from this form.
    ''' </summary>
    Private Sub OnClear()
        Try
            TreeView1.Nodes.Clear()
            ToolStrip1.Enabled = False
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnSectorChanged(ByVal Id As String, ByVal sector As String)
        currentSector = sector
    End Sub

    ''' <summary>
    ''' ListSkills is detached before it is re-attached, so repeated opens leave one handler and one
    ''' refresh per skills change.
    ''' </summary>
    Public Sub OnOpenObject(ByVal Id As String)
        RemoveHandler Datasource.OnSkillsChanged, AddressOf ListSkills : TreeView1.Nodes.Clear() : contactId = Id

        ToolStrip1.Enabled = True
        currentSector = GetSector(Id)
        ListSkills()

        AddHandler Datasource.OnSkillsChanged, AddressOf ListSkills

        ' Both statements after Then belong to the single-line If, so read-only users keep a
        ' disabled toolbar and the last line is skipped.
        If Datasource.IsReadOnlyUser(Id) Then ToolStrip1.Enabled = False : Return
        ToolStrip1.Enabled = True
    End Sub
    ''' <summary>
    ''' Prepares the form for a record without listing anything; the tree fills on the next
    ''' OnSkillsChanged or local add.
    ''' </summary>
    Public Sub NewContact(ByVal Id As String)
        contactId = Id : ToolStrip1.Enabled = True
        drItem = Nothing : currentSector = GetSector(Id)
        AddHandler Datasource.OnSkillsChanged, AddressOf ListSkills
    End Sub
    Public Sub Clear()
        TreeView1.Nodes.Clear() : ToolStrip1.Enabled = False
    End Sub
    Public Sub DisableDelete()
        ToolStripDropDownButton1.Enabled = False
    End Sub
    ''' <summary>
    ''' Rebuilds the tree: a "Skills" root holding a primary group (only when enabled) and a key
    ''' group. Each live instance whose SkillId exists in the custom Skills table becomes a child
    ''' node. Type 0 goes under key skills and type 1 under primary skills; unknown ids and other
    ''' types are left out.
    ''' </summary>
    Private Sub ListSkills()
        Dim skill As String
        Dim newNode As TreeNode

        Dim hits As String
        TreeView1.Nodes.Clear()
        drList = dtSkills.Select(String.Format("ObjectId = '{0}'", contactId))

        ' No rows for the record leaves the tree completely empty, without even a root node.
        If (drList.Length = 0) Then Return

        Dim dr_s As DataRow
        Dim rootNode As TreeNode = New TreeNode
        rootNode.Text = "Skills"
        TreeView1.Nodes.Add(rootNode)
        Dim parentNodePS As TreeNode = Nothing
        If CType(RSObjectModel.Application.Settings, Settings).EnablePrimarySkills Then
            parentNodePS = New TreeNode
            parentNodePS.Text = " Primary Skills"
            parentNodePS.ImageIndex = 0
            rootNode.Nodes.Add(parentNodePS)
        End If
        Dim parentNodeKS As New TreeNode
        parentNodeKS.Text = "Key Skills"
        parentNodeKS.ImageIndex = 0
        rootNode.Nodes.Add(parentNodeKS)
        Dim dr As DataRow

        For Each dr In drList
            ' Deleted rows are skipped because reading their current values would throw.
            If dr.RowState <> DataRowState.Deleted Then
                dr_s = RSObjectModel.Application.CustomTables.Tables.Item("Skills").Rows.Find(dr("SkillId").ToString())
                If dr.IsNull("HitsCount") Then
                    hits = ""
                Else
                    ' Only counts above one are shown; a HitsCount of 3 on a skill named Welding
                    ' gives "Welding(3)", while 1 gives just "Welding".
                    If dr("HitsCount") > 1 Then
                        hits = "(" + dr("HitsCount").ToString() + ")"
                    Else
                        hits = ""
                    End If
                End If
                If Not dr_s Is Nothing Then
                    Dim desiredNode As TreeNode = New TreeNode
                    desiredNode.Text = dr_s.Item("Skill") + hits
                    ' Column 0 is the instance key; the single-delete handler finds the row again
                    ' with Rows.Find on this Tag.
                    desiredNode.Tag = dr(0)
                    desiredNode.ImageIndex = 0
                    desiredNode.ForeColor = SystemColors.GrayText
                    If dr_s("SkillType") = 0 Then
                        parentNodeKS.Nodes.Add(desiredNode)
                    ElseIf dr_s("SkillType") = 1 Then
                        If CType(RSObjectModel.Application.Settings, Settings).EnablePrimarySkills Then
                            parentNodePS.Nodes.Add(desiredNode)
                        End If
                    End If
                End If
            End If
        Next
        TreeView1.Sort()
        ' Empty groups are pruned after filling; if both go, the bare root node remains.
        If CType(RSObjectModel.Application.Settings, Settings).EnablePrimarySkills AndAlso parentNodePS.Nodes.Count = 0 Then
            parentNodePS.Remove()
        End If
        If parentNodeKS.Nodes.Count = 0 Then
            parentNodeKS.Remove()
        End If
        TreeView1.Visible = True
        TreeView1.ExpandAll()
        TreeView1.Show()
    End Sub

    ''' <summary>
    ''' The node text includes any "(n)" suffix, and group or root nodes pass their captions too.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Datasource.SkillClicked(e.Node.Text)
    End Sub

    ''' <summary>
    ''' Adds key skills (type 0). Cancel adds nothing; otherwise each selected key becomes an
    ''' instance, and every CreateSkillInstance call redraws the tree.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim skillFrm As New SelectSkills(0, currentSector)
        If skillFrm.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            skillFrm.Dispose()
            Exit Sub
        End If

        Dim key As String = Nothing
        For Each pair As KeyValuePair(Of String, String) In skillFrm.SelectedSkills
            key = pair.Key
            CreateSkillInstance(key)
        Next
        skillFrm.Dispose()
    End Sub

    ''' <summary>
    ''' Same flow for primary skills (type 1).
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim skillFrm As New SelectSkills(1, currentSector)
        If skillFrm.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            skillFrm.Dispose()
            Exit Sub
        End If
        Dim key As String = Nothing
        'Store new skills in the datatable.
        For Each pair As KeyValuePair(Of String, String) In skillFrm.SelectedSkills
            key = pair.Key
            CreateSkillInstance(key)
        Next
        skillFrm.Dispose()
    End Sub

    ''' <summary>
    ''' Finds the record in the same table order as GetSector and sets HasSkills False; only a
    ''' Contacts row is also written to the database here.
    ''' </summary>
    Private Sub ClearSkillsFlag()
        Dim dr As DataRow = dsData.Tables("Contacts").Rows.Find(contactId)
        If dr Is Nothing Then dr = dsData.Tables("Companies").Rows.Find(contactId)
        If dr Is Nothing Then dr = dsData.Tables("Vacancies").Rows.Find(contactId)

        If Not dr Is Nothing Then
            dr("HasSkills") = False
            dr.EndEdit()

            If String.Equals(dr.Table.TableName, "Contacts") Then _
             RRdata.DataSave.SQLNonQuery(String.Format("Update Contacts Set HasSkills='false' Where ContactId='{0}'", Replace(contactId, "'", "''")))
        End If
    End Sub

    ''' <summary>
    ''' Returns early when this record already has the skill, so re-adding one is a no-op and its
    ''' HitsCount is untouched. Otherwise a row with a new key in column 0 and HitsCount 1 is added
    ''' to the shared table; nothing is written to the database here.
    ''' </summary>
    Private Sub CreateSkillInstance(ByVal skillId As String)
        Dim dt As DataTable = dsData.Tables("SkillInstances")
        Dim rowArray() As DataRow

        rowArray = dt.Select(String.Format("SkillId = '{0}' AND ObjectId = '{1}'", skillId, contactId))

        If rowArray.Length > 0 Then Return

        Dim newSkill As DataRow = dt.NewRow
        newSkill.Item(0) = RSObjectModel.Application.Factory.GetStringKey()
        newSkill.Item("ObjectId") = contactId
        newSkill.Item("SkillId") = skillId
        newSkill.Item("HitsCount") = 1

        'update userId
        If dt.Columns.Contains("UserId") Then newSkill.Item("UserId") = RRdata.userId

        newSkill.EndEdit()

        dsData.Tables("SkillInstances").Rows.Add(newSkill)

        If drItem IsNot Nothing Then
            ' A null HasSkills is set to False first, so the Not test below never evaluates
            ' DBNull.
            If drItem.IsNull("HasSkills") Then drItem("HasSkills") = False
            If Not drItem("HasSkills") Then
                drItem("HasSkills") = True
                drItem.EndEdit()
            End If
        End If

        ListSkills()
    End Sub

    ''' <summary>
    ''' Detaches every handler and disposes the toolbar, tree and the SkillInstances table reference
    ''' before closing; Datasource is Nothing afterwards, so no other method may be called.
    ''' </summary>
    Public Sub CloseDown()
        RemoveHandler Datasource.OnSectorChanged, AddressOf OnSectorChanged
        RemoveHandler Datasource.OnOpenContact, AddressOf OnOpenObject
        RemoveHandler Datasource.OnClearContact, AddressOf OnClear
        RemoveHandler Datasource.OnSkillsChanged, AddressOf ListSkills
        RemoveHandler TreeView1.AfterSelect, AddressOf TreeView1_AfterSelect
        RemoveHandler Me.Load, AddressOf Skills_Load
        RemoveHandler ToolStripButton1.Click, AddressOf ToolStripButton1_Click
        RemoveHandler ToolStripButton2.Click, AddressOf ToolStripButton2_Click
        RemoveHandler ToolStripMenuItem1.Click, AddressOf ToolStripMenuItem1_Click
        RemoveHandler ToolStripMenuItem2.Click, AddressOf ToolStripMenuItem2_Click

        ToolStrip1.Dispose()
        If Not drList Is Nothing Then drList = Nothing
        If Not dtSkills Is Nothing Then dtSkills.Dispose()
        TreeView1.Dispose()
        Datasource = Nothing
        Me.Close()
    End Sub

    ''' <summary>
    ''' Accepts either a comma-separated payload whose first field must be "7", taking the second
    ''' field as the skill name, or plain text as the name. The trimmed name, with quotes doubled,
    ''' is matched against key skills only, and the first match's column 0 is used as the SkillId.
    ''' </summary>
    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        Try
            Dim value As String = Nothing

            Dim dragInfoArray() As String = Nothing

            If e.Data.GetDataPresent(DataFormats.CommaSeparatedValue, False) Then
                dragInfoArray = e.Data.GetData(DataFormats.CommaSeparatedValue, False).split(", ")
                If dragInfoArray(0) <> "7" Then Exit Sub '7 = skill in candidates
                value = dragInfoArray(1)
            ElseIf e.Data.GetDataPresent(DataFormats.Text, False) Then
                value = e.Data.GetData(DataFormats.Text, False)
            End If

            If String.IsNullOrEmpty(value) Then Exit Sub

            Dim rowArray() As DataRow = CType(RSObjectModel.Application.CustomTables, DataSet).Tables("Skills").Select(String.Format("SkillType=0 And Skill = '{0}'", value.Trim.Replace("'", "''")))
            If rowArray.Length = 0 Then Exit Sub

            CreateSkillInstance(CType(rowArray(0)(0), String))

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Every drag is accepted as a copy; filtering of the payload happens only on drop.
    ''' </summary>
    Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
        e.Effect = DragDropEffects.Copy
    End Sub

    ''' <summary>
    ''' Root and group nodes carry no Tag and are ignored. The instance row is taken out of the
    ''' table outright, so the matching database delete is issued here directly. HasSkills is
    ''' cleared once no row for the record remains.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Try
            If TreeView1.Nodes.Count = 0 Then Return
            Dim currNode As TreeNode = TreeView1.SelectedNode
            If currNode Is Nothing Then Return
            If currNode.Tag Is Nothing Then Return 'this is not a skill value node
            Dim dr As DataRow = dtSkills.Rows.Find(currNode.Tag)
            If Not dr Is Nothing Then
                dtSkills.Rows.Remove(dr)
                RRdata.DataSave.SQLNonQuery(String.Format("Delete From SkillInstances Where SkillInstId='{0}'",
                                                   Replace(CStr(currNode.Tag), "'", "''")))
            End If
            Dim dv As New DataView(dsData.Tables("SkillInstances")) With {.RowFilter = String.Format("ObjectId = '{0}'", contactId)}
            If dv.Count = 0 Then ClearSkillsFlag() 'update flag
            ListSkills()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Keys are collected first because removing rows while enumerating the filtered view would
    ''' change the view mid-loop.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        'For deleting all skills 
        Try
            If TreeView1.Nodes.Count = 0 Then Exit Sub
            If MessageBox.Show("Are you sure you want to delete all Skills ?", "Delete All Skills", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Dim skillList As New ArrayList
                Dim skillsView As New DataView(dsData.Tables("SkillInstances"))
                skillsView.RowFilter = String.Format("ObjectId = '{0}'", contactId)
                For Each drv As DataRowView In skillsView
                    skillList.Add(drv(0))
                Next

                Dim strkey As String
                For Each strkey In skillList
                    Dim row As DataRow = dsData.Tables("SkillInstances").Rows.Find(strkey)
                    If Not row Is Nothing Then
                        dsData.Tables("SkillInstances").Rows.Remove(row)
                    End If
                Next

                skillsView.Dispose()
                ' Removes every stored instance for the record in one statement after the
                ' in-memory rows are gone.
                RRdata.DataSave.SQLNonQuery(String.Format("Delete From SkillInstances where ObjectId='{0}'", Replace(contactId, "'", "''")))
                ListSkills() 'Refresh tree
                ClearSkillsFlag()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Lets SkillsPaste work on the same record and data object; the tree is refreshed only when
    ''' the dialog returns OK.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Dim skillFrm As New SkillsPaste(contactId, Datasource)
        If skillFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ListSkills()
        End If
        skillFrm.Dispose()
    End Sub

End Class
