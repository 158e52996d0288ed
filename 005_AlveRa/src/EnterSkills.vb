''' <summary>
''' Edits the Skills lookup table for one skill type (0 skills and key skills, 1 primary skills):
''' each skill's name and sector. New rows get a key and the type; changes stay in the lookup
''' tables, which are saved with them.
''' </summary>
Public Class EnterSkills
    Private ReadOnly skillType As Integer
    Private skills As DataTable

    Public Sub New(ByVal type As Integer)
        InitializeComponent()
        skillType = type
        Text = If(type = 1, "Primary Skills", "Skills")
    End Sub

    Private Sub EnterSkills_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim tables As DataSet = CType(RSObjectModel.Application.CustomTables, DataSet)
        skills = tables.Tables("Skills")
        AddHandler skills.TableNewRow, AddressOf NewSkill
        Column2.DataSource = New DataView(tables.Tables("Sectors"), "", "Sector ASC", DataViewRowState.CurrentRows)
        BindingSource1.DataSource = skills
        BindingSource1.Filter = String.Format("SkillType = {0}", skillType)
        BindingSource1.Sort = "Skill ASC"
        ' Mono's grid does not keep a row typed into the new row of a bound grid, so the grid holds
        ' the skills (each row's Tag) and a last, empty row that a new skill is typed into, and its
        ' cells are written back to the skills.
        For Each skill As DataRowView In BindingSource1
            DataGridView1.Rows(DataGridView1.Rows.Add(skill("Skill"), skill("SectorId"))).Tag = skill.Row
        Next
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.Rows.Add()
        ' Mono's grid ends its edit when the form's BindingContext is made; made by the sector list
        ' on its first edit, that kept the list's half-set item, not the sector picked.
        BindingContext = New BindingContext
        AddHandler DataGridView1.CellValueChanged, AddressOf SkillChanged
    End Sub

    Private Sub SkillChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Dim skill As DataRow = DataGridView1.Rows(e.RowIndex).Tag
        If skill Is Nothing Then
            skill = skills.NewRow
            skills.Rows.Add(skill)
            DataGridView1.Rows(e.RowIndex).Tag = skill
            DataGridView1.Rows.Add()
        End If
        skill(DataGridView1.Columns(e.ColumnIndex).DataPropertyName) = If(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, DBNull.Value)
    End Sub

    Private Sub NewSkill(ByVal sender As Object, ByVal e As DataTableNewRowEventArgs)
        e.Row("SkillId") = RSObjectModel.Application.Factory.GetStringKey
        e.Row("SkillType") = skillType
    End Sub

    Private Sub DataGridView1_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        ' A skill whose sector is not in Sectors shows an empty sector.
    End Sub

    Private Sub EnterSkills_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        If skills Is Nothing Then Exit Sub
        DataGridView1.EndEdit()
        ' Mono's grid removes a row on Delete without telling, so a skill no longer shown is
        ' deleted here.
        Dim shown As List(Of Object) = DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Tag).ToList
        For Each skill As DataRowView In BindingSource1.Cast(Of DataRowView).ToList
            If Not shown.Contains(skill.Row) Then skill.Delete()
        Next
        RemoveHandler skills.TableNewRow, AddressOf NewSkill
        BindingSource1.EndEdit()
    End Sub
End Class
