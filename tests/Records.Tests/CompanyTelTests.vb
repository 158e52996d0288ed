' A client's company picked with the Company lookup: its number kept as the contact window keeps a
' typed one, so Find > Tel No finds the client by it, and its Main address copied; and a company's
' new owner, given to its own clients only.
<Collection("Server")>
Public Class CompanyTelTests
    Public Sub New(server As ServerFixture)
        Workspace.Ready()
    End Sub

    <Fact>
    Public Sub AClientPickedIntoACompanyIsFoundByTheCompanysNumber()
        Dim company = Workspace.NewCompany("Harbour Fish")
        Workspace.CloseActive()
        RRdata.DataSave.SQLNonQuery($"Update Companies Set TelNo = '01947 600123' Where CompanyId = '{company.Id}'")
        ' A Main address for the company, whose city the client is expected to take.
        RRdata.DataSave.SQLNonQuery($"Insert Into Addresses (AddressId, ContactId, Department, Address1, City) Values ('HF-1', '{company.Id}', 'Main', '1 Harbour Road', 'Whitby')")
        Dim client = Workspace.NewContact(1, "Wendy", "Walsh")
        ' The lookup's menu item carries the company's Id in Tag and its name as text, and is
        ' passed to the handler as sender.
        Workspace.Raise(client.PersonalPanel, "Company_Select", sender:=New MenuItem("Harbour Fish") With {.Tag = company.Id})
        Assert.Equal("01947 600123", Workspace.Part(Of TextBox)(client.PersonalPanel, "TextBox4").Text)
        Assert.True(Workspace.CloseActive())
        Assert.Equal(client.Id, Workspace.FoundByTel("01947 600123"))
        Dim found = Workspace.Active(Of Contact2)()
        ' The client found by number has City copied from the company's Main address.
        Assert.Equal("Whitby", found.DataSource.ContactsTable.Rows.Find(found.Id)("City"))
        Workspace.CloseActive()
    End Sub

    <Fact>
    Public Sub ANewCompanyOwnerIsNotGivenToAnotherCompanysClient()
        Dim other = Workspace.NewCompany("Elsewhere Ltd")
        Workspace.CloseActive()
        ' A client of another company, owned by Sue and inserted directly, whose owner must not
        ' change.
        RRdata.DataSave.SQLNonQuery($"Insert Into Contacts (ContactId, Descriptor, LastName, DisplayName, CompanyId, Username) Values ('OW-1', 1, 'Elsewhere', 'Eve Elsewhere', '{other.Id}', 'Sue')")
        Dim company = Workspace.NewCompany("Owner Change Ltd")
        ' FindContact brings that other company's client into this window's contacts table, where
        ' its Username is checked afterwards.
        company.DataSource.FindContact("OW-1")
        Dim panel = company.OutlookPanelEx2.Controls.OfType(Of CompanyPanel).Single()
        ' Each dialog the link opens is handled: in the users list Admin is picked and confirmed,
        ' and any message box is answered Yes.
        Dialogs.Handling(Sub(box)
                             Dim users = TryCast(box, UsersExplorer)
                             If users IsNot Nothing Then
                                 users.ListBox1.SelectedIndex = users.ListBox1.FindStringExact("Admin")
                                 users.Button1.PerformClick()
                             ElseIf Dialogs.MessageText(box) IsNot Nothing Then
                                 box.DialogResult = DialogResult.Yes
                             End If
                         End Sub, Sub() Workspace.Raise(panel, "LinkLabel5_LinkClicked", New LinkLabelLinkClickedEventArgs(Nothing)))
        Assert.Equal("Admin", Workspace.Part(Of TextBox)(panel, "TextBox5").Text)
        ' The other company's client keeps its owner while this company's owner becomes Admin.
        Assert.Equal("Sue", company.DataSource.ContactsTable.Rows.Find("OW-1")("Username"))
        Workspace.CloseActive()
    End Sub
End Class
