' A client given its company by a drop on its Personal panel, or made in the company's window, is
' found by Find > Tel No with the company's number; a candidate imported from a sheet is listed in
' the Today page's New Contacts > Candidates.
<Collection("Server")>
Public Class CompanyClientsImportTests
    ''' <summary>
    ''' Kept so the import test can write its sheet into the fixture's folder.
    ''' </summary>
    Private ReadOnly server As ServerFixture

    Public Sub New(server As ServerFixture)
        Me.server = server
        Workspace.Ready()
    End Sub

    <Fact>
    Public Sub AClientGivenACompanyByADropIsFoundByTheCompanysNumber()
        Dim company = Workspace.NewCompany("Moor Quarries")
        Workspace.CloseActive()
        ' The number is set on the server after the company window has closed, so the drop has to
        ' take it from the stored company.
        RRdata.DataSave.SQLNonQuery($"Update Companies Set TelNo = '01947 600711' Where CompanyId = '{company.Id}'")
        Dim client = Workspace.NewContact(1, "Dora", "Drake")
        ' a company dragged from the Companies explorer onto the Personal panel (CompaniesExplorer.DataGridView1_MouseMove)
        Dim drop As New DataObject(DataFormats.CommaSeparatedValue, $"9,{company.Id},Moor Quarries")
        ' The drop is raised with the panel's inner Panel1 as sender; its question is answered No,
        ' and the company's number must still fill the telephone box.
        Workspace.Answering(Sub() Workspace.Raise(client.PersonalPanel, "Panel1_DragDrop", New DragEventArgs(drop, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy), Workspace.Part(Of Panel)(client.PersonalPanel, "Panel1")), DialogResult.No)
        Assert.Equal("01947 600711", Workspace.Part(Of TextBox)(client.PersonalPanel, "TextBox4").Text)
        Assert.True(Workspace.CloseActive())
        Assert.Equal(client.Id, Workspace.FoundByTel("01947 600711"))
        Workspace.CloseActive()
    End Sub

    <Fact>
    Public Sub AClientMadeInItsCompanysWindowIsFoundByTheCompanysNumber()
        Dim company = Workspace.NewCompany("Fell Joinery")
        Dim tel = Workspace.Part(Of TextBox)(company.OutlookPanelEx2.Controls.OfType(Of CompanyPanel).Single(), "TextBox4")
        tel.Text = "01947 600822"
        ' WriteValue pushes the typed number into the bound company row without waiting for the
        ' box to lose focus.
        tel.DataBindings("Text").WriteValue()
        ' Fills the name dialog that the branch explorer's button opens with a first and last
        ' name, then confirms it.
        Workspace.Filling(Of ContactName)(Sub(f)
                                              f.TextBox1.Text = "Fred"
                                              f.TextBox2.Text = "Fell"
                                              f.Button1.PerformClick()
                                          End Sub, Sub() Workspace.Raise(company.OutlookPanelEx1.Controls.OfType(Of BranchExplorer).Single(), "KryptonButton3_Click"))
        ' The new client is the only Descriptor 1 row in the company window's contacts table; its
        ' first column is taken as its Id.
        Dim clientId = company.DataSource.ContactsTable.Select("Descriptor = 1").Single()(0)
        Workspace.Answering(Sub() Workspace.CloseActive())
        Assert.Equal(clientId, Workspace.FoundByTel("01947 600822"))
        Workspace.CloseActive()
    End Sub

    <Fact>
    Public Sub AnImportedCandidateIsListedInNewContacts()
        Dim sheet As String = IO.Path.Combine(server.Folder, "imported.csv")
        ' A header row and one candidate, comma-separated and ending with a line feed.
        IO.File.WriteAllText(sheet, "First Name,Surname,E-mail Address" & vbLf & "Ivo,Ingram,ivo@example.org" & vbLf)
        Using form As New ImportExcel
            form.Show()
            form.OpenSheet(sheet)
            Workspace.Answering(Sub() form.ToolStripButton2.PerformClick())
        End Using
        Dim today = CType(RRdata.DisplayForms.ShowForm(GetType(StartForm), "Today Page"), StartForm)
        ' The Today page hosts the recent-contacts form inside its controls, so ListView1 is
        ' searched for in all children and the form owning it is taken.
        Dim contacts = today.Controls.Find("ListView1", True).Select(Function(c) c.FindForm()).OfType(Of RecentContacts2).Single()
        contacts.ToolStripButton4.PerformClick()
        ' The second column holds the contact's name.
        Assert.Contains("Ivo Ingram", contacts.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
    End Sub
End Class
