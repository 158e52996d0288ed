' A shortlisted candidate's interview on the vacancy's Candidates tab: a click on the interview
' selects its row, and a double-click opens it again.
<Collection("Server")>
Public Class ShortlistInterviewTests
    ''' <summary>
    ''' A new instance per test, so Workspace.Ready runs before each one.
    ''' </summary>
    Public Sub New(server As ServerFixture)
        Workspace.Ready()
    End Sub

    <Fact>
    Public Sub ADoubleClickOnAnInterviewOpensIt()
        Dim candidate = Workspace.NewContact(2, "Olga", "Opened")
        ' The candidate's window is closed so that the vacancy opened next is the active record.
        Workspace.CloseActive()
        Workspace.NewVacancy("Oak Joinery", "Joiner")
        ' Shortlist puts the candidate on the vacancy's shortlist and returns the list control
        ' whose handlers are raised below.
        Dim list = Workspace.Shortlist(Workspace.OpenVacancy("Oak Joinery"), candidate.Id, "Olga Opened")
        Workspace.Filling(Of NewInterview)(Sub(f)
                                               f.TextBox9.Text = "Meet at the yard"
                                               f.Button1.PerformClick()
                                           End Sub, Sub() Workspace.Raise(list, "ToolStripButton1_Click"))
        Dim grid = Workspace.Part(Of DataGridView)(list, "DataGridView2")
        ' A DataGridView cannot make a hidden cell current, so the first visible cell of the
        ' interview's row is chosen.
        grid.CurrentCell = grid.Rows(0).Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
        Dim opened As String = Nothing
        ' Reading TextBox9 inside the fill shows the reopened interview kept its note; Button2
        ' then ends the dialog.
        Workspace.Filling(Of NewInterview)(Sub(f)
                                               opened = f.TextBox9.Text
                                               f.Button2.PerformClick()
                                           End Sub, Sub() Workspace.Raise(list, "DataGridView2_DoubleClick"))
        Assert.Equal("Meet at the yard", opened)
        Assert.True(Workspace.CloseActive())
    End Sub

    <Fact>
    Public Sub AVacancyDroppedOnACandidateLogsTheCandidatesName()
        ' The apostrophe in O'Hara must survive into the log subject and the shortlist's
        ' DisplayName checked below.
        Dim candidate = Workspace.NewContact(2, "Owen", "O'Hara")
        Workspace.CloseActive()
        Dim job = Workspace.NewVacancy("Quay Bakery", "Baker")
        RRdata.DisplayForms.ShowForm(GetType(Contact2), "Owen O'Hara", candidate.Id, 2)
        candidate = Workspace.Active(Of Contact2)()
        ' a vacancy dragged onto the candidate's Personal panel, and Yes to adding to its shortlist
        Dim drop As New DataObject(DataFormats.CommaSeparatedValue, $"1,{job}")
        ' Answering supplies the Yes to the shortlist prompt; Panel1 is the sender, as in a real
        ' drop.
        Workspace.Answering(Sub() Workspace.Raise(candidate.PersonalPanel, "Panel1_DragDrop", New DragEventArgs(drop, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy), Workspace.Part(Of Panel)(candidate.PersonalPanel, "Panel1")))
        Assert.Contains("Owen O'Hara added to candidates short list", Workspace.Stored("LogItems", $"ItemId = '{job}'").Select(Function(r) r("Subject").ToString))
        Assert.Equal("Owen O'Hara", Workspace.Stored("CandidatesList2", $"JobNumber = '{job}'").Single()("DisplayName"))
        ' Closing runs inside Answering too, in case it prompts.
        Workspace.Answering(Sub() Workspace.CloseActive())
    End Sub
End Class
