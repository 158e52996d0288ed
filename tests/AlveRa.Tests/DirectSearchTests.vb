' The e-mailer's Direct Search: the recipients not yet sent to are listed in a Direct DB Search
' tab, an address added with Add Address among them.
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
                             Dim box = AllControls(f).OfType(Of TextBox).First()
                             box.Text = "walk.in@example.com"
                             f.AcceptButton.PerformClick()
                         End Sub, Sub() emailer.BarButtonItem11.PerformClick())
        Dim seen = Dialogs.Answering(Sub() Workspace.InLoop(Sub() emailer.BarButtonItem13.PerformClick()))
        Assert.Empty(seen)
        Dim grid = CType(GetType(SQLIssuer).GetProperty("DataGridView1", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(RSObjectModel.Application.ActiveDocument.Inspector), DataGridView)
        Dim listed = grid.Rows.Cast(Of DataGridViewRow)
        Assert.Equal({"walk.in@example.com"}, listed.Select(Function(r) r.Cells(1).Value.ToString))
    End Sub

    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function
End Class
