''' <summary>
''' Edits the Skills lookup table for one skill type (0 skills and key skills, 1 primary skills):
''' each skill's name and sector. New rows get a key and the type; changes stay in the lookup
''' tables, which are saved with them.
''' </summary>
Public Class EnterSkills
    Private ReadOnly skillType As Integer
    Private skills As DataTable
    Private typed As TypedRows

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
        typed = New TypedRows(DataGridView1, BindingSource1)
        ' Mono's grid ends its edit when the form's BindingContext is made; made by the sector list
        ' on its first edit, that kept the list's half-set item, not the sector picked.
        BindingContext = New BindingContext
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
        typed.DeleteRemoved()
        RemoveHandler skills.TableNewRow, AddressOf NewSkill
        BindingSource1.EndEdit()
    End Sub
End Class
