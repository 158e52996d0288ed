Imports System.Reflection

' Screens joined to the program's entries: a results list saved to the desktop and opened from its
' icon, or saved to a file and opened from the ribbon, a clients search's columns (and run again),
' Sales Calls' list filters and Clear, and the Leads Tracker from the Tools menu.
<Collection("Server")>
Public Class DesktopSalesLeadsTests
    Private ReadOnly server As ServerFixture

    Public Sub New(server As ServerFixture)
        Me.server = server
        RRdata.sLogInName = "Admin"
        RRdata.userId = "U1"
        RSObjectModel.Application.LoginName = "Admin"
    End Sub

    ' Search results' Save To Desktop puts an icon with the label typed on the desktop (its text
    ' drawn), and a double click on the icon opens the list again in a new search tab.
    <Fact>
    Public Sub AResultsListSavedToTheDesktopShowsItsLabelAndOpensAgainFromIt()
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, DisplayName, FirstName, LastName, Location) Values ('DT1', 1, 'Dee Top', 'Dee', 'Top', 'Desktopville')")
        InDocumentArea(Sub()
                           RRdata.frmDeskTop = CType(RRdata.DisplayForms.ShowForm(GetType(Desktop2), "DeskTop"), Desktop2)
                           RRdata.frmDeskTop.SetDeskTop()
                           Dim search As New MiniController
                           search.SetSearch(1, True)
                           search.SearchItem("Location", "Equals", "Desktopville", "Properties")
                           search.DoSearch(False)
                           Dim saved = CType(RSObjectModel.Application.ActiveDocument.Inspector, SearchGUI)
                           Typing("Dee's list", Sub() saved.SearchResults1.Save(1))
                           Dim icon = RRdata.frmDeskTop.Panel1.Controls.OfType(Of LinkLabel).Single(Function(l) l.Text = "Dee's list")
                           Using shot As New Drawing.Bitmap(icon.Width, icon.Height)
                               icon.DrawToBitmap(shot, New Drawing.Rectangle(Drawing.Point.Empty, icon.Size))
                               Assert.Contains(icon.LinkColor.ToArgb, From x In Enumerable.Range(0, shot.Width), y In Enumerable.Range(0, shot.Height) Select shot.GetPixel(x, y).ToArgb)
                           End Using
                           Dialogs.Answering(Sub() GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(icon, {EventArgs.Empty}))
                           Dim opened = CType(RSObjectModel.Application.ActiveDocument.Inspector, SearchGUI)
                           Assert.NotSame(saved, opened)
                           Assert.Equal({"DT1"}, opened.SearchResults1.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("ContactId").Value.ToString))
                       End Sub)
    End Sub

    ' Search results' Save To File writes the list to the file named, and Open Search File on a new
    ' search screen lists it again.
    <Fact>
    Public Sub AResultsListSavedToAFileOpensAgainOnANewSearchScreen()
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, DisplayName, FirstName, LastName, Location) Values ('LF1', 1, 'Lou File', 'Lou', 'File', 'Fileton')")
        Dim file = IO.Path.Combine(server.Folder, "results.json")
        InDocumentArea(Sub()
                           Dim search As New MiniController
                           search.SetSearch(1, True)
                           search.SearchItem("Location", "Equals", "Fileton", "Properties")
                           search.DoSearch(False)
                           Dim saved = CType(RSObjectModel.Application.ActiveDocument.Inspector, SearchGUI)
                           Assert.Empty(Choosing(file, Sub() saved.BarButtonItem43.PerformClick()))
                           Dim opened = CType(RRdata.DisplayForms.ShowForm(GetType(SearchGUI), "Search"), SearchGUI)
                           Assert.Empty(Choosing(file, Sub() opened.BarButtonItem44.PerformClick()))
                           Assert.Equal({"Lou File"}, opened.SearchResults1.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("DisplayName").Value.ToString))
                       End Sub)
    End Sub

    ' A clients search on a new search screen shows only the default columns of its results; Run
    ' Search again on the same screen, its criterion changed, lists the new results in columns as
    ' wide as the first run's.
    <Fact>
    Public Sub ASearchRunAgainOnItsScreenShowsItsNewResultsInColumnsAsWideAsBefore()
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, DisplayName, FirstName, LastName, Location) Values ('RS1', 1, 'Ron One', 'Ron', 'One', 'Rerun1'), ('RS2', 1, 'Ria Two', 'Ria', 'Two', 'Rerun2')")
        InDocumentArea(Sub()
                           Dim search As New MiniController
                           search.SetSearch(1, True)
                           search.SearchItem("Location", "Equals", "Rerun1", "Properties")
                           search.DoSearch(False)
                           Dim gui = CType(RSObjectModel.Application.ActiveDocument.Inspector, SearchGUI)
                           Dim grid = gui.SearchResults1.DataGridView1
                           Assert.Equal({"Company", "DisplayName", "JobTitle", "LastUpdate", "Location", "MobileTel", "Username", "WorkTel"},
                                        grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.Name).OrderBy(Function(n) n))
                           Dim widths = Function() grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.Width).ToArray
                           Dim first = widths()
                           Dim again = gui.Controller.ActiveSearch
                           gui.Controller.SearchItems.Cast(Of SearchItem2).Single(Function(i) i.SearchId = again.SearchId).StringValue = "Rerun2"
                           again.ClearResults = True
                           gui.Controller.RunSearch(again)
                           Assert.Equal({"Ria Two"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("DisplayName").Value.ToString))
                           Assert.Equal(first, widths())
                       End Sub)
    End Sub

    ' Sales Calls: Show List with a sector lists only that sector's clients, with a job title only
    ' those whose title holds it; Clear empties the list.
    <Fact>
    Public Sub ShowListListsOnlyTheClientsOfTheSectorOrJobTitleGivenAndClearEmptiesIt()
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, DisplayName, FirstName, LastName, Sector, JobTitle) Values " &
                                    "('SF1', 1, 'Ivy Tee', 'Ivy', 'Tee', 'IT', 'Developer'), ('SF2', 1, 'Ed Eng', 'Ed', 'Eng', 'Engineering', 'Site Manager')")
        InDocumentArea(Sub()
                           Dim menu = CType(RRdata.DisplayForms.ShowForm(GetType(ClientsMenu), "ClientsMenu"), ClientsMenu)
                           CType(menu.TreeView1.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "Sales Calls").Tag, Action)()
                           Dim calls = CType(RSObjectModel.Application.ActiveDocument.Inspector, CallList)
                           Dim grid = CType(calls.TabControl1.TabPages(0).Controls(0), ClientCallList).DataGridView1
                           Dim click = Sub(button As String) Dialogs.Answering(Sub() calls.ToolStrip1.Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = button).PerformClick())
                           Dim listed = Function() grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("ContactId").Value.ToString).ToArray
                           calls.ToolStripComboBox2.Text = "IT"
                           click("Show List")
                           Assert.Equal({"SF1"}, listed())
                           calls.ToolStripComboBox2.Text = ""
                           calls.ToolStripTextBox1.Text = "Manager"
                           click("Show List")
                           Assert.Equal({"SF2"}, listed())
                           click("Clear")
                           Assert.Empty(listed())
                           Dim page = CType(calls.Parent, Crownwood.DotNetMagic.Controls.TabPage)
                           Dialogs.Answering(Sub() Workspace.Controller.CloseTabPage(page))
                           page.Dispose()
                       End Sub)
    End Sub

    ' Tools > Leads Tracker opens the tracker with no lead chosen; its New Lead makes the first lead.
    <Fact>
    Public Sub TheLeadsTrackerFromTheToolsMenuMakesAFirstLead()
        Assert.Equal(0, RRdata.DataServer.SQLQuery("Select LeadId From Leads").Rows.Count)
        InDocumentArea(Sub()
                           Using main As New Form1
                               main.ToolsToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Leads Tracker").PerformClick()
                           End Using
                           Dim tracker = CType(RSObjectModel.Application.ActiveDocument.Inspector, LeadsForm2)
                           tracker.ToolStripButton1.PerformClick()
                           Dim details = CType(GetType(LeadsForm2).GetField("details", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(tracker), LeadDetails)
                           ' Typed box by box: leaving a box writes it to the lead.
                           details.TextBoxCompany.Focus()
                           details.TextBoxCompany.Text = "Acme Widgets"
                           details.TextBoxPosition.Focus()
                           details.TextBoxPosition.Text = "Site Manager"
                           details.Button1.Focus()
                           details.Button1.PerformClick()
                       End Sub)
        Dim lead = RRdata.DataServer.SQLQuery("Select Company, Position, Username1 From Leads").Rows.Cast(Of DataRow).Single()
        Assert.Equal({"Acme Widgets", "Site Manager", "Admin"}, lead.ItemArray.Select(Function(v) v.ToString))
    End Sub
End Class
