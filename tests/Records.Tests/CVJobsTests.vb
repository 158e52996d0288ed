' Drives the CV screens against the shared data server: each test writes a CV or attachment file,
' pushes it through a screen's handler (often a private one reached by reflection or
' Workspace.Raise), then checks the message texts Workspace.Answering collects and the rows or
' files read back through Workspace.Stored and RRdata.DataFiles. The constructor points
' RRdata.sNewCVs at a NewCVs folder under the fixture's folder, so every candidate made here
' starts from that folder. Parser must rewrite the parser's Services row before CreateCandidate
' runs, because AddCV2 reads that row while it loads. CreateCandidate leaves a candidate window
' open, which later steps close through Workspace.CloseActive.
Imports System.IO
Imports System.Reflection

' The CV jobs from the program's start: a CV in the new-CVs folder made into a candidate (Add CVs,
' Create Candidate), a file attached to a contact and opened again, and a CV changed in the CV
' Composer; results read back from
' the data server.
<Collection("Server")>
Public Class CVJobsTests
    ''' <summary>
    ''' The fixture's folder, used for files that come from outside NewCVs, such as a dropped CV or
    ''' an attachment.
    ''' </summary>
    Private ReadOnly folder As String

    Public Sub New(server As ServerFixture)
        Workspace.Ready()
        folder = server.Folder
        ' Ends with a directory separator, so the value is a folder prefix rather than a file
        ' name; CVs written here are the ones Add CVs works on.
        RRdata.sNewCVs = Path.Combine(server.Folder, "NewCVs") & Path.DirectorySeparatorChar
        ' CreateDirectory does nothing if the folder already exists, so each test's constructor
        ' can run it again.
        Directory.CreateDirectory(RRdata.sNewCVs)
    End Sub

    ' The CV parsing service's Services row (type 22), its subscription ended on the date given.
    Private Shared Sub Parser(expiry As Date)
        ' Deleting first leaves a single type 22 row, so the ExpiryDate inserted next is the only
        ' one the screen can read.
        RRdata.DataSave.SQLNonQuery("Delete From Services Where ServiceType = 22")
        ' The expiry is written as midnight of the given day; callers pass yesterday, so the
        ' subscription has ended by the time the screen loads.
        RRdata.DataSave.SQLNonQuery($"Insert Into Services (ServiceId, ServiceName, ServiceType, ConnectionString, LogonName, ExpiryDate) Values ('CV1', 'CV parser', 22, 'local', 'cvuser', '{expiry:yyyy-MM-ddT00:00:00}')")
    End Sub

    ' A CV in the new-CVs folder, made into a candidate as Add CVs' Create Candidate does once the
    ' file is picked; returns the texts of the message boxes shown.
    Private Shared Function CreateCandidate(name As String, lines As String) As (File As String, Seen As List(Of String))
        ' The file goes straight into NewCVs, where the constructor pointed RRdata.sNewCVs.
        Dim cv = Path.Combine(RRdata.sNewCVs, name)
        File.WriteAllText(cv, lines)
        ' a new screen each time: it reads the parser's row as it loads
        Using screen As New AddCV2
            ' Shown first so the screen's load, and its read of the Services row, is done before
            ' Create Candidate runs.
            screen.Show()
            ' OnCreateCandidate is private, so it is found by reflection and invoked with the CV's
            ' path; the tuple pairs that path with the message texts collected while it ran.
            Return (cv, Workspace.Answering(Sub() GetType(AddCV2).GetMethod("OnCreateCandidate", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(screen, {cv})))
        End Using
    End Function

    ''' <summary>
    ''' With the parser's subscription ended, a CV still opens a candidate window, but no stored
    ''' contact carries the CV's email and the display name stays blank; the CV's text shows in the
    ''' CV summary instead.
    ''' </summary>
    <Fact>
    Public Sub AnExpiredParserLeavesTheCVToANewUnnamedCandidate()
        Parser(Date.Today.AddDays(-1))
        Dim made = CreateCandidate("quentin_quill.txt", "Quentin Quill" & vbLf & "quentin.quill@example.com")
        Assert.Contains("Daxtra CV parsing service has expired", made.Seen)
        ' No Contacts row on the server has the email from the CV's second line.
        Assert.Empty(Workspace.Stored("Contacts", "Email = 'quentin.quill@example.com'"))
        Dim window = Workspace.Active(Of Contact2)()
        ' The in-memory contact row is found by the window's Id; its DisplayName is empty rather
        ' than the name on the CV's first line.
        Assert.Equal("", window.DataSource.ContactsTable.Rows.Find(window.Id)("DisplayName").ToString)
        Assert.Contains("Quentin Quill", window.CVSummary.RichTextBox1.Text)
        ' Closing the new candidate brings up a prompt, answered Yes, so the window does not stay
        ' open for the next test.
        Workspace.Answering(Sub() Workspace.CloseActive(), DialogResult.Yes)
    End Sub

    ''' <summary>
    ''' A folder already named like the CV occupies the place under CVDatabase's month-and-year
    ''' folder where the file would be copied, so the CV must remain in NewCVs and the
    ''' transferred-to-database message must not appear.
    ''' </summary>
    <Fact>
    Public Sub ACVOfAnotherTypeTheFileServerRefusesStaysInNewCVs()
        ' a folder of the CV's name where the file server would put it
        RRdata.DataFiles.SaveStringToFile("", $"CVDatabase\{Date.Today:MMyyyy}\lena_lost.ppt\taken")
        Dim made = CreateCandidate("lena_lost.ppt", "Lena Lost")
        Assert.True(File.Exists(made.File))
        Assert.DoesNotContain("Cannot create candidate from CV from this file type - file transfered to CV database", made.Seen)
    End Sub

    ' A CV dropped on the CVs explorer while the file server takes no file is reported.
    <Fact>
    Public Sub ACVDroppedOnTheCVsListThatTheFileServerDoesNotTakeIsReported()
        ' Written in the fixture folder, outside NewCVs, as a file dragged in from elsewhere.
        Dim cv = Path.Combine(folder, "dan_dropped.txt")
        File.WriteAllText(cv, "Dan Dropped")
        ' The current file store is kept so it can be put back after the drop.
        Dim files = RRdata.DataFiles
        Using list As New CVsGrid
            list.Show()
            ' Inside Answering the file store is set to Nothing, so the drop handler has nowhere
            ' to send the file, and is then restored; the texts collected must include the
            ' transfer error naming the file.
            Assert.Contains("Error transfering dan_dropped.txt to database", Workspace.Answering(Sub()
                                                                                                  RRdata.DataFiles = Nothing
                                                                                                  ' The drag carries the path as a FileDrop list, with
                                                                                                  ' Copy as both the allowed and the chosen effect.
                                                                                                  Workspace.Raise(list, "DataGridView1_DragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, {cv}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
                                                                                                  RRdata.DataFiles = files
                                                                                              End Sub))
        End Using
    End Sub

    ''' <summary>
    ''' A CV made into a candidate while the parser has ended is still found by a word in its text:
    ''' the quick search returns exactly one row, named by its file, with the file-name column
    ''' visible.
    ''' </summary>
    <Fact>
    Public Sub ACVInTheDatabaseIsFoundByItsText()
        Parser(Date.Today.AddDays(-1))
        CreateCandidate("sid_searcher.txt", "Sid Searcher" & vbLf & "Crane driver, Xylophonist")
        ' Closes the candidate window CreateCandidate left open.
        Workspace.Answering(Sub() Workspace.CloseActive())
        Dim search = CType(RRdata.DisplayForms.ShowForm(GetType(WDSSearch2), "CV Search"), WDSSearch2)
        ' The search form just shown is the active document, and its DataObject is the
        ' SearchControl that runs the query.
        Dim control = CType(RSObjectModel.Application.ActiveDocument.DataObject, SearchControl)
        ' Lower case while the CV has the word capitalised, so the match must ignore case.
        control.SearchString = "xylophonist"
        Assert.Empty(Workspace.Answering(AddressOf control.QuickSearch))
        ' Results is a private field of the search form, read by reflection to reach its grid.
        Dim results = CType(GetType(WDSSearch2).GetField("Results", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(search), CVResults)
        Dim row = Assert.Single(results.DataGridView1.Rows.Cast(Of DataGridViewRow))
        Assert.Equal("sid_searcher.txt", row.Cells("SYSTEM.FILENAME").Value)
        Assert.True(results.DataGridView1.Columns("SYSTEM.FILENAME").Visible)
        Assert.True(Workspace.CloseActive())
    End Sub

    <Fact>
    Public Sub AFileAttachedToAContactOpensAgainFromItsAttachments()
        ' Descriptor 2, the value the candidates inserted elsewhere in these tests carry.
        Dim window = Workspace.NewContact(2, "Rita", "Reference")
        Dim letter = Path.Combine(folder, "rita_reference.txt")
        File.WriteAllText(letter, "Reference for Rita")
        Dim attachments = CType(window.TabControl1.TabPages.Item("Attachments").Control, C3Attachment)
        ' Other File's click, once the file is picked in its dialog (a text file is attached as type 2)
        window.TabControl1.TabPages.Item("Attachments").Selected = True
        ' SaveAttachment is private; invoked with the file's path and type 2, it must raise no
        ' message.
        Assert.Empty(Workspace.Answering(Sub() GetType(C3Attachment).GetMethod("SaveAttachment", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(attachments, {letter, 2})))
        ' The window is closed before the server is queried, and the attachment row is expected
        ' there afterwards.
        Assert.True(Workspace.CloseActive())
        ' The Ref is a path inside the file store: Vacancies\Files, the contact's Id, then the
        ' file's name.
        Dim ref = $"Vacancies\Files\{window.Id}\rita_reference.txt"
        Assert.Single(Workspace.Stored("Attachments", $"Id = '{window.Id}' And Ref = '{ref}'"))

        RRdata.DisplayForms.ShowForm(GetType(Contact2), "Rita Reference", window.Id, 2)
        Dim again = Workspace.Active(Of Contact2)()
        again.TabControl1.TabPages.Item("Attachments").Selected = True
        Dim list = CType(again.TabControl1.TabPages.Item("Attachments").Control, C3Attachment)
        ' Picks the grid row whose bound Ref equals the stored path; Single fails if the grid
        ' lists it twice or not at all.
        list.DataGridView1.Rows.Cast(Of DataGridViewRow).Single(Function(r) CType(r.DataBoundItem, DataRowView)("Ref").ToString = ref).Selected = True
        Workspace.Raise(list, "ToolStripButton2_Click")
        ' The open button leaves the opened file's path in the Internet tab's address combo, so
        ' that text is read back as a file path.
        Dim shown = Workspace.Part(Of ComboBox)(again.TabControl1.TabPages.Item("Internet").Control, "ComboBox1").Text
        Assert.Equal("Reference for Rita", File.ReadAllText(shown))
        Assert.True(Workspace.CloseActive())
    End Sub
    ''' <summary>
    ''' Text added in the CV Composer reaches the attachment's file in the file store once the save
    ''' question on closing is answered.
    ''' </summary>
    <Fact>
    Public Sub ACVChangedInTheCVComposerIsSavedToItsFile()
        Dim window = Workspace.NewContact(2, "Cora", "Composer")
        Dim cv = Path.Combine(folder, "cora_composer.txt")
        File.WriteAllText(cv, "Cora Composer")
        window.TabControl1.TabPages.Item("Attachments").Selected = True
        Dim attachments = CType(window.TabControl1.TabPages.Item("Attachments").Control, C3Attachment)
        Workspace.Answering(Sub() GetType(C3Attachment).GetMethod("SaveAttachment", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(attachments, {cv, 2}))
        ' Row 0 is the attachment just saved, the only one the new contact has.
        attachments.DataGridView1.Rows(0).Selected = True
        Workspace.Raise(attachments, "ToolStripButton5_Click")
        Dim composer = Workspace.Active(Of CVComposer)()
        ' With nothing selected the text goes in at the caret, at the start of the CV, giving the
        ' new words followed by the original text.
        composer.RichEditControl1.SelectedText = "Welder, "
        ' The texts collected while the composer closes must be that save question and nothing
        ' else.
        Assert.Equal({"Do you want to save changes to the CV ?"}, Workspace.Answering(Sub() Assert.True(Workspace.CloseActive())))
        Assert.Equal("Welder, Cora Composer", RRdata.DataFiles.GetFileAsString($"Vacancies\Files\{window.Id}\cora_composer.txt"))
        ' Closes the contact window still open behind the composer.
        Workspace.Answering(Sub() Workspace.CloseActive())
    End Sub

    ''' <summary>
    ''' A candidate made from a CV, then named and saved, has its type 2 attachment moved by Move
    ''' Assigned CVs from CVDatabase to candidatescvs under the same month-and-year folder: the Ref
    ''' is rewritten and the file exists only at the new place.
    ''' </summary>
    <Fact>
    Public Sub MovingAssignedCVsTakesThemOutOfTheCVDatabaseFolder()
        Parser(Date.Today.AddDays(-1))
        CreateCandidate("mia_mover.txt", "Mia Mover" & vbLf & "mia.mover@example.com")
        Dim window = Workspace.Active(Of Contact2)()
        ' The names are set on the in-memory row because the ended parser left them blank.
        With window.DataSource.ContactsTable.Rows.Find(window.Id)
            .Item("FirstName") = "Mia"
            .Item("LastName") = "Mover"
            .Item("DisplayName") = "Mia Mover"
        End With
        ' With a name set, closing must raise no message.
        Assert.Empty(Workspace.Answering(Sub() Workspace.CloseActive()))
        Dim seen = Workspace.Answering(Sub() Workspace.Raise(Workspace.Main, "MoveAssignedCVsToolStripMenuItem_Click"))
        ' The confirm question comes first, then the closing message.
        Assert.Equal({"Are you sure you want to move the assigned CVs to an alternative folder ?", "ok"}, seen)
        Dim moved = $"candidatescvs\{Date.Today:MMyyyy}\mia_mover.txt"
        ' Single requires the contact to keep exactly one type 2 attachment, its Ref now the moved
        ' path.
        Assert.Equal(moved, Workspace.Stored("Attachments", $"Id = '{window.Id}' And AttachmentType = 2").Single()("Ref"))
        Assert.True(RRdata.DataFiles.FileExists(moved))
        Assert.False(RRdata.DataFiles.FileExists($"CVDatabase\{Date.Today:MMyyyy}\mia_mover.txt"))
    End Sub

    ''' <summary>
    ''' A shortlisted candidate is listed as Send CV in CVs Pending; the reject button marks the
    ''' shortlist row rejected, logs it, and takes the row out of the list.
    ''' </summary>
    <Fact>
    Public Sub APendingCVIsListedUntilItIsRejected()
        Dim candidate = Workspace.NewContact(2, "Pete", "Pending")
        Workspace.CloseActive()
        Dim job = Workspace.NewVacancy("Pending Plc", "Painter")
        Workspace.Shortlist(Workspace.OpenVacancy("Pending Plc"), candidate.Id, "Pete Pending")
        Workspace.CloseActive()
        Dim pending As PendingCvs2 = Nothing
        ' pending is assigned inside the lambda so the form can be used once Answering returns;
        ' opening it must raise no message.
        Assert.Empty(Workspace.Answering(Sub() pending = CType(RRdata.DisplayForms.ShowForm(GetType(PendingCvs2), "CVs Pending"), PendingCvs2)))
        Assert.True(pending.DataGridView1.Columns("Action").Visible)
        ' Found by ContactId, since the shared server may list candidates from other tests.
        Dim item = pending.BindingSource1.Cast(Of DataRowView).Single(Function(r) r("ContactId").ToString = candidate.Id)
        Assert.Equal("Send CV", item("Action"))
        Assert.Equal("Harry Pending Plc", item("ClientName"))
        ' Selection is cleared first so only this candidate's row is acted on.
        pending.DataGridView1.ClearSelection()
        ' The binding source's index gives the grid row, as the grid shows the source in its
        ' order.
        pending.DataGridView1.Rows(pending.BindingSource1.IndexOf(item)).Selected = True
        Workspace.Raise(pending, "ToolStripButton3_Click")
        ' Single relies on the new vacancy having just this one shortlist row.
        Assert.True(CBool(Workspace.Stored("CandidatesList2", $"JobNumber = '{job}'").Single()("Rejected")))
        Assert.Contains("Pete Pending Rejected for Painter at Pending Plc", Workspace.Stored("LogItems", $"ItemId = '{candidate.Id}'").Select(Function(r) r("Subject").ToString))
        ' After rejecting, the candidate's row is gone from the list's source.
        Assert.DoesNotContain(pending.BindingSource1.Cast(Of DataRowView), Function(r) r("ContactId").ToString = candidate.Id)
    End Sub
    ''' <summary>
    ''' Add CVs' send button puts the files from NewCVs into CVDatabase's month-and-year folder and
    ''' empties NewCVs.
    ''' </summary>
    <Fact>
    Public Sub CVsSentToTheDatabaseLeaveTheNewCVsFolder()
        File.WriteAllText(Path.Combine(RRdata.sNewCVs, "sid_sender.txt"), "Sid Sender")
        Using screen As New AddCV2
            screen.Show()
            Assert.Equal({"CVs Added to Database"}, Workspace.Answering(Sub() Workspace.Raise(screen, "ToolStripButton2_Click")))
        End Using
        Assert.Empty(Directory.GetFiles(RRdata.sNewCVs))
        ' The text read back from the file store shows the content arrived unchanged.
        Assert.Equal("Sid Sender", RRdata.DataFiles.GetFileAsString($"CVDatabase\{Date.Today:MMyyyy}\sid_sender.txt"))
    End Sub
    ''' <summary>
    ''' The CV Sent button records the day picked in its date dialog on the shortlist row and logs
    ''' the sending.
    ''' </summary>
    <Fact>
    Public Sub ACVSentToTheClientIsMarkedOnTheShortlist()
        Dim candidate = Workspace.NewContact(2, "Sue", "Sent")
        Workspace.CloseActive()
        Dim job = Workspace.NewVacancy("Sending Co", "Sorter")
        Dim list = Workspace.Shortlist(Workspace.OpenVacancy("Sending Co"), candidate.Id, "Sue Sent")
        list.DataGridView1.Rows(0).Selected = True
        ' Two days back, so a stored value that fell back to today would fail the date check.
        Dim day = Date.Today.AddDays(-2)
        ' the CV Sent button asks for the day in its date dialog
        Workspace.Filling(Of DateSelector)(Sub(f) Workspace.Raise(f, "MonthCalendar1_DateSelected", New DateRangeEventArgs(day, day)), Sub() Workspace.Raise(list, "Button2_Click"))
        Assert.True(Workspace.CloseActive())
        Dim row = Workspace.Stored("CandidatesList2", $"JobNumber = '{job}'").Single()
        Assert.True(CBool(row("CVSent")))
        ' Only the date part is compared, as the stored value may carry a time.
        Assert.Equal(day, CDate(row("DateCVSent")).Date)
        Assert.Contains("CV Sent to Harry Sending Co at Sending Co", Workspace.Stored("LogItems", $"ItemId = '{candidate.Id}'").Select(Function(r) r("Subject").ToString))
    End Sub
End Class
