' The search builder's call-outcome items (AddSearch): each adds a call-log criterion carrying
' the outcome's status code; Add joins each new criterion with the ticked Default Operator,
' whatever is ticked under Previous Results.
<Collection("Server")>
Public Class SearchTests
    Private ReadOnly server As ServerFixture

    Public Sub New(server As ServerFixture)
        Me.server = server
    End Sub

    <Fact>
    Public Sub EachCallOutcomeItemAddsACallLogCriterionWithItsCode()
        Dialogs.LogIn("Admin", "admin")
        Workspace.Open()
        Dim gui As SearchGUI = Nothing
        Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() gui = CType(RRdata.DisplayForms.ShowForm(GetType(SearchGUI), "Search"), SearchGUI))))
        Dim search As New Search With {.SearchFor = "Candidates", .SearchId = "S1"}
        Using form As New AddSearch(search)
            form.Show()
            Dim items = {form.Outcome1ToolStripMenuItem, form.Outcome2ToolStripMenuItem, form.Outcome3ToolStripMenuItem, form.Outcome4ToolStripMenuItem,
                         form.Outcome5ToolStripMenuItem, form.Outcome6ToolStripMenuItem, form.Outcome7ToolStripMenuItem, form.Outcome8ToolStripMenuItem}
            Dim codes = {0, 1, 3, 5, 7, 8, 9, 11}
            For i = 0 To items.Length - 1
                items(i).PerformClick()
                Dim added As SearchItem2 = gui.Controller.SearchItems(gui.Controller.SearchItems.Count - 1)
                Assert.Equal("CallLogs", added.SearchType)
                Assert.Equal(codes(i).ToString(), added.HitsCount)
                Assert.Equal(items(i).Text, added.StringValue)
            Next
            Assert.Equal("Do not call", form.Outcome8ToolStripMenuItem.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AddJoinsWithTheTickedDefaultOperator()
        Dialogs.LogIn("Admin", "admin")
        Workspace.Open()
        Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() RRdata.DisplayForms.ShowForm(GetType(SearchGUI), "Search"))))
        Using form As New AddSearch(New Search With {.SearchFor = "Candidates", .SearchId = "S2"})
            form.Show()
            form.RadioButton4.Checked = True
            form.RadioButton3.Checked = True
            form.Outcome1ToolStripMenuItem.PerformClick()
            form.Outcome2ToolStripMenuItem.PerformClick()
            Assert.Equal("CallLogs1 AND CallLogs2", form.RichTextBox1.Text)
        End Using
    End Sub

    ' The Delete key on a criterion drops it from the search string, and the next one added does
    ' not bring it back (the grid's UserDeletedRow, raised through GridDeleteKey).
    <Fact>
    Public Sub TheDeleteKeyRemovesACriterion()
        Dialogs.LogIn("Admin", "admin")
        Workspace.Open()
        Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() RRdata.DisplayForms.ShowForm(GetType(SearchGUI), "Search"))))
        Using form As New AddSearch(New Search With {.SearchFor = "Candidates", .SearchId = "S3"})
            form.Show()
            form.Outcome1ToolStripMenuItem.PerformClick()
            form.Outcome2ToolStripMenuItem.PerformClick()
            form.DataGridView1.ClearSelection()
            form.DataGridView1.Rows(0).Selected = True
            Assert.True(New GridDeleteKey().PreFilterMessage(Message.Create(form.DataGridView1.Handle, &H100, New IntPtr(Keys.Delete), IntPtr.Zero)))
            form.Outcome3ToolStripMenuItem.PerformClick()
            Assert.Equal("CallLogs2 OR CallLogs3", form.RichTextBox1.Text)
        End Using
    End Sub

    ' Candidate Accepted on three selected results marks those three, though the results sort by
    ' the mark (SearchResults2.ExportFilesAndApplications).
    <Fact>
    Public Sub AcceptedMarksEachSelectedResult()
        Dialogs.LogIn("Admin", "admin")
        Workspace.Open()
        RRdata.DataSave.SQLNonQuery("INSERT INTO Contacts (ContactId, Descriptor, FirstName, LastName, DisplayName, Location) VALUES " &
                                    String.Join(", ", Enumerable.Range(1, 5).Select(Function(i) $"('AC-{i}', 2, 'Al', 'No{i}', 'Al No{i}', 'Acceptville')")))
        Dim results = ResultsIn(2, "Acceptville")
        results.DataGridView1.ClearSelection()
        For i = 1 To 3
            results.DataGridView1.Rows(i).Selected = True
        Next
        Dim chosen = results.DataGridView1.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) results.BindingSource1(r.Index)("ContactId").ToString()).OrderBy(Function(id) id).ToList()
        results.CandidateAcceptedToolStripMenuItem.PerformClick()
        Assert.Equal(chosen, results.BindingSource1.Cast(Of DataRowView).Where(Function(v) True.Equals(v("Check1"))).Select(Function(v) v("ContactId").ToString()).OrderBy(Function(id) id))
    End Sub

    ' Outlook Mailer hands the selected contacts to the E-Mailer as its recipients (SearchResults2.ListsAndFilters).
    <Fact>
    Public Sub OutlookMailerGivesTheEMailerTheSelectedContacts()
        Dialogs.LogIn("Admin", "admin")
        Workspace.Open()
        RRdata.DataSave.SQLNonQuery("INSERT INTO Contacts (ContactId, Descriptor, FirstName, LastName, DisplayName, Email, Location) VALUES " &
                                    "('OM-1', 2, 'Ola', 'Mo', 'Ola Mo', 'ola@example.com', 'Mailerton'), ('OM-2', 2, 'Pip', 'Ng', 'Pip Ng', 'pip@example.com', 'Mailerton')")
        Dim search As New MiniController
        search.SetSearch(0, True)
        search.SearchItem("Location", "Equals", "Mailerton", "Properties")
        Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() search.DoSearch(False))))
        Dim gui = CType(RSObjectModel.Application.ActiveDocument.Inspector, SearchGUI)
        gui.SearchResults1.SelectAll()
        Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() gui.BarButtonItem3.PerformClick())))
        Dim mailer = CType(RSObjectModel.Application.ActiveDocument.Inspector, Emailer3)
        Assert.Equal({"ola@example.com", "pip@example.com"}, mailer.RecipObj.RecipientsList.Select(Function(r) r.EmailAddr).OrderBy(Function(a) a))
    End Sub

    ' Delete on two selected recipients asks once and, on Yes, removes those two only (Emailer3's
    ' UserDeletingRow, raised through GridDeleteKey).
    <Fact>
    Public Sub TheDeleteKeyAsksOnceForTheSelectedRecipients()
        Dialogs.LogIn("Admin", "admin")
        Workspace.Open()
        Dim mailer As Emailer3 = Nothing
        Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() mailer = CType(RRdata.DisplayForms.ShowForm(GetType(Emailer3), "E-Mailer"), Emailer3))))
        For Each name In {"ann", "ben", "cat"}
            mailer.AddRecipient(name, name, "", "", name & "@example.com")
        Next
        mailer.DataGridView1.ClearSelection()
        mailer.DataGridView1.Rows(0).Selected = True
        mailer.DataGridView1.Rows(1).Selected = True
        Assert.Equal({"Are you sure you want to remove the selected recipients?"},
                     Dialogs.Answering(Sub() Call New GridDeleteKey().PreFilterMessage(Message.Create(mailer.DataGridView1.Handle, &H100, New IntPtr(Keys.Delete), IntPtr.Zero))))
        Assert.Equal({"cat@example.com"}, mailer.RecipObj.RecipientsList.Select(Function(r) r.EmailAddr))
    End Sub

    ' A postcode radius search (the search editor's Proximity item, on the outward code) from ZZ1 lists the candidate whose
    ' postcode, looked up as a contact's save does (GetLatLong), lies within the miles, and not one with no postcode (0 / 0).
    <Fact>
    Public Sub APostcodeRadiusSearchListsTheRecordsWithinTheMiles()
        Dialogs.LogIn("Admin", "admin")
        Workspace.Open()
        Dim geo As GeoData = New GetLatLong().GetGeoValues("ZZ1 2AB")
        RRdata.DataSave.SQLNonQuery($"INSERT INTO Contacts (ContactId, Descriptor, DisplayName, Postcode, GridEast, GridNorth) VALUES " &
                                    $"('PX-1', 2, 'Pat Near', 'ZZ1 2AB', {geo.GridEast}, {geo.GridNorth}), ('PX-2', 2, 'Pat None', '', 0, 0)")
        Dim search As New MiniController
        search.SetSearch(2, True)
        search.SearchItem("Proximity", "10", "ZZ1", "Proximity")
        Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() search.DoSearch(False))))
        Dim results = CType(RSObjectModel.Application.ActiveDocument.Inspector, SearchGUI).SearchResults1
        Assert.Equal({"PX-1"}, results.BindingSource1.Cast(Of DataRowView).Select(Function(v) v("ContactId").ToString()))
    End Sub

    ' With the seven-day mail check on, a contact never mailed is shown and painted without a date
    ' being written into its row (SearchResults2's CellFormatting and RowPostPaint).
    <Fact>
    Public Sub TheSevenDayCheckLeavesANeverMailedContactsDateEmpty()
        Dialogs.LogIn("Admin", "admin")
        Workspace.Open()
        RRdata.DataSave.SQLNonQuery("INSERT INTO Contacts (ContactId, Descriptor, FirstName, LastName, DisplayName, Email, Location) VALUES ('SD-1', 2, 'Sid', 'Day', 'Sid Day', 'sid@example.com', 'Sevendale')")
        Dim results = ResultsIn(2, "Sevendale")
        results.SevenDayCheck = True
        Dim grid = results.DataGridView1
        Dim shown = grid.Rows.Cast(Of DataGridViewRow).SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)).Select(Function(c) c.FormattedValue).ToList()
        Using shot As New Drawing.Bitmap(grid.Width, grid.Height)
            grid.DrawToBitmap(shot, New Drawing.Rectangle(Drawing.Point.Empty, grid.Size))
        End Using
        Assert.True(results.BindingSource1.Cast(Of DataRowView).Single().Row.IsNull("LastMailShot"))
    End Sub

    ' Bulk Log, To Clipboard and Export to Word on the selected contacts log the subject or the
    ' mailing text as typed, quotes and all (SearchResults2.BulkLogs, ExportToClipboard and
    ' MailListFinish).
    <Fact>
    Public Sub BulkLogAndExportsLogTheTextAsTyped()
        Dialogs.LogIn("Admin", "admin")
        Workspace.Open()
        RRdata.DataSave.SQLNonQuery("INSERT INTO Contacts (ContactId, Descriptor, FirstName, LastName, DisplayName, Location) VALUES ('BL-1', 2, 'Bea', 'Log', 'Bea Log', 'Logdale')")
        Dim results = ResultsIn(2, "Logdale")
        results.SelectAll()
        Dim seen As New List(Of String)
        Dialogs.Handling(Sub(f)
                             If Dialogs.MessageText(f) IsNot Nothing Then
                                 seen.Add(Dialogs.MessageText(f))
                                 f.Close()
                             ElseIf TypeOf f Is LogItemBasic AndAlso CType(f, LogItemBasic).TextBox1.Text = "" Then
                                 CType(f, LogItemBasic).TextBox1.Text = "Sent Bea's CV"
                                 CType(f, LogItemBasic).Button1.PerformClick()
                             End If
                         End Sub, Sub() results.BulkLogs())
        Assert.Equal({"Bulk logs created"}, seen)
        Assert.Equal({"Selected data copied to Clipboard - please Paste"}, Dialogs.Answering(Sub() results.ExportToClipboard("Mailing 'Spring'")))
        FindAndAdminTests.Confirming(Sub() results.ExportToWord("Jo's list"), IO.Path.Combine(server.Folder, "logdale.csv"))
        Assert.Equal({"Jo's list", "Mailing 'Spring'", "Sent Bea's CV"}, RRdata.DataServer.SQLQuery("SELECT Subject FROM LogItems WHERE ItemId = 'BL-1' ORDER BY Subject").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
    End Sub

    ' Export to XML of a client search writes each client's attachments, those whose Id is the
    ' client's (SearchResults2.ExportToXML).
    <Fact>
    Public Sub AnXMLExportOfClientsHoldsTheirAttachments()
        Dialogs.LogIn("Admin", "admin")
        Workspace.Open()
        RRdata.DataSave.SQLNonQuery("INSERT INTO Contacts (ContactId, Descriptor, FirstName, LastName, DisplayName, Location) VALUES ('XC-1', 1, 'Xia', 'Cole', 'Xia Cole', 'Exportby')")
        RRdata.DataSave.SQLNonQuery("INSERT INTO Attachments (AttachmentId, Id, Type, AttachmentType, Ref) VALUES ('XA-1', 'XC-1', 0, 2, 'CVs\xia.txt')")
        Dim results = ResultsIn(1, "Exportby")
        Dim saved As String = IO.Path.Combine(server.Folder, "clients.xml")
        Assert.Empty(FindAndAdminTests.Confirming(Sub() results.ExportToXML(""), saved))
        Assert.Contains("<AttachmentId>XA-1</AttachmentId>", IO.File.ReadAllText(saved))
        Dialogs.Answering(Sub() Workspace.CloseActive())
    End Sub

    ' Results saved to a vacancy while the file server takes no file are not attached to it, and
    ' the user is told (SearchResults2.SaveVacancyToNewFile and SaveSearchList).
    <Fact>
    Public Sub ResultsTheFileServerDoesNotTakeAreNotAttachedToTheVacancy()
        Dialogs.LogIn("Admin", "admin")
        Workspace.Open()
        RRdata.DataSave.SQLNonQuery("INSERT INTO Contacts (ContactId, Descriptor, FirstName, LastName, DisplayName, Location) VALUES ('SV-1', 2, 'Sal', 'Vane', 'Sal Vane', 'Savesby')")
        Dim results = ResultsIn(2, "Savesby")
        CType(RSObjectModel.Application.ActiveDocument.Inspector, SearchGUI).Controller.CurrentVacancy = "SV-V"
        Dim files = RRdata.DataFiles
        Assert.Equal({"Cannot save results to server"}, Dialogs.Answering(Sub()
                                                                            RRdata.DataFiles = Nothing
                                                                            results.Save(2)
                                                                            RRdata.DataFiles = files
                                                                        End Sub))
        Assert.Empty(RRdata.DataServer.SQLQuery("SELECT * FROM Attachments WHERE Id = 'SV-V'").Rows)
        Dialogs.Answering(Sub() Workspace.CloseActive())
    End Sub

    ' The CV search assistant quotes each term as typed: a term holding the letters NOT stays whole
    ' (SearchAssistant's Search).
    <Fact>
    Public Sub TheSearchAssistantKeepsATermThatHoldsNOT()
        Dialogs.LogIn("Admin", "admin")
        Workspace.Open()
        Dim form As WDSSearch2 = Nothing
        Dialogs.Answering(Sub() Workspace.InLoop(Sub() form = CType(RRdata.DisplayForms.ShowForm(GetType(WDSSearch2), "CV Search"), WDSSearch2)))
        Dim assist = CType(GetType(WDSSearch2).GetField("SearchAssist", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form), SearchAssistant)
        Dim control = CType(GetType(WDSSearch2).GetField("CVSControl", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form), SearchControl)
        If assist.DataGridView1.Rows.Count = 0 Then control.TabWidth = 800
        Dim queries As New List(Of String)
        AddHandler control.OnAssistedSearch, Sub(q) queries.Add(q)
        assist.DataGridView1.Rows(0).Cells(2).Value = "Java"
        assist.DataGridView1.Rows(1).Cells(1).Value = "AND"
        assist.DataGridView1.Rows(1).Cells(2).Value = "NOTTINGHAM"
        Dialogs.Answering(Sub() assist.Button2.PerformClick())
        Assert.Equal({"(""Java"") AND (""NOTTINGHAM"")"}, queries)
    End Sub

    ' The results of a search on Location for clients (1) or candidates (2), run as the search
    ' editor runs it.
    Private Function ResultsIn(itemType As Integer, location As String) As SearchResults2
        Dim search As New MiniController
        search.SetSearch(itemType, True)
        search.SearchItem("Location", "Equals", location, "Properties")
        Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() search.DoSearch(False))))
        Return CType(RSObjectModel.Application.ActiveDocument.Inspector, SearchGUI).SearchResults1
    End Function
End Class
