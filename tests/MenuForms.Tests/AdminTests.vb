' The jobs of the Edit and Admin menus: change password, add a user, run an SQL command.
<Collection("Server")>
Public Class AdminTests
    ''' <summary>
    ''' The constructor takes the server fixture, which the "Server" collection provides to each
    ''' test.
    ''' </summary>
    Public Sub New(server As ServerFixture)
    End Sub

    <Fact>
    Public Sub AChangedPasswordIsTheOneTheNextLoginTakes()
        ' The user is inserted straight into the database and merged into dtUsers, so the form and
        ' LogIn see the user too.
        RRdata.DataSave.SQLNonQuery("Insert Into Users (UserId, UserName, Password, ShortUser) Values ('P1', 'Pat Lee', 'old', 'PL')")
        RRdata.dtUsers.Merge(RRdata.DataServer.SQLQuery("Users", "Select * From Users Where UserId = 'P1'"))
        ' Setting userId makes ChangePW act on P1.
        RRdata.userId = "P1"
        Using form = Shown(New ChangePW)
            ' "OLD" still matches the stored "old", and "N3w" matches "n3w", because passwords
            ' compare in any case.
            form.TextBox1.Text = "OLD"
            form.TextBox2.Text = "N3w"
            form.TextBox3.Text = "n3w"
            Assert.Contains("Your password has been changed", Dialogs.Answering(Sub() form.Button1.PerformClick()))
        End Using
        ' The old password is refused after the change, and the new one is accepted.
        Assert.NotEqual(DialogResult.OK, LogIn("Pat Lee", "old").Result)
        Assert.Equal(DialogResult.OK, LogIn("Pat Lee", "n3w").Result)
    End Sub

    ' Passwords compare as at login (trimmed, any case); no length or character rule.
    <Theory>
    <InlineData(" ADMIN ", "abc", "abc", "")>
    <InlineData("wrong", "abc", "abc", "Current password not recognised")>
    <InlineData("admin", " ", " ", "Please enter the new password")>
    <InlineData("admin", "abc", "abd", "The new passwords do not match")>
    Public Sub ANewPasswordNeedsTheCurrentOneAndTheNewOneTwice(typedCurrent As String, newPassword As String, confirm As String, reason As String)
        ' An empty string means the change is accepted.
        Assert.Equal(reason, ChangePW.CheckNewPassword("admin", typedCurrent, newPassword, confirm))
    End Sub

    <Fact>
    Public Sub AnAddedUserIsSavedAndCanLogIn()
        Using form = Shown(New UsersEdit)
            ' Only the ends are trimmed; the double space inside is kept, as the saved name 'Sam
            ' Green' shows.
            form.TextBox1.Text = " Sam  Green "
            form.TextBox2.Text = "Start1"
            form.Button1.PerformClick()
            Assert.Empty(Dialogs.Answering(Sub() form.Button3.PerformClick()))
        End Using
        Dim saved As DataRow = RRdata.DataServer.SQLQuery("Select ShortUser, Password, UserStatus From Users Where UserName = 'Sam  Green'").Rows(0)
        ' The password is stored in lower case, "start1", and the short name is the two initials,
        ' SG.
        Assert.Equal({"SG", "start1", "1"}, saved.ItemArray.Select(Function(v) v.ToString))
        Assert.Equal(DialogResult.OK, LogIn("sam  green", "START1").Result)
    End Sub

    <Theory>
    <InlineData(" ", "Please enter a user name")>
    <InlineData(" admin ", "There is already a user named admin")>
    <InlineData("Admin Two", "")>
    Public Sub ANewUserNeedsANameNotHeldInAnyCase(name As String, reason As String)
        ' " admin " matches the existing Admin once trimmed and compared in any case.
        Assert.Equal(reason, UsersEdit.CheckNewUser(name, RRdata.dtUsers))
    End Sub

    ' The short name as LoginForm1 makes it.
    <Theory>
    <InlineData("Christopher", "Chris")>
    <InlineData("Jo", "Jo")>
    <InlineData("Mary Ann Smith", "MA")>
    Public Sub AShortNameIsFiveLettersOfOneWordOrTwoInitials(name As String, shortName As String)
        ' Christopher gives Chris, its first five letters; Jo is shorter and stays whole. Three
        ' words give the initials of the first two, MA.
        Assert.Equal(shortName, UsersEdit.ShortName(name))
    End Sub

    <Fact>
    Public Sub AnSQLCommandRunsOnTheDatabase()
        Using form = Shown(New SQLCommand)
            form.TextBox1.Text = "Insert Into Titles (TitleId, Title) Values ('TT9', 'Prof')"
            Dialogs.Answering(Sub() form.Button1.PerformClick())
            Assert.Equal("Command completed", form.Label1.Text)
            form.TextBox1.Text = "Insert Into NoSuchTable Values (1)"
            Dialogs.Answering(Sub() form.Button1.PerformClick())
            Assert.Equal("Command failed", form.Label1.Text)
        End Using
        ' The row from the first command stays after the second command fails.
        Assert.Equal("Prof", RRdata.DataServer.GetItem("Titles", "TT9", "Title"))
    End Sub
End Class
