' Record jobs that keep what the user typed: Quick Entry's numbers, the company panel's boxes,
' a client's company chosen with the Company lookup, read back from the data server, and a
' location typed with an apostrophe.
<Collection("Server")>
Public Class TypedEntryTests
    Public Sub New(server As ServerFixture)
        Workspace.Ready()
    End Sub

    <Fact>
    Public Sub QuickEntryStoresTheNumbersAndEntryAsTheContactWindowDoes()
        Workspace.Filling(Of QuickEntry)(Sub(f)
                                             f.TableLayoutPanel1.Controls("FirstName").Text = "Quinn"
                                             f.TableLayoutPanel1.Controls("LastName").Text = "Quick"
                                             f.TableLayoutPanel1.Controls("MobileTel").Text = "07700 900 123"
                                             f.Button1.PerformClick()
                                         End Sub, Sub() Workspace.Raise(Workspace.Main, "ToolStripButton9_Click"))
        Dim id = Workspace.Active(Of Contact2)().Id
        Dim row = Workspace.Stored("Contacts", $"ContactId = '{id}'").Single()
        Assert.Equal("07700900123", row("MobileTel"))
        Assert.Equal("07700 900 123", row("MobileTelTemplate"))
        Assert.Equal("Entered", Workspace.Stored("LogItems", $"ItemId = '{id}'").Single()("Subject"))
        Assert.Equal(15, CInt(Workspace.Stored("Journal", $"EntityId = '{id}'").Single()("Event")))
        Workspace.CloseActive()
    End Sub

    <Fact>
    Public Sub TheCompanyBoxBeingEditedIsSaved()
        Dim window = Workspace.NewCompany("Postal Works")
        Dim postcode = Workspace.Part(Of TextBox)(window.OutlookPanelEx2.Controls.OfType(Of CompanyPanel).Single(), "TextBox7")
        postcode.Text = "AB1 2CD"
        postcode.Modified = True
        Dim explorer = window.OutlookPanelEx1.Controls.OfType(Of BranchExplorer).Single()
        Workspace.Answering(Sub() Workspace.Raise(explorer, "ToolStripButton1_Click"))
        Assert.Equal("AB1 2CD", Workspace.Stored("Companies", $"CompanyId = '{window.Id}'").Single()("Postcode"))
        Workspace.CloseActive()
    End Sub

    <Fact>
    Public Sub AClientsCompanyChosenByLookupIsSavedWithItsId()
        Dim company = Workspace.NewCompany("Lookup Lifts")
        Workspace.CloseActive()
        Dim client = Workspace.NewContact(1, "Lara", "Lookup")
        Dim box = Workspace.Part(Of TextBox)(client.PersonalPanel, "TextBox3")
        box.Text = "Look"
        box.Modified = True
        ' the lookup's menu item (Button2_Click shows the menu of matching companies and waits)
        Dim pick As New MenuItem("Lookup Lifts") With {.Tag = company.Id}
        Workspace.Raise(client.PersonalPanel, "Company_Select", sender:=pick)
        Assert.True(Workspace.CloseActive())
        Assert.Equal(company.Id, Workspace.Stored("Contacts", $"ContactId = '{client.Id}'").Single()("CompanyId"))
    End Sub

    <Fact>
    Public Sub ASubLocationIsLookedUpForALocationWithAnApostrophe()
        Dim client = Workspace.NewContact(1, "Sam", "Stortford")
        Workspace.Part(Of TextBox)(client.PersonalPanel, "TextBox12").Text = "Bishop's Stortford"
        Workspace.Raise(client.PersonalPanel, "LinkLabel22_LinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))
        Assert.True(Workspace.CloseActive())
    End Sub

    ' A location filter with a bracket typed, on a company's and its vacancy's panels and on a
    ' candidate's and its details', is searched for as typed: no location has it, and no error shows.
    <Fact>
    Public Sub ALocationFilterWithABracketIsSearchedForAsTyped()
        Dim typed = Sub(panel As Control, box As String, link As String)
                        Workspace.Part(Of TextBox)(panel, box).Text = "Lon["
                        Assert.Empty(Workspace.Answering(Sub() Workspace.Raise(panel, link, New LinkLabelLinkClickedEventArgs(Nothing))))
                    End Sub
        Dim company = Workspace.NewCompany("Bracket Builds")
        typed(company.OutlookPanelEx2.Controls("CompanyPanel"), "TextBox6", "LinkLabel11_LinkClicked")
        typed(company.OutlookPanelEx2.Controls("VacancySummary"), "TextBox6", "LinkLabel6_LinkClicked")
        Workspace.Answering(Sub() Workspace.CloseActive())
        Dim candidate = Workspace.NewContact(2, "Brad", "Bracket")
        typed(candidate.PersonalPanel, "TextBox12", "LinkLabel19_LinkClicked")
        typed(candidate.TabControl1.TabPages.Item("Details").Control, "TextBox8", "LinkLabel5_LinkClicked")
        Workspace.Answering(Sub() Workspace.CloseActive())
    End Sub

    ' An address of three lines copied with Windows line ends and a final one, pasted on a client:
    ' each line lands whole in its field.
    <Fact>
    Public Sub AnAddressPastedWithWindowsLineEndsFillsTheFieldsLineByLine()
        Dim client = Workspace.NewContact(1, "Pam", "Paste")
        Clipboard.SetDataObject("1 Mill Lane" & vbCrLf & "Upper Town" & vbCrLf & "Hill End" & vbCrLf)
        Assert.Empty(Workspace.Answering(Sub() Workspace.Raise(client.PersonalPanel, "MenuItem4_Click")))
        Dim row = client.DataSource.ContactsTable.Rows.Find(client.Id)
        Assert.Equal({"1 Mill Lane", "Upper Town", "Hill End"}, {row("Address1"), row("Address2"), row("Address3")})
        Assert.True(Workspace.CloseActive())
    End Sub
End Class
