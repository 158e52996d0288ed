''' <summary>
''' Picks skills of one type (0 key skills, 1 primary skills) from the Skills table, limited to the
''' given sector; "*", an empty sector or a sector without such skills lists every sector's.
''' SelectedSkills holds SkillId to Skill for each skill picked.
''' </summary>
Public Class SelectSkills
    Private ReadOnly skillType As Integer
    Private ReadOnly sector As String
    Private ReadOnly skills As New Dictionary(Of String, String)

    Public Sub New(skillType As Integer, Optional sector As String = "*")
        InitializeComponent()
        Me.skillType = skillType
        Me.sector = If(String.IsNullOrEmpty(sector), "*", sector)
    End Sub

    Public ReadOnly Property SelectedSkills As Dictionary(Of String, String)
        Get
            Return skills
        End Get
    End Property

    Private Sub SelectSkills_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim view As DataView = RRdata.menuSource.Skills(skillType, sector)
        If view.Count = 0 AndAlso sector <> "*" Then view = RRdata.menuSource.Skills(skillType, "*")
        view.Sort = "Skill ASC"
        ListBox1.DisplayMember = "Skill"
        ListBox1.DataSource = view
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click, ListBox1.DoubleClick
        If ListBox1.SelectedItems.Count = 0 Then Exit Sub
        skills.Clear()
        For Each skill As DataRowView In ListBox1.SelectedItems
            skills(skill(0).ToString) = skill("Skill").ToString
        Next
        DialogResult = DialogResult.OK
    End Sub
End Class
