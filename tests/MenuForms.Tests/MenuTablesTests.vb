' Menu Tables > Skills and Clearances: rows typed into their grids, saved with the menu tables; a
' skill typed with a sector picked, as the skills listed by sector find it.
<Collection("Server")>
Public Class MenuTablesTests
    Public Sub New(server As ServerFixture)
    End Sub

    <Fact>
    Public Sub TypedSkillsAndCertificatesAreSaved()
        Using form = Shown(New EnterSkills(0))
            TypeRows(form.DataGridView1, 0, "Kotlin", "Rust")
            form.Close()
        End Using
        Using form = Shown(New Certifications)
            TypeRows(form.DataGridView1, 1, "First Aid", "Forklift")
            form.Close()
        End Using
        NewDiary()
        RRdata.DiaryData.UpdateTables(True) ' as Menu Tables' close answered Yes
        Assert.Equal({"Kotlin 0", "Rust 0"}, RRdata.DataServer.SQLQuery("Select Skill, SkillType From Skills Order By Skill").Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1)))
        Assert.Equal({"Barred List", "DBS", "DBS Check", "First Aid", "Forklift", "Right to Work", "Visa"}, RRdata.DataServer.SQLQuery("Select Certificate From Certificates Order By Certificate").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
    End Sub

    <Fact>
    Public Sub TypedSkillIsStoredWithItsSectorId()
        Using form = Shown(New EnterSkills(0))
            Dim grid = form.DataGridView1
            TypeRows(grid, 0, "Welding")
            grid.CurrentCell = grid.Rows(grid.Rows.Count - 2).Cells(1)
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
        listed(0).Row.Delete() ' not saved with the other test's skills
    End Sub

    ' Menu Tables: a sector's skill picked for its synonyms (Id 26), then a synonym typed and Enter: the skill's synonyms are
    ' listed and the new one is stored under that skill.
    <Fact>
    Public Sub ASectorSkillsSynonymsAreListedAndTheTypedOneAddedToIt()
        Dim skill = RRdata.dsDataSet1.Tables("Skills").Rows.Add("SKJ", "Java", 1, "SE2")
        Dim aliases = RRdata.dsDataSet1.Tables("SkillAliases")
        aliases.Rows.Add("SAJ", "SKJ", "J2EE", False)
        Try
            InDocumentArea(Sub()
                               Dim menus = CType(RRdata.DisplayForms.ShowForm(GetType(MenusMain), "Menu Tables"), MenusMain)
                               Dim edit = CType(GetType(MenusMain).GetField("editPanel", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(menus), MenusData)
                               Assert.Empty(Dialogs.Answering(Sub() CType(RSObjectModel.Application.ActiveDocument.DataObject, MenusController).SectorSelected("Engineering", "Java", 26)))
                               Assert.Equal({"J2EE"}, edit.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value))
                               edit.ToolStripTextBox1.Text = "JEE"
                               Assert.Empty(Dialogs.Answering(Sub() GetType(ToolStripTextBox).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(edit.ToolStripTextBox1, {New KeyEventArgs(Keys.Enter)})))
                           End Sub)
            Assert.Equal({"SKJ"}, aliases.Select("SkillAlias = 'JEE'").Select(Function(r) r("SkillId")))
        Finally
            For Each row As DataRow In aliases.Select("SkillId = 'SKJ'").Append(skill)
                row.Delete() ' not saved with the other test's skills
            Next
        End Try
    End Sub

    ' Types each name into the grid's last row, as a user clicks it, types and presses Enter.
    Private Sub TypeRows(grid As DataGridView, column As Integer, ParamArray names As String())
        For Each name In names
            grid.CurrentCell = grid.Rows(grid.Rows.Count - 1).Cells(column)
            grid.BeginEdit(True)
            grid.EditingControl.Text = name
            grid.EndEdit()
        Next
    End Sub
End Class
