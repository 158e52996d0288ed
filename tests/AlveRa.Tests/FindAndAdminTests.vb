Imports System.Reflection

' The tool bar's Find box, the quick search (MiniSearch) and Admin > Recover Deleted Item, run
' through the main window's handlers and the forms they open.
<Collection("Server")>
Public Class FindAndAdminTests
    Private Shared main As Form1

    Public Sub New(server As ServerFixture)
        If main IsNot Nothing Then Return
        Dialogs.LogIn("Admin", "admin")
        Workspace.Open()
        ' records open through Application.Open, which Form1_Load hands to Form1.OnOpenItem; their
        ' tabs give the focus to the Contacts explorer (Form1.SetupPanel)
        main = New Form1
        RSObjectModel.Application.Explorers.Add(New RSObjectModel.Explorer("Contacts", New ContactsView, main))
        AddHandler RSObjectModel.Application.OnOpen, CType([Delegate].CreateDelegate(GetType(RSObjectModel.Application.ItemEventHandler), main, "OnOpenItem"), RSObjectModel.Application.ItemEventHandler)
    End Sub

    ' A candidate as the program keeps one: a Contacts row and its Candidates row.
    Private Shared Sub AddCandidate(id As String, last As String, ref As Integer)
        RRdata.DataSave.SQLNonQuery(String.Format("Insert Into Contacts (ContactId, Descriptor, FirstName, LastName, DisplayName, Type, CandidateRef) Values ('{0}', 2, 'Ann', '{1}', 'Ann {1}', 'Candidate', {2})", id, last, ref))
        RRdata.DataSave.SQLNonQuery(String.Format("Insert Into Candidates (ContactId, Placed) Values ('{0}', 0)", id))
    End Sub

    Private Shared Function Active(Of T)() As T
        Return CType(RSObjectModel.Application.ActiveDocument.Inspector, T)
    End Function

    <Fact>
    Public Sub FindCandidateNoOpensTheCandidate()
        AddCandidate("FND-1", "Finder", 4711)
        main.ToolStripMenuItem5.PerformClick()
        Assert.True(main.ToolStripTextBox1.GetPreferredSize(Drawing.Size.Empty).Width >= 100, "the Find box is laid out too narrow to type in")
        main.ToolStripTextBox1.Text = "4711"
        Dim keyUp = GetType(Form1).GetMethod("ToolStripTextBox1_KeyUp", BindingFlags.Instance Or BindingFlags.NonPublic)
        Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() keyUp.Invoke(main, {main.ToolStripTextBox1, New KeyEventArgs(Keys.Enter)}))))
        Assert.Equal("FND-1", Active(Of Contact2)().Id)
        Assert.Equal("", main.ToolStripTextBox1.Text)
    End Sub

    <Fact>
    Public Sub QuickSearchForCandidatesFindsNoClientOfThatName()
        AddCandidate("QS-1", "Quimby", 4712)
        RRdata.DataSave.SQLNonQuery("Insert Into Contacts (ContactId, Descriptor, FirstName, LastName, DisplayName, Type) Values ('QS-2', 1, 'Bo', 'Quimby', 'Bo Quimby', 'Client')")
        Using form As New MiniSearch
            form.Show()
            form.TextBox1.Text = "Quim"
            Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() form.Button1.PerformClick())))
        End Using
        Dim found = Active(Of SearchGUI)().SearchResults1.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("DisplayName").Value.ToString())
        Assert.Equal({"Ann Quimby"}, found)
    End Sub

    <Fact>
    Public Sub ADeletedCandidateIsRecoveredFromTheDeletedFolder()
        AddCandidate("DEL-1", "Gone", 4713)
        Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() RRdata.DisplayForms.ShowForm(GetType(Contact2), "Ann Gone", "DEL-1", 2))))
        Dim window = Active(Of Contact2)()
        Dialogs.Handling(Sub(f) f.DialogResult = DialogResult.Yes,
                         Sub() Workspace.InLoop(Sub() GetType(Contact2).GetMethod("DeleteContact", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(window, Nothing)))
        Assert.Empty(RRdata.DataServer.SelectFromTable("Contacts", "ContactId = 'DEL-1'").Rows)
        Dim answers As New List(Of String)
        Using form As New DeletedItems
            form.Show()
            form.ListBox1.SelectedItem = "Ann Gone"
            Dialogs.Handling(Sub(f)
                                 answers.Add(Dialogs.MessageText(f))
                                 f.DialogResult = DialogResult.Yes
                             End Sub, Sub() GetType(DeletedItems).GetMethod("ListBox1_DoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {form.ListBox1, EventArgs.Empty}))
        End Using
        Assert.Equal({"Are you sure you want to recover Ann Gone ?", "Item Recovered ok"}, answers)
        Assert.Equal("Ann Gone", RRdata.DataServer.GetItem("Contacts", "DEL-1", "DisplayName"))
        Assert.Single(RRdata.DataServer.SelectFromTable("Candidates", "ContactId = 'DEL-1'").Rows)
    End Sub
End Class
