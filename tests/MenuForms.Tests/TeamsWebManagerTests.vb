Imports System.IO

' Menu Tables > Teams, teams added one after another; Web Vacancies, vacancies dropped into its list
' and the program closing with them unsent.
<Collection("Server")>
Public Class TeamsWebManagerTests
    Private ReadOnly server As ServerFixture

    Public Sub New(server As ServerFixture)
        Me.server = server
    End Sub

    <Fact>
    Public Sub ThreeTeamsAreAddedInOneOpening()
        Using form = Shown(New Teams)
            ' Each pass must raise no message box and leave the binding on the new team, so all
            ' three adds happen in one opening of the form.
            For Each name In {"Tax", "Audit", "Payroll"}
                form.TextBox1.Text = name
                Assert.Empty(Dialogs.Answering(Sub() form.Button5.PerformClick()))
                Assert.Equal(name, form.BindingSource1.Current("TeamName"))
            Next
            Dim grid = CType(form.Controls.Find("DataGridView1", True).Single(), DataGridView)
            ' The grid is found by name among nested controls; it lists teams in name order, with
            ' the existing team Main among them.
            Assert.Equal({"Audit", "Main", "Payroll", "Tax"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("TeamName").Value)))
        End Using
    End Sub

    ' A sector that two teams share, taken off one of them: the other team keeps its link.
    <Fact>
    Public Sub ASectorTakenOffOneTeamStaysWithTheOtherTeam()
        ' Sector SE2 is linked to team TW-T9 and to team T1; after Engineering is taken off Main,
        ' only the TW-T9 row is expected to remain.
        RRdata.DataSave.SQLNonQuery("INSERT INTO Settings (SettingsId, Id, StrValue1, StrValue2) VALUES ('TW-S1', 108, 'TW-T9', 'SE2'), ('TW-S2', 108, 'T1', 'SE2')")
        Using form = Shown(New Teams)
            form.BindingSource1.Position = form.BindingSource1.Find("TeamName", "Main")
            form.ListBox2.SelectedItem = "Engineering"
            form.Button6.PerformClick()
            Assert.Empty(Dialogs.Answering(Sub() form.Button2.PerformClick()))
        End Using
        Assert.Equal({"TW-T9"}, RRdata.DataServer.SQLQuery("Select StrValue1 From Settings Where Id = 108 AND StrValue2 = 'SE2'").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
    End Sub

    ' Each dropped vacancy's entry dialog gets its text; closing the program asks, and Yes sends.
    <Fact>
    Public Sub DroppedVacanciesGetTheirOwnDetailsAndGoOutWhenTheProgramCloses()
        Dim site = ServerFixture.StartStandIn("WebsiteVacancies", "-data", Path.Combine(server.Folder, "vacancies.xml"), "-password", "webpass")
        RRdata.DataSave.SQLNonQuery("INSERT INTO Vacancies (JobNumber, VacancyId, Status, Company, JobTitle) VALUES ('TW-JN1', 71, 0, 'Acme Ltd', 'Developer'), ('TW-JN2', 72, 0, 'Acme Ltd', 'Tester')")
        RRdata.dtServices.Select("ServiceType = 5").Single()("ConnectionString") = site.Address & "/service1.asmx"
        RSObjectModel.Application.SetStyle(Nothing, CType(RSObjectModel.Application.Settings, Settings).UIStyle)
        Dim asked As New List(Of String)
        ' One handler serves both dialog kinds. Each WebEntry gets text built from its own
        ' TextBox1, such as "About the Developer". Every message box is recorded and answered Yes
        ' where it has that button.
        Dim answer = Sub(box As Form)
                         If TypeOf box Is WebEntry Then
                             CType(box, WebEntry).TextBox4.Text = "About the " & CType(box, WebEntry).TextBox1.Text
                             CType(box, WebEntry).Button1.PerformClick()
                         ElseIf Dialogs.MessageText(box) IsNot Nothing Then
                             asked.Add(Dialogs.MessageText(box))
                             box.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Yes")?.PerformClick()
                             ' Closing after the click covers boxes that have no Yes button.
                             box.Close()
                         End If
                     End Sub
        Try
            InDocumentArea(Sub() Dialogs.Handling(answer, Sub()
                                                              Dim manager As WebManager = RRdata.DisplayForms.ShowForm(GetType(WebManager), "WebManager")
                                                              Dim onDragDrop = GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                                              For Each job In {"TW-JN1", "TW-JN2"}
                                                                  ' Each drop carries its job number in
                                                                  ' comma-separated form and opens a WebEntry, which
                                                                  ' the handler fills.
                                                                  onDragDrop.Invoke(manager.DataGrid1, {New DragEventArgs(New DataObject(DataFormats.CommaSeparatedValue, "1," & job), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)})
                                                              Next
                                                              ' Closing every tab stands for the program closing,
                                                              ' and it must ask "Save changes to the web site ?".
                                                              Workspace.Controller.CloseAll()
                                                          End Sub))
            Assert.Contains("Save changes to the web site ?", asked)
            Dim sent As New DataSet
            sent.ReadXml(Path.Combine(server.Folder, "vacancies.xml"), XmlReadMode.ReadSchema)
            ' The rows are sorted, so the order in which the service stored the two vacancies does
            ' not matter.
            Assert.Equal({"TW-JN1 About the Developer", "TW-JN2 About the Tester"}, sent.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("JobNumber") & " " & r("VacancyText")).OrderBy(Function(s) s))
        Finally
            site.Process.Kill()
        End Try
    End Sub
End Class
