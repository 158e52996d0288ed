Imports System.Reflection

' Test helper: the main window's side of opening records as Form1_Load joins it (log-in, the tab
' controller, the explorers, DisplayForm, Form1's OnOpen and document handlers), without showing
' Form1; the clicks of record windows, whose handlers are private; and the records the jobs make.
Public Module Workspace
    Public Main As Form1
    Public Contacts As ContactsView
    Public Companies As CompaniesExplorer
    Public Vacancies As VacanciesGrid2
    Private controller As TabController

    Public Sub Ready()
        If Main IsNot Nothing Then Return
        Dialogs.LogIn("Admin", "admin")
        RRdata.DiaryData = New DiaryBEDO
        RRdata.DiaryData.SetTimer(New Timer)
        RRdata.TeamAccessRules = New AccessControl
        RRdata.TeamAccessRules.InitialiseUser()
        RSObjectModel.Application.SetStyle(Nothing, CType(RSObjectModel.Application.Settings, Settings).UIStyle)
        Main = New Form1
        Dim host As New Form With {.Size = New Drawing.Size(1200, 800)}
        Dim tabs As New Crownwood.DotNetMagic.Controls.TabControl With {.Dock = DockStyle.Fill}
        Dim side As New Crownwood.DotNetMagic.Controls.TabControl With {.Dock = DockStyle.Right, .Width = 300}
        host.Controls.AddRange({tabs, side})
        Contacts = New ContactsView
        Companies = New CompaniesExplorer
        Vacancies = New VacanciesGrid2
        ' the side menu's explorers (Form1.SetupPanel), which the tabs give the focus to
        For Each explorer In {("Contacts", CType(Contacts, Form)), ("Companies", Companies), ("Vacancies", Vacancies)}
            RSObjectModel.Application.Explorers.Add(New RSObjectModel.Explorer(explorer.Item1, explorer.Item2, Main))
            side.TabPages.Add(New Crownwood.DotNetMagic.Controls.TabPage(explorer.Item1, explorer.Item2))
        Next
        host.Show()
        For i As Integer = 2 To 0 Step -1
            side.SelectedIndex = i
        Next
        controller = New TabController(tabs)
        RRdata.DisplayForms = New DisplayForm(tabs)
        AddHandler RSObjectModel.Application.OnOpen, CType([Delegate].CreateDelegate(GetType(RSObjectModel.Application.ItemEventHandler), Main, "OnOpenItem"), RSObjectModel.Application.ItemEventHandler)
        AddHandler RSObjectModel.Application.Documents.OnItemCollectionAdd, CType([Delegate].CreateDelegate(GetType(RSObjectModel.CollectionAddHandler), Main, "OnDocumentAdded"), RSObjectModel.CollectionAddHandler)
        RRdata.frmDeskTop = CType(RRdata.DisplayForms.ShowForm(GetType(Desktop2), "DeskTop"), Desktop2)
    End Sub

    ' The window of the active document (the one just opened).
    Public Function Active(Of T)() As T
        Return CType(RSObjectModel.Application.ActiveDocument.Inspector, T)
    End Function

    ' Brings a record window's tab to the front, as clicking the tab does.
    Public Sub Activate(window As Object)
        RSObjectModel.Application.Tabs.Cast(Of RSObjectModel.Tab).Single(Function(t) t.Document.Inspector Is window).Show()
    End Sub

    ' Runs a private event handler of a window (a click, a key or a drop); the sender is the
    ' window unless given.
    Public Sub Raise(target As Object, handler As String, Optional e As EventArgs = Nothing, Optional sender As Object = Nothing)
        target.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, {If(sender, target), If(e, EventArgs.Empty)})
    End Sub

    Public Function Enter() As KeyEventArgs
        Return New KeyEventArgs(Keys.Enter)
    End Function

    ' Find > Tel No with the number typed as the company has it: the record it opens.
    Public Function FoundByTel(number As String) As String
        Main.ToolStripMenuItem10.PerformClick()
        Main.ToolStripTextBox1.Text = number
        Raise(Main, "ToolStripTextBox1_KeyUp", Enter())
        Return CStr(RSObjectModel.Application.ActiveDocument.Id)
    End Function

    ' A control a window keeps private.
    Public Function Part(Of T As Control)(window As Control, name As String) As T
        Return CType(window.Controls.Find(name, True).Single(), T)
    End Function

    ' Closes the active record's tab as its close button does (Form1.OnTabPageClose): True once
    ' the window agreed (saving what changed) and its page is gone.
    Public Function CloseActive() As Boolean
        Dim page = CType(RSObjectModel.Application.ActiveTab.TabPage, Crownwood.DotNetMagic.Controls.TabPage)
        If Not controller.CloseTabPage(page) Then Return False
        page.Dispose()
        Return True
    End Function

    ' Runs an action while modal dialogs of type T are filled in by fill (which clicks their OK);
    ' message boxes get the answer given and their texts are returned.
    Public Function Filling(Of T As Form)(fill As Action(Of T), action As Action, Optional answer As DialogResult = DialogResult.Yes) As List(Of String)
        Dim seen As New List(Of String)
        Dialogs.Handling(Sub(f)
                             If Dialogs.MessageText(f) IsNot Nothing Then
                                 seen.Add(Dialogs.MessageText(f))
                                 f.DialogResult = answer
                             ElseIf TypeOf f Is T Then
                                 fill(CType(f, T))
                             End If
                         End Sub, action)
        Return seen
    End Function

    Public Function Answering(action As Action, Optional answer As DialogResult = DialogResult.Yes) As List(Of String)
        Return Filling(Of Form)(Sub(f) f.DialogResult = answer, action, answer)
    End Function

    ' A new contact (1 client, 2 candidate) from the tool bar, named in the name dialog.
    Public Function NewContact(kind As Integer, first As String, last As String) As Contact2
        RRdata.DisplayForms.ShowForm(GetType(Contact2), If(kind = 1, "New Client", "New Candidate"), "", kind)
        Dim window As Contact2 = Active(Of Contact2)()
        Dim naming As New ContactName(window.Id)
        naming.Show()
        naming.TextBox1.Text = first
        naming.TextBox2.Text = last
        naming.Button1.PerformClick()
        naming.Dispose()
        Return window
    End Function

    ' A new company from the tool bar, named through its panel's Company Name link.
    Public Function NewCompany(name As String) As Company2
        RRdata.DisplayForms.ShowForm(GetType(Company2), "New Company", "")
        Dim window As Company2 = Active(Of Company2)()
        Dim panel = window.OutlookPanelEx2.Controls.OfType(Of CompanyPanel).Single()
        Filling(Of CompanyName)(Sub(f)
                                    f.TextBox1.Text = name
                                    f.Button1.PerformClick()
                                End Sub, Sub() Raise(panel, "LinkLabel1_LinkClicked", New LinkLabelLinkClickedEventArgs(Nothing)))
        Return window
    End Function

    ' A company with a client and an open vacancy of that client, made in the company's window
    ' (New Client, New Vacancy, the position typed, any salary typed in both boxes, the client
    ' picked) and saved as it closes. Returns the vacancy's JobNumber.
    Public Function NewVacancy(company As String, position As String, Optional salary As String = Nothing) As String
        Dim window = NewCompany(company)
        Dim explorer = window.OutlookPanelEx1.Controls.OfType(Of BranchExplorer).Single()
        Filling(Of ContactName)(Sub(f)
                                    f.TextBox1.Text = "Harry"
                                    f.TextBox2.Text = company
                                    f.Button1.PerformClick()
                                End Sub, Sub() Raise(explorer, "KryptonButton3_Click"))
        Raise(explorer, "KryptonButton1_Click")
        Dim summary = window.OutlookPanelEx2.Controls.OfType(Of VacancySummary).Single()
        Dim title = Part(Of TextBox)(summary, "TextBox1")
        title.Text = position
        title.DataBindings("Text").WriteValue()
        For Each box In If(salary Is Nothing, {}, {"TextBox7", "TextBox8"})
            Dim field = Part(Of TextBox)(summary, box)
            field.Text = salary
            ' leaving the box (its Validating event), where the binding writes what it can read
            GetType(Control).GetMethod("OnValidating", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(field, {New ComponentModel.CancelEventArgs})
        Next
        ' the Client link's menu of the company's clients (LinkLabel2_LinkClicked shows it and waits)
        Dim client = window.DataSource.ContactsTable.Select("Descriptor = 1").Single()
        Dim pick = summary.ContextMenu1.MenuItems.Add(client("DisplayName").ToString)
        pick.Tag = client(0)
        GetType(VacancySummary).GetField("dvContacts", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(summary, New DataView(client.Table))
        Raise(summary, "Client_Click", sender:=pick)
        Dim job As String = window.DataSource.VacanciesTable.Rows(0)(0).ToString
        If Not CloseActive() Then Throw New InvalidOperationException("the company did not close")
        Return job
    End Function

    ' The company's window from the Companies explorer: its name searched, the first found opened.
    Public Function OpenCompany(name As String) As Company2
        Companies.TextBox1.Text = name
        Raise(Companies, "TextBox1_KeyUp", Enter())
        Raise(Companies, "DataGridView1_KeyDown", Enter())
        Return Active(Of Company2)()
    End Function

    ' The vacancy's window from the Vacancies explorer: its company searched, the vacancy chosen.
    Public Function OpenVacancy(company As String) As Vacancy3
        Vacancies.TextBox1.Text = company
        Raise(Vacancies, "TextBox1_KeyUp", Enter())
        Vacancies.TreeView1.SelectedNode = Vacancies.TreeView1.Nodes(0).Nodes(0)
        Raise(Vacancies, "TreeView1_KeyDown", Enter())
        Return Active(Of Vacancy3)()
    End Function

    ' The vacancy's Candidates tab with the candidate dropped on it from the Candidates explorer.
    Public Function Shortlist(vacancy As Vacancy3, candidateId As String, name As String) As ListCandidates3
        Dim page = vacancy.TabControl1.TabPages.Item("Candidates")
        page.Selected = True
        Dim list = CType(page.Control, ListCandidates3)
        Dim drop As New DataObject(DataFormats.CommaSeparatedValue, $"0,{candidateId},{name},2")
        Raise(list, "DataGridView1_DragDrop", New DragEventArgs(drop, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy), list.DataGridView1)
        Return list
    End Function

    ' The record's rows as the data server holds them now.
    Public Function Stored(table As String, where As String) As DataRow()
        Return RRdata.DataServer.SelectFromTable(table, where).Select()
    End Function
End Module
