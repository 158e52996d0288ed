' Shows one contact's details on screen: it loads the contact row by id into a Contact object,
' copies that object into labels, lists the latest log entries in a grid and shows a photo.
' ShowContactForm drives the load, filling contactObj and then calling Populate and GetPhoto. The
' buttons and links then act on contactObj to reload, open a fuller form, email the contact, edit
' it or show a map. ShowContactForm or the edit dialog must run first, since contactObj has no
' fields set until then.
Imports System.Windows.Input
Imports RestSharp
Imports Syroot.KnownFolders
Imports Microsoft.Office.Interop.Word
Imports BIL

Public Class ContactView
    ''' <summary>
    ''' Created only when first needed, on the Outlook branch of the email link.
    ''' </summary>
    Dim Datasource As BusinessComponent
    Dim dsData As DataSet
    Dim dtContacts As DataTable
    Dim drContact As DataRow
    ''' <summary>
    ''' Created empty in the constructor, so Populate and the click handlers never meet Nothing
    ''' before a contact has been loaded.
    ''' </summary>
    Dim contactObj As Contact

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        contactObj = New Contact
    End Sub

    Public Sub ShowContactForm(contactId As String)
        ' Single quotes are doubled, so an id of O'Neil is sent as O''Neil; a Nothing id becomes
        ' an empty string and matches no row.
        Dim strSql As String = String.Format("Select ContactId, Descriptor, DisplayName, FirstName, LastName, JobTitle, Company, Address1, Address2, City, Postcode, Location, SubLocation, WorkTel, MobileTelTemplate, Email, Sector, ContactStatus, Username 
                                        From Contacts Where ContactId='{0}'", If(contactId, String.Empty).Replace("'", "''"))
        ' Log rows are matched on ItemId equal to the contact id, newest first, and capped at
        ' eight.
        Dim strSql1 As String = String.Format("Select top 8 LogItemId, LogDate, Subject From LogItems where ItemId='{0}' Order by Logdate DESC", If(contactId, String.Empty).Replace("'", "''"))
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim dtable1 As DataTable = DataServer.SQLQuery(strSql)
            ' When no row matches, the sub exits before anything is shown, so the labels keep the
            ' previous contact; Finally still restores the cursor.
            If dtable1.Rows.Count = 0 Then Exit Sub
            Dim drow As DataRow = dtable1.Rows(0)
            With contactObj
                ' The id comes from the argument, not from the row.
                .ContactId = contactId
                .DisplayName = drow("DisplayName").ToString
                .FirstName = drow("FirstName").ToString
                .LastName = drow("LastName").ToString
                ' A DBNull Descriptor makes CInt throw, and the Catch then reports it in a message
                ' box.
                .Descriptor = CInt(drow("Descriptor"))
                .JobTitle = drow("JobTitle").ToString
                .Company = drow("Company").ToString
                .Address1 = drow("Address1").ToString
                .Address2 = drow("Address2").ToString
                .City = drow("City").ToString
                .Postcode = drow("Postcode").ToString
                .Location = drow("Location").ToString
                .SubLocation = drow("SubLocation").ToString
                .WorkTel = drow("WorkTel").ToString
                .MobileTelTemplate = drow("MobileTelTemplate").ToString
                .Email = drow("Email").ToString
                .Sector = drow("Sector").ToString
                .ContactStatus = drow("ContactStatus").ToString
                .Username = drow("Username").ToString
            End With
            dtable1.Dispose()

            ' The labels are filled before the log query runs, so the details still show if that
            ' query fails.
            Populate()

            Dim dtable2 As DataTable = DataServer.SQLQuery(strSql1)
            BindingSource1.DataSource = dtable2
            DataGridView1.DataSource = BindingSource1
            ' The grid's columns are only configured when at least one log item came back.
            If dtable2.Rows.Count > 0 Then
                With DataGridView1
                    .Columns("LogItemId").Visible = False
                    .ColumnHeadersVisible = False
                    ' Shows the day, the abbreviated month name and a four-digit year.
                    .Columns("LogDate").DefaultCellStyle.Format = "dd MMM yyyy"
                    .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    .MultiSelect = False
                End With
            End If

            ' The placeholder goes in before GetPhoto, so a failed lookup never leaves the
            ' previous contact's photo showing.
            PictureBox2.Image = My.Resources.No_Picture1
            GetPhoto(contactId, contactObj.Descriptor)

            ' The activity is recorded only when recording is switched on, with the contact's
            ' descriptor and id.
            If UserActivityRecording Then
                ActivityObject.CreateUserActivity(11, contactObj.Descriptor, contactId)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Copies contactObj into the labels; it is called after a load and after the edit dialog
    ''' closes.
    ''' </summary>
    Private Sub Populate()
        Label6.Text = contactObj.DisplayName
        Label1.Text = contactObj.JobTitle
        Label7.Text = contactObj.Company
        Label10.Text = contactObj.Address1
        Label11.Text = contactObj.Address2
        Label12.Text = contactObj.City
        ' Always joined with a comma, so two empty parts still show ", ".
        Label8.Text = contactObj.Location & ", " & contactObj.SubLocation
        Label2.Text = contactObj.WorkTel
        Label3.Text = contactObj.MobileTelTemplate
        ' When truncation is on, at most five characters are kept and four dots are added; a
        ' 12-character address shows its first five, and a 3-character one shows all three.
        If RSObjectModel.Application.Settings.TruncateEmailAddresses And Not String.IsNullOrEmpty(contactObj.Email) Then
            LinkLabel2.Text = contactObj.Email.Substring(0, Math.Min(5, contactObj.Email.Length)) & "...."
        Else
            LinkLabel2.Text = contactObj.Email
        End If
        Label21.Text = contactObj.Sector
        Label4.Text = contactObj.ContactStatus
        ' The colour is reset first so a previous contact's red does not carry over; the match on
        ' "Do Not Use" is exact and case-sensitive.
        Label4.ForeColor = Color.Black
        If String.Equals(contactObj.ContactStatus, "Do Not Use") Then Label4.ForeColor = Color.Red
        Label23.Text = contactObj.Username
    End Sub

    ''' <summary>
    ''' Path of the temporary photo file now displayed, kept across calls so it can be handed on
    ''' when the next photo loads.
    ''' </summary>
    Dim imageFile As String = String.Empty
    Private Sub GetPhoto(contactId As String, descriptor As Integer)
        Dim strSQL As String = String.Format("select Ref from Attachments where AttachmentType = 45 And Id='{0}'", If(contactId, String.Empty).Replace("'", "''"))
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The previous photo's path is added to RRdata.alTempFiles before the field is reused.
            If Not String.IsNullOrEmpty(imageFile) Then
                RRdata.alTempFiles.Add(imageFile)
                imageFile = Nothing
            End If

            ' A descriptor of 1 skips the lookup and shows the anonymous image.
            If descriptor = 1 Then
                imageFile = Nothing
                PictureBox2.Image = My.Resources.anonymous_person
                Exit Sub
            End If

            Dim dtable As DataTable = DataServer.SQLQuery(strSQL)
            If dtable.Rows.Count > 0 Then
                ' A Nothing path from ToTempFile falls back to the anonymous image.
                imageFile = FileServer.ToTempFile(dtable.Rows(0)(0).ToString)
                If imageFile Is Nothing Then
                    PictureBox2.Image = My.Resources.anonymous_person
                    Exit Sub
                End If
                Dim Team As Image = Image.FromFile(imageFile)
                PictureBox2.Image = Team
            Else
                imageFile = Nothing
                PictureBox2.Image = My.Resources.anonymous_person
            End If
            dtable.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Switches to the AllContacts tab and makes its explorer the active one.
        Form1.leaf2.TabPages.Item("AllContacts").Selected = True
        RSObjectModel.Application.ActiveExplorer = RSObjectModel.Application.Explorers.Item("AllContacts")
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim contractorWindow As ContractorForm
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Any settings row with Id 257 routes to ContractorForm; otherwise Contact2 opens and
            ' also receives the descriptor.
            If (RRdata.dtSettings.Select()).Count(Function(p) p("Id") = 257) > 0 Then 'Contractor
                contractorWindow = CType(RRdata.DisplayForms.ShowForm(GetType(ContractorForm), contactObj.DisplayName, contactObj.ContactId), ContractorForm)
            Else
                RRdata.DisplayForms.ShowForm(GetType(Contact2), contactObj.DisplayName, contactObj.ContactId, contactObj.Descriptor)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Reloads everything from the database for the current contact id.
        ShowContactForm(contactObj.ContactId)
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' The setting picks one of two email paths: an exported JSON file for Outlook, or a direct
        ' Outlook message.
        If RSObjectModel.Application.Settings.ExportEmailsForOutlook Then
            Dim drow As DataRow = RRdata.dtUsers.Rows.Find(RRdata.userId)
            Dim exporter As New EMailExporter
            ' When a settings row with Id 239 exists and the add-in is not present, the click does
            ' nothing.
            If (RRdata.dtSettings.Select()).Count(Function(p) p("Id") = 239) > 0 AndAlso Not New CheckAddIn().IsAddInPresent Then
                Exit Sub
            End If
            exporter.ContentFilePath = ""
            exporter.Preview = True
            exporter.SendAs = "Ind"
            ' The sending account is the current user's email, found by userId in RRdata.dtUsers.
            exporter.Account = drow("Email").ToString
            exporter.UserContentOnSend = True
            With contactObj
                exporter.AddRecipient(.ContactId, .FirstName, .LastName, .Email, .Descriptor)
            End With
            ' Written only after the single recipient has been added.
            exporter.CreateJsonFile()
        Else
            If Datasource Is Nothing Then Datasource = New BusinessComponent
            With New OutlookDirect(Me, contactObj.ContactId, contactObj.Email, Datasource)
                .RecipientName = contactObj.DisplayName
                .ShowEmail()
            End With
        End If
    End Sub
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim contactForm As BasicContactForm = Nothing
        Try
            contactForm = New BasicContactForm(contactObj.ContactId)
            ' Cancel leaves contactObj unchanged; Exit Sub inside Try still runs Finally, so the
            ' dialog is disposed.
            If contactForm.ShowDialog() = DialogResult.Cancel Then Exit Sub
            ' The dialog's object replaces contactObj, and only the labels are refreshed, not the
            ' log grid or the photo.
            contactObj = contactForm.ContactObj
            Populate()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            If contactForm IsNot Nothing Then contactForm.Dispose()
        End Try
    End Sub
    Private Sub LinkLabel5_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        ' The map search needs a postcode, so an empty one stops here with a prompt.
        If String.IsNullOrEmpty(contactObj.Postcode) Then
            MessageBox.Show("Please enter a post code into the address")
            Exit Sub
        End If
        Try
            ' GoogleMapRef completes the host name, and spaces in the postcode are sent as %20, so
            ' a two-part postcode reaches the query as one term.
            Process.Start("msedge.exe", "http://maps." & RSObjectModel.Application.Settings.GoogleMapRef & "/maps?q=" + contactObj.Postcode.Replace(" ", "%20"))
        Catch ex As Exception
            MessageBox.Show("Failed to open Google maps")
        End Try
    End Sub
End Class
