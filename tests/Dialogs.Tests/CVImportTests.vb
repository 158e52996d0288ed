Imports System.IO
Imports System.Reflection

' Importing CVs from received mail: the Outlook screen lists the CV attachments of the mails in
' Outlook's Inbox, the Save As dialog names one, and Import saves it into the new-CVs folder.
<Collection("Server")>
Public Class CVImportTests
    Private ReadOnly inbox As String

    Public Sub New(server As ServerFixture)
        Environment.SetEnvironmentVariable("OUTLOOK_OUTBOX", Path.Combine(server.Folder, "Outlook"))
        inbox = Path.Combine(server.Folder, "Outlook", "Inbox")
        If Directory.Exists(inbox) Then Directory.Delete(inbox, True)
        Directory.CreateDirectory(inbox)
        RRdata.sNewCVs = Path.Combine(server.Folder, "NewCVs", Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(RRdata.sNewCVs)
        RSObjectModel.Application.SetStyle(Nothing, CType(RSObjectModel.Application.Settings, Settings).UIStyle)
    End Sub

    ' A received mail dropped into the Inbox, each attachment holding "CV: <its name>".
    Private Sub Receive(sender As String, ParamArray attachments As String())
        Dim lines As New List(Of String) From {"From: " & sender, "Subject: CV", "MIME-Version: 1.0", "Content-Type: multipart/mixed; boundary=""b""",
                                                "", "--b", "Content-Type: text/plain", "", "Please find my CV attached."}
        For Each name As String In attachments
            lines.AddRange({"--b", "Content-Disposition: attachment; filename=""" & name & """", "Content-Transfer-Encoding: base64", "",
                            Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("CV: " & name))})
        Next
        lines.Add("--b--")
        File.WriteAllLines(Path.Combine(inbox, Guid.NewGuid().ToString("N") & ".eml"), lines)
    End Sub

    ' The Outlook screen in e-mail mode, with the Inbox picked in its folder panel.
    Private Shared Function OpenInbox() As OutLookInterface
        Dim screen As New OutLookInterface
        Assert.Empty(Dialogs.Answering(Sub()
                                           screen.Show()
                                           CType(screen.Controls.Find("OutlookWizard", True).Single(), OutlookWizard).RadioButton2.Checked = True
                                           Dim panel = CType(screen.Controls.Find("OutlookPanel", True).Single(), OutlookPanel)
                                           Assert.Contains("Inbox", panel.TreeView1.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                                           CType(GetType(OutlookPanel).GetField("FolderSelectedEvent", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(panel), [Delegate]).DynamicInvoke("Inbox")
                                       End Sub))
        Return screen
    End Function

    Private Shared Function Rows(screen As OutLookInterface) As List(Of DataRowView)
        Return screen.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, DataRowView)).ToList()
    End Function

    ' Runs a step that opens the Save As dialog: the dialog is given the name and OK once, then
    ' Cancel if it stays open. Returns the message boxes' texts.
    Private Shared Function Naming(action As Action, name As String) As List(Of String)
        Dim named As Boolean = False
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each d As CVAttachDetail In Application.OpenForms.OfType(Of CVAttachDetail).Where(Function(f) f.Visible).ToList()
                                           If named Then
                                               d.Button2.PerformClick()
                                           Else
                                               named = True
                                               d.TextBox1.Text = name
                                               d.Button1.PerformClick()
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            Return Dialogs.Answering(action)
        End Using
    End Function

    <Fact>
    Public Sub AMailedCVNamedInSaveAsIsImportedIntoTheNewCVsFolder()
        Receive("Ann Smith <ann@example.com>", "Ann CV.pdf", "photo.png")
        Using screen As OutLookInterface = OpenInbox()
            Dim row As DataRowView = Assert.Single(Rows(screen))
            Assert.Equal(("Ann Smith", "Ann CV.pdf", "Don't Import"), (row("SenderName").ToString, row("AttachmentName").ToString, row("Saveas").ToString))
            Assert.Empty(Naming(AddressOf screen.SaveAsToolStripMenuItem.PerformClick, "Ann Smith CV.pdf"))
            Assert.Equal(("Ann Smith CV.pdf", True), (row("Saveas").ToString, CBool(row("Transfer"))))
            Dim wizard = CType(screen.Controls.Find("OutlookWizard", True).Single(), OutlookWizard)
            Assert.Equal({"1 Items Imported"}, Dialogs.Answering(AddressOf wizard.Button2.PerformClick))
            Assert.True(CBool(row("Imported")))
            screen.CloseQuery()
        End Using
        Assert.Equal("CV: Ann CV.pdf", File.ReadAllText(Path.Combine(RRdata.sNewCVs, "Ann Smith CV.pdf")))
        Assert.Single(Directory.GetFiles(RRdata.sNewCVs))
    End Sub

    ' A click on a row opens the dialog, which refuses a name with a folder in it (a backslash is a
    ' separator too where MONO_IOMAP maps paths).
    <Fact>
    Public Sub ASaveNameWithAFolderIsRefused()
        Receive("Bob Jones <bob@example.com>", "Bob CV.docx")
        Using screen As OutLookInterface = OpenInbox()
            Dim grid As DataGridView = screen.DataGridView1
            Dim cell As Drawing.Rectangle = grid.GetCellDisplayRectangle(grid.Columns("AttachmentName").Index, 0, False)
            Dim click = Sub() GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New MouseEventArgs(MouseButtons.Left, 1, cell.X + 5, cell.Y + 5, 0)})
            Assert.Equal({"Please enter a file name without a folder"}, Naming(click, "..\Bob CV.docx"))
            Dim row As DataRowView = Assert.Single(Rows(screen))
            Assert.Equal(("Don't Import", False), (row("Saveas").ToString, CBool(row("Transfer"))))
            screen.CloseQuery()
        End Using
    End Sub
End Class
