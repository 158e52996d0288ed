' Drives the long-list Kanban board end to end. A candidate with an email address is dropped onto
' a vacancy's long list, the board is opened from that vacancy, and the tile's buttons are pressed
' by replaying mouse events at each button's centre. Press reaches the grid's protected mouse
' handlers through reflection. The Outlook outbox variable is set to a folder under the fixture's
' folder, and the test then looks there for the mail's .eml file.
Imports System.Reflection

' The long-list Kanban's tile buttons (Kanban2's context buttons): shown on the board and pressed
' there, Show Form opens the candidate and Send Email mails them by Outlook Direct.
<Collection("Server")>
Public Class KanbanButtonsTests
    Private ReadOnly folder As String

    Public Sub New(server As ServerFixture)
        Workspace.Ready()
        folder = server.Folder
    End Sub

    ' A press with the mouse in the middle of the tile's button, where the board shows it.
    Private Shared Sub Press(grid As DataGridView, button As String)
        ' Single fails the test unless exactly one button column carries that caption.
        Dim column = grid.Columns.OfType(Of DataGridViewButtonColumn).Single(Function(c) c.Text = button)
        ' Row 0 is the first tile. Passing False asks for the whole cell rather than the clipped
        ' part, so the next assert fails if any part of the button lies outside the board's client
        ' area.
        Dim cell = grid.GetCellDisplayRectangle(column.Index, 0, False)
        Assert.True(grid.ClientRectangle.Contains(cell), button & " is off the board")
        ' The point is the cell's centre. For example, a cell at X 100 and width 80 gives X 140;
        ' the integer division drops any odd pixel.
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, cell.X + cell.Width \ 2, cell.Y + cell.Height \ 2, 0)
        ' Down and then up on the same button cell is what makes a DataGridView report a button
        ' click. OnMouseClick follows, as it would after a real press.
        For Each handler In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
            GetType(DataGridView).GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grid, {e})
        Next
    End Sub

    <Fact>
    Public Sub ATilesShowFormAndSendEmailOpenAndMailTheCandidate()
        Environment.SetEnvironmentVariable("OUTLOOK_OUTBOX", IO.Path.Combine(folder, "Outlook"))
        Dim job = Workspace.NewVacancy("Tile Trades", "Tiler")
        Dim candidate = Workspace.NewContact(2, "Tom", "Tile")
        ' The address is set on the candidate's loaded row, and it is later matched in the .eml's
        ' To header.
        candidate.DataSource.ContactsTable.Rows.Find(candidate.Id)("Email") = "tom@example.com"
        Dim page = candidate.TabControl1.TabPages.Item("LongList")
        page.Selected = True
        Dim mine = CType(page.Control, CandidateVacancies)
        ' The drop handler is raised directly on the long-list grid with the vacancy's job number
        ' in comma-separated drag data. The candidate window is then closed before the vacancy is
        ' opened.
        Workspace.Raise(mine, "DataGridView1_DragDrop", New DragEventArgs(New DataObject(DataFormats.CommaSeparatedValue, $"1,{job}"), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy), mine.DataGridView1)
        Assert.True(Workspace.CloseActive())
        page = Workspace.OpenVacancy("Tile Trades").TabControl1.TabPages.Item("LongList")
        page.Selected = True
        ' Button1 on the vacancy's long list opens the board, which is then taken as the active
        ' LonglistKanban window.
        CType(page.Control, LongList).Button1.PerformClick()
        Dim board = Workspace.Active(Of LonglistKanban)().Kanban2

        ' Answering returns the messages shown during the action; an empty result means Send Email
        ' raised no message box.
        Assert.Empty(Workspace.Answering(Sub() Press(board.GridControl1, "Send Email")))
        Assert.Single(IO.Directory.GetFiles(IO.Path.Combine(folder, "Outlook"), "*.eml"), Function(f) IO.File.ReadAllText(f).Contains("To: tom@example.com"))
        Press(board.GridControl1, "Show Form")
        Assert.Equal(candidate.Id, Workspace.Active(Of Contact2)().Id)
        Assert.True(Workspace.CloseActive())
        Assert.True(Workspace.CloseActive())
    End Sub
End Class
