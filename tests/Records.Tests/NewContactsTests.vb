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

    ' A client of another user whose id and name begin with ours (U10 and Admin2 beside U1 and
    ' Admin) is not listed among our New Contacts.
    <Fact>
    Public Sub AnotherUsersClientIsNotListedAsOurs()
        RRdata.DataSave.SQLNonQuery(String.Format("Insert Into Contacts (ContactId, Descriptor, LastName, DisplayName, Username, LastUser, RegDate) Values ('RC-1', 1, 'Ours', 'Olga Ours', 'Admin', 'U1', '{0}'), ('RC-2', 1, 'Theirs', 'Tom Theirs', 'Admin2', 'U10', '{0}')", Date.Today.ToString("yyyy-MM-dd") & "T10:00:00"))
        Dim today = CType(RRdata.DisplayForms.ShowForm(GetType(StartForm), "Today Page"), StartForm)
        Dim contacts = today.Controls.Find("ListView1", True).Select(Function(c) c.FindForm()).OfType(Of RecentContacts2).Single()
        contacts.ToolStripButton3.PerformClick()
        Dim names = contacts.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).ToList()
        Assert.Contains("Olga Ours", names)
        Assert.DoesNotContain("Tom Theirs", names)
    End Sub
End Class
