''' <summary>
''' Collects candidate skills in a local table shown in a grid, then writes them as skill instances
''' for the data source's active object. Callers fill the preview with Add, which drops any skill id
''' missing from the custom Skills table. They then call AddSkills, which merges each row into the
''' SkillInstances table of the shared data set and saves it. The local table gets its columns in
''' the constructor, before Load binds the grid and hides every column except Skill and Hits.
''' CloseDown disposes that table and drops the data source reference.
''' </summary>
Public Class PreviewSkills
    Private Datasource As BusinessComponent
    Private dsData As DataSet
    Private dtSkills As New DataTable
    Private contactId As String
    Private drContact As DataRow
    Private sSkills() As String
    Private newSkill, newSkillId As String
    Private newSkillHits As Integer

    Public Sub New(ByRef bedo As BusinessComponent)
        InitializeComponent()
        Datasource = bedo
        dsData = Datasource.GetDataSet
        ' The columns must exist before Load, because the grid binds to this table and hides
        ' columns by name.
        SkillsTable()
    End Sub

    Private Sub PreviewSkills_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Datasource.RegisterForClose(Me)
        With Me.DataGridView1
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .EnableHeadersVisualStyles = False
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .ColumnHeadersDefaultCellStyle.BackColor = Color.Gainsboro
            .ColumnHeadersDefaultCellStyle.ForeColor = System.Drawing.SystemColors.ControlText
            .RowHeadersVisible = False
            .DataSource = dtSkills
            .AutoResizeColumns()
            .MultiSelect = False

            .Columns("SkillId").Visible = False
            .Columns("Sector").Visible = False
            .Columns("Type").Visible = False
        End With
    End Sub

    Public Sub CloseDown()
        dtSkills.Dispose()
        Datasource = Nothing
    End Sub
    ''' <summary>
    ''' Add and AddSkills read and write these columns by index, so the order must stay: 0 Skill, 1
    ''' SkillId, 2 Hits, 3 Type, 4 Sector.
    ''' </summary>
    Private Sub SkillsTable()
        Dim dc As New DataColumn
        dc.DataType = Type.GetType("System.String")
        dc.ColumnName = "Skill"
        dtSkills.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = Type.GetType("System.String")
        dc.ColumnName = "SkillId"
        dtSkills.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = Type.GetType("System.Int32")
        dc.ColumnName = "Hits"
        dtSkills.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = Type.GetType("System.String")
        dc.ColumnName = "Type"
        dtSkills.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = Type.GetType("System.String")
        dc.ColumnName = "Sector"
        dtSkills.Columns.Add(dc)
    End Sub
    Public Sub Clear()
        dtSkills.Rows.Clear()
    End Sub
    Public Sub Add(skill As String, skillId As String, hits As Integer)
        ' Rows.Find searches by primary key, so skillId must match the Skills table key; unknown
        ' ids are ignored without any message.
        Dim dr As DataRow = RSObjectModel.Application.CustomTables.Tables("Skills").Rows.Find(skillId)
        If dr Is Nothing Then Return

        Dim drNew As DataRow = dtSkills.NewRow
        drNew(0) = skill
        drNew(1) = skillId
        drNew(2) = hits
        ' SkillType 0 maps to KeySkill and 1 to Primary Skill; any other value leaves Type null.
        If dr("SkillType") = 0 Then
            drNew(3) = "KeySkill"
        ElseIf dr("SkillType") = 1 Then
            drNew(3) = "Primary Skill"
        End If
        drNew(4) = ""
        drNew.EndEdit()
        dtSkills.Rows.Add(drNew)
    End Sub
    Public Sub AddSkills()
        If dtSkills.Rows.Count = 0 Then Return
        Dim dr As DataRow
        Dim dtSkillInstances As DataTable = dsData.Tables("SkillInstances")
        Dim drNewSkillInstance As DataRow
        Dim blnUpdated As Boolean = False

        Try
            Cursor.Current = Cursors.WaitCursor
            For Each dr In dtSkills.Rows
                ' A row whose skill already has an instance only updates it, yet it still counts
                ' as a change so the save runs.
                If CheckDuplicate(dr) Then blnUpdated = True : Continue For
                drNewSkillInstance = dtSkillInstances.NewRow
                drNewSkillInstance(0) = RSObjectModel.Application.Factory.GetStringKey
                drNewSkillInstance.Item("ObjectId") = Datasource.ActiveObject
                drNewSkillInstance.Item("SkillId") = dr(1)
                drNewSkillInstance.Item("HitsCount") = dr(2)
                ' UserId is written only when the instance table has that column.
                If dtSkillInstances.Columns.Contains("UserId") Then drNewSkillInstance.Item("UserId") = RRdata.userId
                drNewSkillInstance.EndEdit()
                dtSkillInstances.Rows.Add(drNewSkillInstance)
                blnUpdated = True
            Next
            ' Nothing is saved or flagged when every row was skipped, but with a non-empty preview
            ' every row either updates or adds, so this is set.
            If blnUpdated Then
                Datasource.SaveTable("SkillInstances")
                'Forcing HasSkills to true in case something has gone wrong.  Believe it:  something has gone wrong.
                If Not String.IsNullOrEmpty(Datasource.ActiveCompany) Then
                    RRdata.DataSave.SQLNonQuery($"Update Companies Set HasSkills='true' Where CompanyId='{Replace(Datasource.ActiveObject, "'", "''")}'")
                Else
                    RRdata.DataSave.SQLNonQuery($"Update Contacts Set HasSkills='true' Where ContactId='{Replace(Datasource.ActiveObject, "'", "''")}'")
                End If
            End If

            ' The preview is emptied only after the whole pass succeeds; on an exception its rows
            ' remain and the error is shown.
            dtSkills.Clear()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    Private Function CheckDuplicate(dr As DataRow) As Boolean
        ' Matching uses SkillId alone, not ObjectId. The first match gets the preview's hit count
        ' as a replacement, not a sum: an instance with 3 hits and a preview row with 5 ends with
        ' 5.
        Dim drs() As DataRow = dsData.Tables("SkillInstances").Select($"SkillId = '{dr("skillId").ToString}'")
        If drs.Length = 0 Then Return False
        drs(0)("HitsCount") = CInt(dr("Hits"))
        drs(0).EndEdit()
        Return True
    End Function

End Class
