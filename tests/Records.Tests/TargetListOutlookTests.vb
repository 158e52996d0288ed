' A candidate's target list (setting 403, ShowTargetList) as the vacancy shows it, and the log of a
' mail sent by Outlook Direct from a contact's E-Mail link (setting 385; the Outlook stand-in's
' displayed mail is sent by the user).
<Collection("Server")>
Public Class TargetListOutlookTests
    Private ReadOnly folder As String

    Public Sub New(server As ServerFixture)
        Workspace.Ready()
        folder = server.Folder
    End Sub

    <Fact>
    Public Sub AVacancyDroppedOnACandidatesTargetListShowsOnTheVacancysTargetList()
        Dim settings = CType(RSObjectModel.Application.Settings, Settings)
        settings.ShowTargetList = True
        Try
            Dim job = Workspace.NewVacancy("Target Tiles", "Roofer")
            Dim candidate = Workspace.NewContact(2, "Tara", "Target")
            Dim page = candidate.TabControl1.TabPages.Item("TargetList")
            page.Selected = True
            Dim mine = CType(page.Control, CandidateVacancies)
            ' the vacancy dragged in from the Vacancies explorer
            Dim drop As New DataObject(DataFormats.CommaSeparatedValue, $"1,{job},Target Tiles/Roofer")
            Workspace.Raise(mine, "DataGridView1_DragDrop", New DragEventArgs(drop, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy), mine.DataGridView1)
            Assert.True(Workspace.CloseActive())

            page = Workspace.OpenVacancy("Target Tiles").TabControl1.TabPages.Item("TargetList")
            page.Selected = True
            Dim row = CType(CType(page.Control, LongList).DataGridView1.Rows(0).DataBoundItem, DataRowView)
            Assert.Equal("Tara Target", row("DisplayName"))
            Assert.True(Workspace.CloseActive())
        Finally
            settings.ShowTargetList = False
        End Try
    End Sub

    <Fact>
    Public Sub AnOutlookDirectMailToAContactWritesItsJournalRowAndLogItem()
        Environment.SetEnvironmentVariable("OUTLOOK_OUTBOX", IO.Path.Combine(folder, "Outlook"))
        Dim settings = CType(RSObjectModel.Application.Settings, Settings)
        settings.OutlookDirect = True
        Try
            Dim window = Workspace.NewContact(1, "Olly", "Outlook")
            window.DataSource.ContactsTable.Rows.Find(window.Id)("Email") = "olly@example.com"
            ' the address picked from the E-Mail link's menu
            Assert.Empty(Workspace.Answering(Sub() Workspace.Raise(window.PersonalPanel, "Email_Select", sender:=New MenuItem("olly@example.com"))))
            Assert.Equal("Olly Outlook", Workspace.Stored("Journal", "Event = 33 AND Text = 'olly@example.com,'").Single()("Name"))
            Assert.StartsWith("EMailed with subject:", Workspace.Stored("LogItems", $"ItemId = '{window.Id}' AND Icon = 3").Single()("Subject").ToString)
            Workspace.CloseActive()
        Finally
            settings.OutlookDirect = False
        End Try
    End Sub
End Class
