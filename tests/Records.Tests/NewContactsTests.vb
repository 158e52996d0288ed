' The Today page's New Contacts from the program's start: a client made in its company's window is
' listed under Clients.
<Collection("Server")>
Public Class NewContactsTests
    Public Sub New(server As ServerFixture)
        Workspace.Ready()
    End Sub

    ' New Company, New Client in the company's tree, the company closed with its changes saved;
    ' then Today > Contacts > New Contacts > Clients.
    <Fact>
    Public Sub AClientMadeInItsCompanyIsListedInNewContacts()
        Dim company = Workspace.NewCompany("Newco Works")
        Workspace.Filling(Of ContactName)(Sub(f)
                                              f.TextBox1.Text = "Nina"
                                              f.TextBox2.Text = "Newco"
                                              f.Button1.PerformClick()
                                          End Sub, Sub() Workspace.Raise(company.OutlookPanelEx1.Controls.OfType(Of BranchExplorer).Single(), "KryptonButton3_Click"))
        Workspace.Answering(Sub() Workspace.CloseActive())
        Dim today = CType(RRdata.DisplayForms.ShowForm(GetType(StartForm), "Today Page"), StartForm)
        ' the form of the Contacts page (its ListView1 is the list)
        Dim contacts = today.Controls.Find("ListView1", True).Select(Function(c) c.FindForm()).OfType(Of RecentContacts2).Single()
        contacts.ToolStripButton3.PerformClick()
        Assert.Contains("Nina Newco", contacts.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
    End Sub
End Class
