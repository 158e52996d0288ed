' Menu Tables > Skills: a skill typed with a sector picked, as the skills listed by sector find it.
<Collection("Server")>
Public Class SkillSectorTests
    Public Sub New(server As ServerFixture)
    End Sub

    <Fact>
    Public Sub TypedSkillIsStoredWithItsSectorId()
        Using form = Shown(New EnterSkills(0))
            Dim grid = form.DataGridView1
            Dim row = grid.Rows(grid.Rows.Count - 1)
            grid.CurrentCell = row.Cells(0)
            grid.BeginEdit(True)
            grid.EditingControl.Text = "Welding"
            grid.EndEdit()
            grid.CurrentCell = row.Cells(1)
            grid.BeginEdit(True)
            Dim sectors As ComboBox = grid.EditingControl
            sectors.SelectedIndex = sectors.FindStringExact("Engineering")
            grid.EndEdit()
            form.Close()
        End Using
        Dim listed = RRdata.menuSource.Skills(0, "Engineering")
        Assert.Equal({"Welding SE2"}, listed.Cast(Of DataRowView).Select(Function(s) s("Skill") & " " & s("SectorId")))
        Using form = Shown(New EnterSkills(0))
            Assert.Equal("Engineering", form.DataGridView1.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Tag Is listed(0).Row).Cells(1).FormattedValue)
            form.Close()
        End Using
        listed(0).Row.Delete() ' not saved with the other tests' skills
    End Sub
End Class
