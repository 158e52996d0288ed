Imports System.IO
Imports System.Reflection

' Attachments: in the record's narrow pane the toolbar's CVs sit in its overflow (»); Make CV
' public picked there leaves no drop-down open over the screen.
<Collection("Server")>
Public Class AttachmentsOverflowTests
    Private ReadOnly folder As String

    Public Sub New(server As ServerFixture)
        Workspace.Ready()
        folder = server.Folder
    End Sub

    <Fact>
    Public Sub MakeCVPublicFromTheOverflowClosesIt()
        Dim window = Workspace.NewContact(2, "Olive", "Overflow")
        Dim cv = Path.Combine(folder, "olive_cv.txt")
        File.WriteAllText(cv, "Olive's CV")
        window.TabControl1.TabPages.Item("Attachments").Selected = True
        Dim attachments = CType(window.TabControl1.TabPages.Item("Attachments").Control, C3Attachment)
        Workspace.Answering(Sub() GetType(C3Attachment).GetMethod("SaveAttachment", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(attachments, {cv, 2}))
        attachments.DataGridView1.Rows(0).Selected = True
        Assert.True(attachments.ToolStripDropDownButton2.IsOnOverflow)
        attachments.ToolStrip1.OverflowButton.ShowDropDown()
        attachments.ToolStripDropDownButton2.ShowDropDown()
        attachments.ToolStripMenuItem7.PerformClick()
        Assert.Equal("Public CV", CType(attachments.DataGridView1.Rows(0).DataBoundItem, DataRowView)("Folder"))
        Assert.False(attachments.ToolStrip1.OverflowButton.DropDown.Visible)
        Assert.True(Workspace.CloseActive())
    End Sub
End Class
