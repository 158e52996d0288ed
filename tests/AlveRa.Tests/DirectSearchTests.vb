' The e-mailer's Direct Search: the recipients not yet sent to are listed in a Direct DB Search
' tab, an address added with Add Address among them; and the [Name] placeholders of its SQL
' templates, read by SQLParser.
<Collection("Server")>
Public Class DirectSearchTests
    Public Sub New(server As ServerFixture)
    End Sub

    <Fact>
    Public Sub DirectSearchListsAnAddressAddedByHand()
        Dialogs.LogIn("Admin", "admin")
        Workspace.Open()
        Dim emailer As Emailer2 = Nothing
        Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() emailer = CType(RRdata.DisplayForms.ShowForm(GetType(Emailer2), "E-Mailer"), Emailer2))))
        ' Add Address, the address typed in its box and OK pressed
        Dialogs.Handling(Sub(f)
                             f.Controls.OfType(Of TextBox).First().Text = "walk.in@example.com"
                             f.AcceptButton.PerformClick()
                         End Sub, Sub() emailer.BarButtonItem11.PerformClick())
        Assert.Empty(Dialogs.Answering(Sub() Workspace.InLoop(Sub() emailer.BarButtonItem13.PerformClick())))
        Dim grid = CType(GetType(SQLIssuer).GetProperty("DataGridView1", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(RSObjectModel.Application.ActiveDocument.Inspector), DataGridView)
        Assert.Equal({"walk.in@example.com"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("Email").Value.ToString))
    End Sub

    <Fact>
    Public Sub AParserGivesTheNamesOfEachTemplateItReads()
        Dim parser As New SQLParser
        Assert.Equal(2, parser.ParseString("Select * From Contacts Where Town = '[Town]' And Type = '[Type]'"))
        Assert.Equal(1, parser.ParseString("Where Id = '[Id]'"))
        Assert.Equal({"Town", "Type", "Id", ""}, Enumerable.Range(0, 4).Select(Function(i) parser.GetNextParam).ToArray)
    End Sub
End Class
