' The session's jobs on the main window's menus: File > Log In As, cancelled, and Help > What's New.
<Collection("Server")>
Public Class SessionTests
    ''' <summary>
    ''' The one ServerFixture that xUnit hands to every class in the Server collection; its database
    ''' and the RRdata session state carry over from test to test, so a test that changes the
    ''' logged-in user puts Admin back.
    ''' </summary>
    Private ReadOnly server As ServerFixture

    Public Sub New(server As ServerFixture)
        Me.server = server
    End Sub

    <Fact>
    Public Sub ACancelledLogInAsKeepsTheSessionsUser()
        ' The extra user row goes straight into the shared database and stays there for the rest
        ' of the collection's tests.
        RRdata.DataSave.SQLNonQuery("Insert Into Users (UserId, UserName, Password, ShortUser) Values ('U-BEA', 'Bea', 'beapass', 'Bea')")
        Dialogs.LogIn("Admin", "admin")
        Dim adminId As String = RRdata.userId
        Dim refused As String = Nothing
        Using main As New Form1
            ' another user with a wrong password, then (the refusal closed) Cancel
            Dialogs.Handling(Sub(f)
                                 ' Called on each timer tick for every open modal form; the
                                 ' message box is tested first because the login dialog is still
                                 ' open behind it.
                                 Dim login = TryCast(f, LoginForm1)
                                 If Dialogs.MessageText(f) IsNot Nothing Then
                                     refused = Dialogs.MessageText(f)
                                     f.Close()
                                 ElseIf login IsNot Nothing AndAlso login.UsernameTextBox.Text = "" Then
                                     login.UsernameTextBox.Text = "Bea"
                                     login.PasswordTextBox.Text = "wrong"
                                     ' Posted with BeginInvoke so the tick handler returns before
                                     ' the refusal box starts its own modal loop.
                                     login.BeginInvoke(New Action(AddressOf login.OK.PerformClick))
                                 ElseIf login IsNot Nothing AndAlso refused IsNot Nothing Then
                                     ' Reached only once the refusal has been seen and closed.
                                     login.Cancel.PerformClick()
                                 End If
                             End Sub, Sub() main.LogInAsToolStripMenuItem.PerformClick())
        End Using
        Assert.Equal("Password not recognised", refused)
        Assert.Equal("Admin", RRdata.sLogInName)
        Assert.Equal(adminId, RRdata.userId)
    End Sub

    ' A user with no short name yet, whose name holds a double space, logs in with its initials.
    <Fact>
    Public Sub ALogInGivesAUserWithoutAShortNameTheInitialsOfTheName()
        RRdata.DataSave.SQLNonQuery("Insert Into Users (UserId, UserName, Password) Values ('U-JO', 'Jo  Stone', 'jopass')")
        Try
            Assert.Equal(DialogResult.OK, Dialogs.LogIn("Jo  Stone", "jopass").Result)
            ' The double space must add no letter: the name's two words give just their first
            ' letters, "JS".
            Assert.Equal("JS", RSObjectModel.Application.ShortUser)
        Finally
            ' Puts the Admin session back even when an assertion failed, since later tests share
            ' it.
            Dialogs.LogIn("Admin", "admin")
        End Try
    End Sub

    <Fact>
    Public Sub WhatsNewShowsTheNotesShippedWithTheProgram()
        Dim shown As String = Nothing
        Using main As New Form1
            Dialogs.Handling(Sub(f)
                                 ' Only the RTFPanel is read and closed; any other modal form is
                                 ' left alone.
                                 If TypeOf f Is RTFPanel Then
                                     shown = CType(f, RTFPanel).RichTextBox1.Text
                                     f.Close()
                                 End If
                             End Sub, Sub() main.WhatsNewInThisVersionToolStripMenuItem.PerformClick())
        End Using
        Assert.Contains("What's New In This Version", shown)
    End Sub
End Class
