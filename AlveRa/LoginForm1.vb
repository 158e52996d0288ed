''' <summary>
''' Shows a login dialog that checks a typed user name and password against the in-memory dtUsers
''' table, sets the shared login values on success and closes with OK. On load it merges a fresh
''' Users query into dtUsers and fills the user name box's autocomplete with names from
''' menuSource.Users() that are not suspended. OK runs Login, which has a fixed support-account path
''' and a normal path. The normal path rejects unknown or suspended users and compares passwords,
''' then fills in UserStatus and ShortUser when they are empty and records the client version. It
''' may also issue a temporary password through CreatePassword. The constructor flag only changes
''' the logo, its size and the colours.
''' </summary>
Public Class LoginForm1
    Dim dvUsers As DataView
    Dim brandingflag As Boolean

    Sub New(ByVal branding As Boolean)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        brandingflag = branding
        ' With branding, the wider logo is shown on white over a tinted form and Label2 is hidden;
        ' without it, a 48x48 icon is used.
        If brandingflag Then
            PictureBox1.Size = New Size(297, 68)
            PictureBox1.BackColor = Color.White
            Me.BackColor = Color.FromArgb(192, 192, 255)
            PictureBox1.Image = My.Resources.RIS
            Label2.Visible = False
        Else
            PictureBox1.Size = New Size(48, 48)
            PictureBox1.Image = My.Resources.RSPNG
        End If

    End Sub

    Private Sub LoginForm1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim drv As DataRowView
        Try
            ' Merge adds or updates rows already in dtUsers; if the query throws, the error is
            ' ignored and the existing dtUsers rows are used.
            Dim dt As DataTable = DataServer.SQLQuery("Select UserId, UserName, Password, Suspended From Users")
            dtUsers.Merge(dt)
            dt.Dispose()
        Catch

        End Try

        dvUsers = menuSource.Users()
        Dim ACSC As New AutoCompleteStringCollection
        ' A name is left out only when the Suspended column exists and the row's value is non-null
        ' and true; a null counts as not suspended.
        For Each drv In dvUsers
            'Maybe the Users table wasn't updated properly on startup. Need to check that this user does exist and is not suspended
            If dtUsers.Columns.Contains("Suspended") AndAlso (Not drv.Row.IsNull("Suspended")) AndAlso CBool(drv("Suspended")) = True Then
                'do nothing
            Else
                ACSC.Add(drv("Username").ToString.Trim)
            End If
        Next
        ' The custom source gives both a dropdown and inline completion from the trimmed names.
        UsernameTextBox.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        UsernameTextBox.AutoCompleteSource = AutoCompleteSource.CustomSource
        UsernameTextBox.AutoCompleteCustomSource = ACSC
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Login()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        sLogInName = ""
        ' Setting DialogResult before Close lets the caller that showed the dialog tell a cancel
        ' apart from a login.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub Login()
        Dim sUserName As String
        IsJKW = False
        ' Both support names match case-insensitively after trimming, but the two fixed passwords
        ' are compared case-sensitively; a match logs in as Admin and sets IsJKW.
        If UsernameTextBox.Text.ToLower.Trim = "supportuser" Or UsernameTextBox.Text.ToLower.Trim = "supportadmin" Then
            If Me.PasswordTextBox.Text.Trim = "<SUPPORT_PASSWORD_1>" Or PasswordTextBox.Text.Trim = "<SUPPORT_PASSWORD_2>" Then
                sLogInName = "Admin"
                sShortUser = "Admin"
                userId = GetUserId("Admin")
                IsJKW = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                MessageBox.Show("Password not recognised")
                Me.PasswordTextBox.Text = ""
                Me.PasswordTextBox.Focus()
                ' None keeps the dialog open so the password can be typed again.
                Me.DialogResult = DialogResult.None
            End If
        Else
            If UsernameTextBox.Text.Trim = "" Then
                MessageBox.Show("Please select a user name")
                Return
            End If
            ' Suspended users are turned away here without a message, and the user name box is
            ' cleared.
            If dtUsers.Columns.Contains("Suspended") Then  'new version, with "Suspended" column added to schema
                'if a user who has been suspended tries to login, we will pick them up here, because userId will come back as null
                userId = GetUserId(UsernameTextBox.Text.ToLower.Trim)
                If (userId Is Nothing) Then
                    UsernameTextBox.Text = ""
                    Return
                Else
                    'The user exists in dtUsers, but also check that user is not Suspended
                    Dim Row As DataRow = dtUsers.Rows.Find(userId)
                    ' Rows.Find needs a primary key on dtUsers that matches the value GetUserId
                    ' returns.
                    If Not Row.IsNull("Suspended") AndAlso CBool(Row("Suspended")) = True Then
                        userId = Nothing
                        UsernameTextBox.Text = ""
                        Return
                    End If
                End If
            End If
            sUserName = UsernameTextBox.Text.ToLower.Trim
            ' The lookup is repeated because the block above is skipped when the Suspended column
            ' is absent.
            userId = GetUserId(sUserName)
            If userId Is Nothing Then
                MessageBox.Show("User name not recognised - try again")
                UsernameTextBox.Text = ""
                Return
            End If
            Dim row1 As DataRow = dtUsers.Rows.Find(userId)
            Dim userpassword As String = row1("Password").ToString.ToLower.Trim
            ' Both sides are lower-cased and trimmed, so an entry of "Abc " matches a stored
            ' "abc", and an empty entry matches an empty stored password.
            If PasswordTextBox.Text.ToLower.Trim <> userpassword Then
                MessageBox.Show("Password not recognised")
                PasswordTextBox.Text = ""
                PasswordTextBox.Focus()
                Return
            Else

                ' EndEdit only commits the edit to the in-memory row; nothing is written to the
                ' database here.
                If dtUsers.Columns.Contains("UserStatus") Then
                    If row1.IsNull("UserStatus") Then
                        row1("UserStatus") = UserStatusCodes.MustChangePassword
                    End If
                    row1.EndEdit()
                End If

                sLogInName = row1("UserName").ToString
                sShortUser = row1("ShortUser").ToString
                'set Logname value in RSObjectModel so that it can pass to CVXtractor 
                'as that project does not have access to Rsapplication.LogName
                RSObjectModel.Application.LoginName = sLogInName
                ' CreatePassword may return without doing anything, and the login still goes
                ' ahead.
                If String.IsNullOrEmpty(userpassword) Then
                    CreatePassword(userId)
                End If
                Try
                    'This ShortUser stuff can be deleted when all user passwords are in force.
                    'The first thing they will do is set a good password, and that will set their ShortUser
                    If sShortUser = "" Then
                        ' For example, "Jane Smith" gives "JS", "Madonna" gives "Madon" and "Al"
                        ' pads to "Al   " and trims back to "Al". An empty UserName makes
                        ' strUser(0) throw, which the Catch below swallows, so sShortUser stays
                        ' empty.
                        Dim strUser() As String = row1("UserName").ToString.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                        If strUser.Length = 1 Then
                            row1("ShortUser") = strUser(0).PadRight(5).Substring(0, 5).Trim
                        Else
                            row1("ShortUser") = strUser(0).Substring(0, 1) & strUser(1).Substring(0, 1)
                        End If
                        sShortUser = row1("ShortUser").ToString.Trim
                        row1.EndEdit()
                    End If
                    ' The version is written whenever it differs from the stored value, or always
                    ' when the RSClientVersion column is absent, because the comparison is then
                    ' against "".
                    Dim currentVersion = "RS " & Application.ProductVersion.ToString
                    If Not Equals(currentVersion, If(dtUsers.Columns.Contains("RSClientVersion"), row1("RSClientVersion").ToString, "")) Then
                        Dim s As String = $"Update Users Set RSClientVersion='{currentVersion.ToString.Replace("'", "''")}' where UserId='{userId.Replace("'", "''")}'"
                        DataSave.SQLNonQuery(s)
                    End If

                Catch

                End Try
                ' This is set even when ShortUser could not be worked out.
                RSObjectModel.Application.ShortUser = sShortUser

                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub
    Private Sub CreatePassword(userId As String)
        ' A password is issued only when dtServices holds a GetTempInvoice service row.
        If dtServices.Select.Count(Function(p) p("ServiceType") = ServiceTypes.GetTempInvoice) = 0 Then Return
        Dim urow As DataRow = dtUsers.Rows.Find(userId)
        ' The new password is put in the in-memory row before the save, so if the save fails the
        ' row keeps it, the error is shown and the password message is skipped.
        urow("Password") = MakeTempPassword()
        urow.EndEdit()
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Single quotes are doubled for the SQL literal.
            DataSave.SQLNonQuery($"Update Users Set Password='{urow("Password").ToString.ToLower.Replace("'", "''")}' Where UserId='{userId.Replace("'", "''")}'")
            DataSave.MenusUpdated()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return
        Finally
            Cursor.Current = Cursors.Default
        End Try
        MessageBox.Show("You have been given a temporary password of" & Environment.NewLine &
                        Environment.NewLine &
                         urow("Password").ToString & Environment.NewLine &
                         Environment.NewLine & "Change it to a password of your choice from the Edit menu", "Mandatory Password Setting")
    End Sub
    ''' <summary>
    ''' The method makes ten random bytes and maps each one to a character with b Mod 31, giving a
    ''' 10-character password; for example, byte 40 gives 40 Mod 31 = 9, which is "k".
    ''' </summary>
    Private Function MakeTempPassword() As String
        Const chars As String = "abcdefghjkmnpqrstuvwxyz23456789"
        Dim bytes(9) As Byte
        Using rng As System.Security.Cryptography.RandomNumberGenerator = System.Security.Cryptography.RandomNumberGenerator.Create()
            rng.GetBytes(bytes)
        End Using
        Dim sb As New System.Text.StringBuilder
        For Each b As Byte In bytes
            sb.Append(chars(b Mod chars.Length))
        Next
        Return sb.ToString
    End Function
    ''' <summary>
    ''' The method scans every row and compares names trimmed and lower-cased. It returns the first
    ''' column of the first matching row, so a duplicate name resolves to the earlier row, and it
    ''' returns Nothing when no row matches.
    ''' </summary>
    Private Function GetUserId(loginName As String) As String
        Dim dr As DataRow

        For Each dr In dtUsers.Rows
            If dr("UserName").ToString.ToLower.Trim = loginName.Trim.ToLower Then
                Return dr(0)
            End If
        Next
        Return Nothing
    End Function
End Class
