' Administration jobs: a team set up in Menu Tables > Teams, and the Admin menu's e-mail address
' validation switched Off and On.
<Collection("Server")>
Public Class AdminTests
    ''' <summary>
    ''' Takes the fixture only so xUnit runs this class in the "Server" collection; the constructor
    ''' keeps nothing.
    ''' </summary>
    Public Sub New(server As ServerFixture)
    End Sub

    ' Saved as Menu Tables saves on closing (DiaryBEDO.Save sends the changed menu tables).
    <Fact>
    Public Sub ATeamIsAddedWithAMemberAndSaved()
        RRdata.DataSave.SQLNonQuery("Insert Into Users (UserId, UserName, Password, ShortUser) Values ('TM1', 'Tess Moor', 'x', 'TM')")
        ' Merging the new row into the cached users table as well lets the forms that work from
        ' that table see the new user.
        RRdata.dtUsers.Merge(RRdata.DataServer.SQLQuery("Users", "Select * From Users Where UserId = 'TM1'"))
        Dim messages = Dialogs.Answering(Sub()
                                             Using form As New Teams
                                                 form.Show()
                                                 form.TextBox1.Text = "Sales"
                                                 form.Button5.PerformClick()
                                                 ' The team just added becomes the current row, so
                                                 ' the member added next goes to Sales rather than to
                                                 ' whatever row was current before.
                                                 form.BindingSource1.Position = form.BindingSource1.Find("TeamName", "Sales")
                                                 form.TextBox4.Text = "Tess Moor"
                                                 form.Button4.PerformClick()
                                                 Assert.Equal({"Tess Moor"}, form.ListBox1.Items.Cast(Of String))
                                                 form.Button2.PerformClick()
                                             End Using
                                         End Sub)
        ' Answering returns the text of each message box shown; empty means the Teams form raised
        ' none.
        Assert.Empty(messages)
        RRdata.DiaryData = New DiaryBEDO
        Assert.True(RRdata.DiaryData.Save())
        Dim team As DataRow = RRdata.DataServer.SQLQuery("Select TeamId From Teams Where TeamName = 'Sales'").Rows(0)
        ' Both sides are turned into text so the check does not hang on the column types each
        ' query returns.
        Assert.Equal(team(0).ToString, RRdata.DataServer.GetItem("Users", "TM1", "TeamId").ToString)
    End Sub

    <Fact>
    Public Sub AnAddressTheCheckRefusesIsTakenOnlyWhileValidationIsOff()
        Using main As New Form1
            Dialogs.Answering(Sub() main.OffToolStripMenuItem.PerformClick())
            ' The same address is checked right after each menu click, so only the switch's state
            ' differs between the two checks.
            Assert.True(CheckEmailAddress.IsValidEmail("jo@example"))
            Dialogs.Answering(Sub() main.OnToolStripMenuItem.PerformClick())
            Assert.False(CheckEmailAddress.IsValidEmail("jo@example"))
        End Using
    End Sub
End Class
