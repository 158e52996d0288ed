Imports System.IO
Imports System.Reflection

' Attachments: the administrator removes a contact's attachment (Remove on its Attachments tab),
' and it is gone once the contact is saved.
<Collection("Server")>
Public Class AttachmentRemovalTests
    Private ReadOnly folder As String

    Public Sub New(server As ServerFixture)
        Workspace.Ready()
        folder = server.Folder
    End Sub

    <Fact>
    Public Sub TheAdministratorRemovesAnAttachment()
        Dim window = Workspace.NewContact(2, "Rob", "Removed")
        Dim note = Path.Combine(folder, "rob_note.txt")
        File.WriteAllText(note, "Old note")
        window.TabControl1.TabPages.Item("Attachments").Selected = True
        Dim attachments = CType(window.TabControl1.TabPages.Item("Attachments").Control, C3Attachment)
        Workspace.Answering(Sub() GetType(C3Attachment).GetMethod("SaveAttachment", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(attachments, {note, 2}))
        attachments.DataGridView1.Rows(0).Selected = True
        Assert.Empty(Workspace.Answering(Sub() Workspace.Raise(attachments, "ToolStripButton1_Click")))
        Assert.True(Workspace.CloseActive())
        Assert.Empty(Workspace.Stored("Attachments", $"Id = '{window.Id}'"))
    End Sub
End Class
