' The start-up jobs: connect and read the lookup tables, log in, and the settings object.
<Collection("Server")>
Public Class StartUpTests
    Private ReadOnly server As ServerFixture

    Public Sub New(server As ServerFixture)
        Me.server = server
    End Sub

    <Fact>
    Public Sub ConnectingReadsTheLookupTables()
        ' Compared without regard to case, so only the words of the server's ping reply matter.
        Assert.Contains("Data service", RRdata.DataProperties.Ping().ToString(), StringComparison.OrdinalIgnoreCase)
        ' The users table read at start-up must hold the Admin row that the login tests below
        ' depend on.
        Assert.Contains(RRdata.dtUsers.Rows.Cast(Of DataRow)(), Function(r) r("UserName").ToString() = "Admin")
        Assert.NotNull(RRdata.menuSource.Users())
    End Sub

    <Fact>
    Public Sub TheFirstUserLogsInWithTheRightPassword()
        Dim answer = Dialogs.LogIn("Admin", "admin")
        Assert.Equal(DialogResult.OK, answer.Result)
        Assert.Equal("Admin", RRdata.sLogInName)
        ' The name is set in both places, the module's and the object model's.
        Assert.Equal("Admin", RSObjectModel.Application.LoginName)
    End Sub

    <Fact>
    Public Sub AWrongPasswordIsRefused()
        Dim answer = Dialogs.LogIn("Admin", "wrong")
        ' Any result but OK counts as a refusal.
        Assert.NotEqual(DialogResult.OK, answer.Result)
        Assert.Contains("Password not recognised", answer.Messages)
    End Sub

    <Fact>
    Public Sub AnUnknownUserIsRefused()
        Dim answer = Dialogs.LogIn("nobody", "admin")
        ' No message text is checked for an unknown user, only that the dialog does not return OK.
        Assert.NotEqual(DialogResult.OK, answer.Result)
    End Sub
End Class

<Collection("Server")>
Public Class SettingsTests
    Private ReadOnly server As ServerFixture

    Public Sub New(server As ServerFixture)
        Me.server = server
    End Sub

    <Fact>
    Public Sub AChangedSettingIsSavedToTheServerAndReadBack()
        Dim settings = CType(RSObjectModel.Application.Settings, Settings)
        settings.CompanyName = "Acme Recruitment"
        settings.BulkEmailLimit = 42
        settings.SaveChanges()
        ' Emptying the cached settings table makes the new object start blank (an empty company
        ' name), so the values read next must come from the server.
        RRdata.dtSettings.Clear()
        Dim fresh As New Settings()
        Assert.Equal("", fresh.CompanyName)
        fresh.RefreshSettings()
        ' The fresh object replaces the application's settings so later tests see the saved
        ' values.
        RSObjectModel.Application.Settings = fresh
        Assert.Equal("Acme Recruitment", fresh.CompanyName)
        Assert.Equal(42, fresh.BulkEmailLimit)
    End Sub
End Class
