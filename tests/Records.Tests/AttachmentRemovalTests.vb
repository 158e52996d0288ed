Imports System.IO
Imports System.Reflection

' Attachments: the administrator removes a contact's attachment (Remove on its Attachments tab),
' and it is gone once the contact is saved; in the record's narrow pane the toolbar's CVs sit in
' its overflow (»), and Make CV public picked there leaves no drop-down open over the screen.
' A company's Attachments tab lists what is dropped or linked on it, and opens a link.
<Collection("Server")>
Public Class AttachmentRemovalTests
    Private ReadOnly folder As String

    Public Sub New(server As ServerFixture)
        Workspace.Ready()
        folder = server.Folder
    End Sub

    ' A new candidate's Attachments tab, holding one text file attached as a CV (2) and selected.
    Private Function AttachedOne(window As Contact2, file As String) As C3Attachment
        Dim attached = Path.Combine(folder, file)
        System.IO.File.WriteAllText(attached, "Old note")
        window.TabControl1.TabPages.Item("Attachments").Selected = True
        Dim attachments = CType(window.TabControl1.TabPages.Item("Attachments").Control, C3Attachment)
        Workspace.Answering(Sub() GetType(C3Attachment).GetMethod("SaveAttachment", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(attachments, {attached, 2}))
        attachments.DataGridView1.Rows(0).Selected = True
        Return attachments
    End Function

    <Fact>
    Public Sub TheAdministratorRemovesAnAttachment()
        Dim window = Workspace.NewContact(2, "Rob", "Removed")
        Dim attachments = AttachedOne(window, "rob_note.txt")
        Assert.Empty(Workspace.Answering(Sub() Workspace.Raise(attachments, "ToolStripButton1_Click")))
        Assert.True(Workspace.CloseActive())
        Assert.Empty(Workspace.Stored("Attachments", $"Id = '{window.Id}'"))
    End Sub

    ' A plain file attachment (type 1) dragged from another record's Attachments tab and dropped on this one.
    <Fact>
    Public Sub APlainFileDroppedFromAnotherAttachmentListStaysAPlainFile()
        Dim window = Workspace.NewContact(2, "Drew", "Dropped")
        window.TabControl1.TabPages.Item("Attachments").Selected = True
        Dim attachments = CType(window.TabControl1.TabPages.Item("Attachments").Control, C3Attachment)
        Dim dragged As New DataObject(DataFormats.CommaSeparatedValue, "3,Vacancies\Files\X1\drew_note.txt,,drew_note.txt")
        Assert.Empty(Workspace.Answering(Sub() Workspace.Raise(attachments, "DataGridView1_DragDrop", New DragEventArgs(dragged, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))))
        Assert.True(Workspace.CloseActive())
        Assert.Equal({"1"}, Workspace.Stored("Attachments", $"Id = '{window.Id}'").Select(Function(r) r("AttachmentType").ToString))
    End Sub

    <Fact>
    Public Sub MakeCVPublicFromTheOverflowClosesIt()
        Dim attachments = AttachedOne(Workspace.NewContact(2, "Olive", "Overflow"), "olive_cv.txt")
        Assert.True(attachments.ToolStripDropDownButton2.IsOnOverflow)
        attachments.ToolStrip1.OverflowButton.ShowDropDown()
        attachments.ToolStripDropDownButton2.ShowDropDown()
        attachments.ToolStripMenuItem7.PerformClick()
        Assert.Equal("Public CV", CType(attachments.DataGridView1.Rows(0).DataBoundItem, DataRowView)("Folder"))
        Assert.False(attachments.ToolStrip1.OverflowButton.DropDown.Visible)
        Assert.True(Workspace.CloseActive())
    End Sub

    ' A new company's Attachments tab.
    Private Shared Function CompanyAttachments(name As String) As V2Attachment
        Dim page = Workspace.NewCompany(name).TabControl1.TabPages.Item("Attachments")
        page.Selected = True
        Return CType(page.Control, V2Attachment)
    End Function

    ' Two documents dropped on it are listed, and the tab watches its list once, so a change rebuilds it once.
    <Fact>
    Public Sub DocumentsDroppedOnACompanyAreListedAndTheListWatchedOnce()
        Dim attachments = CompanyAttachments("Drop Docs Ltd")
        For Each file In {"plan.txt", "terms.txt"}
            Dim dragged As New DataObject(DataFormats.CommaSeparatedValue, $"2,Vacancies\Files\DD\{file},Vacancies\Files\DD,{file}")
            Assert.Empty(Workspace.Answering(Sub() Workspace.Raise(attachments, "ListView1_DragDrop", New DragEventArgs(dragged, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))))
        Next
        Assert.Equal({"plan.txt", "terms.txt"}, Workspace.Part(Of ListView)(attachments, "ListView1").Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Dim view = CType(GetType(V2Attachment).GetField("dvAttached", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(attachments), DataView)
        Dim watch = GetType(DataView).GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Single(Function(f) f.FieldType Is GetType(System.ComponentModel.ListChangedEventHandler))
        Assert.Single(CType(watch.GetValue(view), [Delegate]).GetInvocationList())
        Assert.True(Workspace.CloseActive())
    End Sub

    ' A diary entry dropped with no reference is kept but not listed; the document dropped after it,
    ' picked in the list, is the one whose Properties show and whose note is typed.
    <Fact>
    Public Sub TheDocumentPickedBehindAnUnlistedAttachmentIsTheOneUsed()
        Dim attachments = CompanyAttachments("Hidden Row Ltd")
        For Each dropped In {"5,", "2,Vacancies\Files\HR\hr_terms.txt,Vacancies\Files\HR,hr_terms.txt"}
            Assert.Empty(Workspace.Answering(Sub() Workspace.Raise(attachments, "ListView1_DragDrop", New DragEventArgs(New DataObject(DataFormats.CommaSeparatedValue, dropped), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))))
        Next
        Dim list = Workspace.Part(Of ListView)(attachments, "ListView1")
        Assert.Single(list.Items.Cast(Of ListViewItem)).Selected = True
        Workspace.Raise(attachments, "MenuItem10_Click")
        Assert.Equal(" File name: Vacancies\Files\HR\hr_terms.txt", attachments.ToolTip1.GetToolTip(list))
        Workspace.Filling(Of Form)(Sub(f)
                                       f.Controls.OfType(Of TextBox).First.Text = "Signed copy"
                                       f.AcceptButton.PerformClick()
                                   End Sub, Sub() Workspace.Raise(attachments, "MenuItem3_Click"))
        Assert.True(Workspace.CloseActive())
        Assert.Equal("Signed copy", Assert.Single(Workspace.Stored("Attachments", "Filename = 'hr_terms.txt'"))("Text").ToString)
    End Sub

    ' A company's document saved as it closes (its stored row then given the values set, if any),
    ' picked on its Attachments tab opened again.
    Private Shared Function Reopened(name As String, Optional stored As String = Nothing) As V2Attachment
        Dim attachments = CompanyAttachments(name)
        Assert.Empty(Workspace.Answering(Sub() Workspace.Raise(attachments, "ListView1_DragDrop", New DragEventArgs(New DataObject(DataFormats.CommaSeparatedValue, $"2,Vacancies\Files\R\{name}.txt,Vacancies\Files\R,{name}.txt"), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))))
        Assert.True(Workspace.CloseActive())
        If stored IsNot Nothing Then RRdata.DataSave.SQLNonQuery($"Update Attachments Set {stored} Where Filename = '{name}.txt'")
        Dim page = Workspace.OpenCompany(name).TabControl1.TabPages.Item("Attachments")
        page.Selected = True
        attachments = CType(page.Control, V2Attachment)
        Assert.Single(Workspace.Part(Of ListView)(attachments, "ListView1").Items.Cast(Of ListViewItem)).Selected = True
        Return attachments
    End Function

    ' Show Notes on a document stored with no text shows no note.
    <Fact>
    Public Sub ShowNotesOfADocumentWithNoTextShowsNothing()
        Dim attachments = Reopened("Noteless Ltd", "Text = NULL")
        Workspace.Raise(attachments, "MenuItem4_Click")
        Assert.Equal("", attachments.ToolTip1.GetToolTip(Workspace.Part(Of ListView)(attachments, "ListView1")))
        Assert.True(Workspace.CloseActive())
    End Sub

    ' Properties of a contact attachment whose contact is gone show nothing.
    <Fact>
    Public Sub PropertiesOfAnAttachedContactNoLongerThereShowNothing()
        Dim attachments = Reopened("Gone Contact Ltd", "AttachmentType = 5, Ref = 'GONE1'")
        Workspace.Raise(attachments, "MenuItem10_Click")
        Assert.Equal("", attachments.ToolTip1.GetToolTip(Workspace.Part(Of ListView)(attachments, "ListView1")))
        Assert.True(Workspace.CloseActive())
    End Sub

    ' An edited document the file server does not take is kept, the user told, and stored by the
    ' next EndEdit: on a company's Attachments tab, and on a contractor's Documents tab.
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub AnEditedDocumentTheFileServerDoesNotTakeIsStoredLater(contractor As Boolean)
        Dim attachments As Object
        If contractor Then
            Dim id = Workspace.NewContact(2, "Connie", "Contractor").Id
            Assert.True(Workspace.CloseActive())
            RRdata.DisplayForms.ShowForm(GetType(ContractorForm), "Connie Contractor", id)
            attachments = Workspace.Active(Of ContractorForm)().TabControl1.TabPages.Item("Documents").Control
        Else
            attachments = CompanyAttachments("Edited Later Ltd")
        End If
        Dim edited = Path.Combine(folder, $"edited_{contractor}.txt")
        File.WriteAllText(edited, "Edited")
        For Each list In {("tempfiles", edited), ("newFiles", $"Vacancies\Files\EL\edited_{contractor}.txt")}
            CType(attachments.GetType().GetField(list.Item1, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(attachments), Collections.IList).Add(list.Item2)
        Next
        Dim files = RRdata.DataFiles
        RRdata.DataFiles = Nothing
        Dim told = Workspace.Answering(Sub() attachments.EndEdit())
        RRdata.DataFiles = files
        Assert.Equal({"One or more edited documents could not be saved to the server"}, told)
        attachments.EndEdit()
        Assert.Equal("Edited", RRdata.DataFiles.GetFileAsString($"Vacancies\Files\EL\edited_{contractor}.txt"))
        Assert.True(Workspace.CloseActive())
    End Sub

    ' A stored document given a note, then removed, is gone once the company is saved.
    <Fact>
    Public Sub ADocumentNotedThenRemovedIsGone()
        Dim attachments = Reopened("Noted Removed Ltd")
        Workspace.Filling(Of Form)(Sub(f)
                                       f.Controls.OfType(Of TextBox).First.Text = "Old"
                                       f.AcceptButton.PerformClick()
                                   End Sub, Sub() Workspace.Raise(attachments, "MenuItem3_Click"))
        Workspace.Part(Of ListView)(attachments, "ListView1").Items(0).Selected = True
        Workspace.Raise(attachments, "MenuItem1_Click")
        Assert.True(Workspace.CloseActive())
        Assert.Empty(Workspace.Stored("Attachments", "Filename = 'Noted Removed Ltd.txt'"))
    End Sub

    ' Add Social Media Link with a Twitter or a plain web address: listed under its label, and Show
    ' in Browser opens the address.
    <Theory>
    <InlineData("Tweet Tiles", "https://twitter.com/tweettiles", "Twitter")>
    <InlineData("Web Weavers", "https://www.webweavers.example", "Web Link")>
    Public Sub ALinkAttachedToACompanyIsListedAndOpens(company As String, url As String, label As String)
        Dim attachments = CompanyAttachments(company)
        Workspace.Filling(Of AttachURL)(Sub(f)
                                             f.TextBox1.Text = url
                                             f.Button1.PerformClick()
                                         End Sub, Sub() Workspace.Raise(attachments, "MenuItem19_Click"))
        Dim item = Assert.Single(Workspace.Part(Of ListView)(attachments, "ListView1").Items.Cast(Of ListViewItem))
        Assert.Equal(label, item.Text)
        item.Selected = True
        ' the address raised is read here, in place of the window's Internet tab
        Dim shown As String = Nothing
        GetType(V2Attachment).GetField("ShowFileEvent", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(attachments, Nothing)
        AddHandler attachments.ShowFile, Sub(ref) shown = ref
        Workspace.Raise(attachments, "MenuItem11_Click")
        Assert.Equal(url, shown)
        Assert.True(Workspace.CloseActive())
    End Sub
End Class
