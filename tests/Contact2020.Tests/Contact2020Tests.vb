' The Contact2020 window's jobs: a contact opened from the contacts list shows in a tab, the side
' menu's items show their panels, Change to Candidate and Delete change the record, and the Save
' item and closing the tab save it.
<Collection("Server")>
Public Class Contact2020Tests
    Private ReadOnly server As ServerFixture

    Public Sub New(server As ServerFixture)
        Me.server = server
        ' xUnit builds a new instance for each test, so this runs before every test.
        Desk.Open()
    End Sub

    ''' <summary>
    ''' Side menu items are found by name with the element number appended: 10 gives
    ''' AccordionControlElement10, the Delete item in these tests.
    ''' </summary>
    Private Shared Sub Click(form As Global.Contact2020.Form1, element As Integer)
        CType(Desk.Part(form, "AccordionControlElement" & element), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub AContactOpenedFromTheListShowsInATab()
        ' The second argument is the descriptor: in these tests 0 shows as Applicant, 1 as Client
        ' and 2 as Candidate.
        Desk.AddContact("W1", 2, "Wendy Window")
        Dim form = Desk.OpenContact("W1", "Wendy Window")
        Assert.True(form.Visible)
        Assert.IsType(Of Crownwood.DotNetMagic.Controls.TabPage)(form.Parent)
        Assert.Equal("Candidate", Desk.Part(form, "LabelControl1").Text)
        Assert.Equal("Wendy Window", Desk.Part(Desk.Part(form, "SidePanel3"), "TextBox1").Text)
        ' Desk.Pane gives the names of the controls in a pane, first one first; a newly opened
        ' contact starts with these two.
        Assert.Equal({"LogPanel"}, Desk.Pane(form, 1))
        Assert.Equal({"ContactNotes"}, Desk.Pane(form, 2))

        Desk.OpenContact("W1", "Wendy Window")
        Assert.Single(RSObjectModel.Application.Documents.Cast(Of RSObjectModel.Document), Function(d) CStr(d.Id) = "W1")
    End Sub

    <Fact>
    Public Sub EachSideMenuItemShowsItsPanelWithTheContactsData()
        Desk.AddContact("P1", 2, "Pat Panels")
        ' A log item and an interview for the contact give the log panel and the interviews panel
        ' rows to show.
        RRdata.DataSave.SQLNonQuery("Insert Into LogItems (LogItemId, ItemId, LogDate, Subject, Type, ShortUser, Icon, HasLogData, UserId) Values ('PL1', 'P1', '2024-02-01', 'Rang Pat', 0, 'Admin', 0, 0, 'U1')")
        RRdata.DataSave.SQLNonQuery("Insert Into Interviews (InterviewId, CandidateId, CandidateName, Company, Job, InterviewDate, RegDate, InterviewNo) Values ('PI1', 'P1', 'Pat Panels', 'Beta', 'Tester', '2024-03-01', '2024-02-20', 1)")
        Dim form = Desk.OpenContact("P1", "Pat Panels")
        Assert.Contains("Rang Pat", Desk.GridTexts(Desk.Part(form, "LogPanel")))
        Assert.Contains("Note on Pat Panels", Desk.Part(form, "ContactNotes").Controls.Find("RichTextBox1", True).Single().Text)

        ' Each entry is (side menu element, pane, panel expected first in that pane); elements 4
        ' and 2 appear twice because one click fills both panes, and the last two entries bring
        ' back the opening panels.
        Dim panels = {(5, 1, "InterviewsTab"), (8, 1, "GDPRTab"), (12, 2, "C3Attachment"), (4, 1, "C2Summary"), (4, 2, "Skills"),
                      (11, 1, "PDFCV"), (6, 1, "ProfilesTab"), (7, 1, "CandidateVacancies"), (2, 1, "LogPanel"), (2, 2, "ContactNotes")}
        For Each p In panels
            Assert.Empty(Dialogs.Answering(Sub()
                                               Click(form, p.Item1)
                                               ' The second click on the same item must raise no
                                               ' message box and must not add the panel again,
                                               ' which the Distinct count below checks.
                                               Click(form, p.Item1)
                                           End Sub))
            Dim names = Desk.Pane(form, p.Item2)
            Assert.Equal(p.Item3, names(0))
            Assert.Equal(names.Distinct().Count(), names.Count)
        Next
        Assert.Contains("Tester", Desk.GridTexts(Desk.Part(form, "InterviewsTab")))
        ' Element 3 opens a ContactMore form, answered with Cancel; Desk.Answer returns what it
        ' answered.
        Assert.Contains(Desk.Answer(DialogResult.Cancel, Sub() Click(form, 3)), Function(s) s = "ContactMore")
        Assert.Empty(Dialogs.Answering(Sub() Assert.True(Desk.Tabs.CloseTabPage(CType(form.Parent, Crownwood.DotNetMagic.Controls.TabPage)))))
    End Sub

    <Fact>
    Public Sub AClientHasNoCVOrLonglistItems()
        Desk.AddContact("K1", 1, "Ken Client")
        Dim form = Desk.OpenContact("K1", "Ken Client")
        Assert.Equal("Client", Desk.Part(form, "LabelControl1").Text)
        ' For a client, items 4, 6, 7 and 11 (the summary, profiles, vacancies and PDF CV panels
        ' in the list above) are hidden, while 5, the interviews, stays.
        For Each element In {4, 6, 7, 11}
            Assert.False(Desk.Part(form, "AccordionControlElement" & element).Visible)
        Next
        Assert.True(Desk.Part(form, "AccordionControlElement5").Visible)
    End Sub

    <Fact>
    Public Sub AnUnknownContactIsReported()
        Dim form As Global.Contact2020.Form1 = Nothing
        ' An unknown id is reported once and still returns the window, with nothing in its first
        ' pane.
        Assert.Equal({"Contact not found"}, Dialogs.Answering(Sub() form = Desk.OpenContact("nobody", "Nobody")))
        Assert.Empty(Desk.Pane(form, 1))
    End Sub

    <Fact>
    Public Sub ChangeToCandidateTurnsAnApplicantIntoACandidateAndClosesItsTab()
        Desk.AddContact("A1", 0, "Ann Applicant")
        Dim form = Desk.OpenContact("A1", "Ann Applicant")
        Assert.Equal("Applicant", Desk.Part(form, "LabelControl1").Text)
        ' Element 13 is Change to Candidate; for an applicant it rewrites the Contacts row and
        ' closes the window, so Desk.Window finds none.
        Click(form, 13)
        Dim row = Desk.Query("Select Descriptor, Type From Contacts Where ContactId = 'A1'").Rows(0)
        Assert.Equal(2, CInt(row("Descriptor")))
        Assert.Equal("Candidate", row("Type"))
        Assert.Null(Desk.Window("A1"))

        Desk.AddContact("C1", 2, "Cal Candidate")
        form = Desk.OpenContact("C1", "Cal Candidate")
        ' On a contact that is already a candidate the same item leaves the window open and sets
        ' the type to "T".
        Click(form, 13)
        Assert.Same(form, Desk.Window("C1"))
        Assert.Equal("T", Desk.Query("Select Type From Contacts Where ContactId = 'C1'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheContactKeepsACopyAndClosesItsTab()
        Desk.AddContact("D1", 2, "Dan Delete")
        Dim form = Desk.OpenContact("D1", "Dan Delete")
        Dim seen = Desk.Answer(DialogResult.Yes, Sub() Click(form, 10))
        Assert.Contains("MessageBoxForm: Are you sure you want to delete this applicant ?", seen)
        Assert.Equal(0, Desk.Query("Select * From Contacts Where ContactId = 'D1'").Rows.Count)
        ' Delete leaves one journal row of event 17 for the contact and an XML copy named after it
        ' under files\Deleted in the fixture's folder.
        Assert.Equal(1, Desk.Query("Select * From Journal Where EntityId = 'D1' And Event = 17").Rows.Count)
        Assert.True(IO.File.Exists(IO.Path.Combine(server.Folder, "files", "Deleted", "Dan Delete.xml")))
        Assert.Null(Desk.Window("D1"))
    End Sub

    <Fact>
    Public Sub ARefusedDeleteKeepsTheContact()
        Desk.AddContact("N1", 2, "Nat Nodelete")
        Dim form = Desk.OpenContact("N1", "Nat Nodelete")
        Desk.Answer(DialogResult.No, Sub() Click(form, 10))
        Dim user = CType(RSObjectModel.Application.Factory, Factory).GetUserRecord()
        ' The user record's delete right is switched off and restored in Finally, since later
        ' tests share the record.
        user("AllowDelete") = False
        Try
            Assert.Equal({"You do not have permission to delete this item"}, Dialogs.Answering(Sub() Click(form, 10)))
        Finally
            user("AllowDelete") = True
        End Try
        Assert.Equal(1, Desk.Query("Select * From Contacts Where ContactId = 'N1'").Rows.Count)
        Assert.Same(form, Desk.Window("N1"))
    End Sub

    <Fact>
    Public Sub TheSaveItemAndClosingTheTabSaveTheEdits()
        Desk.AddContact("S1", 2, "Sue Save")
        Dim form = Desk.OpenContact("S1", "Sue Save")
        Dim jobTitle = Desk.Part(Desk.Part(form, "SidePanel3"), "TextBox2")
        jobTitle.Text = "Lead Analyst"
        ' Setting Text in code does not push the value through the binding until validation, so
        ' WriteValue copies it into the bound record before the save.
        jobTitle.DataBindings("Text").WriteValue()
        Assert.Equal({"Contact record saved"}, Dialogs.Answering(Sub() Click(form, 15)))
        Assert.Equal("Lead Analyst", Desk.Query("Select JobTitle From Contacts Where ContactId = 'S1'").Rows(0)(0))

        jobTitle.Text = "Head Analyst"
        jobTitle.DataBindings("Text").WriteValue()
        Dim page = CType(form.Parent, Crownwood.DotNetMagic.Controls.TabPage)
        Assert.Empty(Dialogs.Answering(Sub() Assert.True(Desk.Tabs.CloseTabPage(page))))
        Assert.Equal("Head Analyst", Desk.Query("Select JobTitle From Contacts Where ContactId = 'S1'").Rows(0)(0))
        Assert.Null(Desk.Window("S1"))
    End Sub

    <Fact>
    Public Sub AddingOrDeletingACVSummaryKeepsAnotherContactsSummaryAndAFailedUploadAddsNone()
        Desk.AddContact("V1", 2, "Val Vitae")
        ' A CV summary (attachment type 63) belonging to another contact, used to check that
        ' adding and deleting touch only this contact's summary.
        RRdata.DataSave.SQLNonQuery("Insert Into Attachments (AttachmentId, Id, Type, AttachmentType, Ref) Values ('VS2', 'V2', 0, 63, 'CVSummaries\V2.pdf')")
        Dim form = Desk.OpenContact("V1", "Val Vitae")
        Click(form, 11)
        ' another contact's summary among the record's attachments
        Dim data = CType(RSObjectModel.Application.Documents.Cast(Of RSObjectModel.Document).Single(Function(d) d.Inspector Is form).DataObject, BusinessComponent)
        ' Loads the other contact's attachment into the same table, so it sits beside this
        ' contact's rows.
        data.GetAttachments("Id = 'V2'")
        Dim cv = IO.Path.Combine(server.Folder, "Val Vitae.pdf")
        Dim builder As New UglyToad.PdfPig.Writer.PdfDocumentBuilder
        ' PdfPig builds a one-page A4 PDF holding a single line of Helvetica text, written into
        ' the fixture's folder as the CV to upload.
        builder.AddPage(UglyToad.PdfPig.Content.PageSize.A4).AddText("Val Vitae", 12, New UglyToad.PdfPig.Core.PdfPoint(25, 700), builder.AddStandard14Font(UglyToad.PdfPig.Fonts.Standard14Fonts.Standard14Font.Helvetica))
        IO.File.WriteAllBytes(cv, builder.Build())
        ' a summary the file server does not take is not attached
        Dim files = RRdata.DataFiles
        Assert.Equal({"Error transfering CV summary to database"}, Dialogs.Answering(Sub()
                                                                                      ' With DataFiles set to Nothing the transfer fails;
                                                                                      ' the field is restored right after so later steps
                                                                                      ' reach the file server again.
                                                                                      RRdata.DataFiles = Nothing
                                                                                      CType(Desk.Part(form, "PDFCV"), PDFCV).AddPDFToTab(cv, "")
                                                                                      RRdata.DataFiles = files
                                                                                  End Sub))
        Assert.Empty(data.AttachmentsTable.Select("Id = 'V1' AND AttachmentType = 63"))
        CType(Desk.Part(form, "PDFCV"), PDFCV).AddPDFToTab(cv, "")
        ' With the file server back, exactly one summary is added for this contact and the other
        ' contact's row is kept.
        Assert.Single(data.AttachmentsTable.Select("Id = 'V1' AND AttachmentType = 63"))
        Assert.Single(data.AttachmentsTable.Select("AttachmentId = 'VS2'"))
        ' Delete PDF CV File drops this contact's summary alone
        CType(Desk.Part(form, "PDFCV"), PDFCV).ToolStripButton4.PerformClick()
        Assert.Empty(data.AttachmentsTable.Select("Id = 'V1' AND AttachmentType = 63"))
        Assert.Single(data.AttachmentsTable.Select("AttachmentId = 'VS2'"))
        ' a CV picked with Browse that the file server does not take is not attached
        Dim seen As New List(Of String)
        ' Reads a private field of the FileDialog by name through reflection, to reach the combo
        ' box and Open button of the dialog's own form.
        Dim field = Function(dialog As Object, name As String) GetType(FileDialog).GetField(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(dialog)
        Dialogs.Handling(Sub(f)
                             If Dialogs.MessageText(f) IsNot Nothing Then
                                 seen.Add(Dialogs.MessageText(f))
                                 f.Close()
                             ElseIf TypeOf f.GetType().GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)?.GetValue(f) Is FileDialog Then
                                 Dim dialog = CType(Desk.Part(form, "PDFCV"), PDFCV).OpenFileDialog1
                                 CType(field(dialog, "fileNameComboBox"), ComboBox).Text = cv
                                 CType(field(dialog, "openSaveButton"), Button).PerformClick()
                             End If
                         End Sub, Sub()
                                      RRdata.DataFiles = Nothing
                                      CType(Desk.Part(form, "PDFCV"), PDFCV).ToolStripButton1.PerformClick()
                                      RRdata.DataFiles = files
                                  End Sub)
        Assert.Equal({"Error transfering CV to database"}, seen)
        ' No attachment of type 19 may be added for the contact after the failed CV transfer.
        Assert.Empty(data.AttachmentsTable.Select("Id = 'V1' AND AttachmentType = 19"))
    End Sub
End Class
